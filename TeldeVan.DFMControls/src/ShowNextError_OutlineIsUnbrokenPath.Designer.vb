<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ShowNextError_OutlineIsUnbrokenPath
    Inherits ShowNextError

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpLocation = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblXCoordinate = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblYCoordinate = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblFinding = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblElementType = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblRemainingErrors = New System.Windows.Forms.Label()
        Me.grpLocation.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpLocation
        '
        Me.grpLocation.Controls.Add(Me.Label4)
        Me.grpLocation.Controls.Add(Me.lblXCoordinate)
        Me.grpLocation.Controls.Add(Me.Label6)
        Me.grpLocation.Controls.Add(Me.lblYCoordinate)
        Me.grpLocation.Location = New System.Drawing.Point(7, 27)
        Me.grpLocation.Name = "grpLocation"
        Me.grpLocation.Size = New System.Drawing.Size(107, 120)
        Me.grpLocation.TabIndex = 0
        Me.grpLocation.TabStop = False
        Me.grpLocation.Text = "Location"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 19)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(68, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "X Coordinate"
        '
        'lblXCoordinate
        '
        Me.lblXCoordinate.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblXCoordinate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblXCoordinate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblXCoordinate.Location = New System.Drawing.Point(6, 37)
        Me.lblXCoordinate.Name = "lblXCoordinate"
        Me.lblXCoordinate.Size = New System.Drawing.Size(95, 23)
        Me.lblXCoordinate.TabIndex = 1
        Me.lblXCoordinate.Text = "TBD"
        Me.lblXCoordinate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 72)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(68, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Y Coordinate"
        '
        'lblYCoordinate
        '
        Me.lblYCoordinate.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblYCoordinate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblYCoordinate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblYCoordinate.Location = New System.Drawing.Point(6, 90)
        Me.lblYCoordinate.Name = "lblYCoordinate"
        Me.lblYCoordinate.Size = New System.Drawing.Size(95, 23)
        Me.lblYCoordinate.TabIndex = 3
        Me.lblYCoordinate.Text = "TBD"
        Me.lblYCoordinate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(118, 33)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Finding"
        '
        'lblFinding
        '
        Me.lblFinding.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblFinding.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFinding.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFinding.Location = New System.Drawing.Point(121, 51)
        Me.lblFinding.Name = "lblFinding"
        Me.lblFinding.Size = New System.Drawing.Size(204, 23)
        Me.lblFinding.TabIndex = 2
        Me.lblFinding.Text = "TBD"
        Me.lblFinding.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(118, 86)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Element Type"
        '
        'lblElementType
        '
        Me.lblElementType.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblElementType.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblElementType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblElementType.Location = New System.Drawing.Point(121, 104)
        Me.lblElementType.Name = "lblElementType"
        Me.lblElementType.Size = New System.Drawing.Size(95, 23)
        Me.lblElementType.TabIndex = 4
        Me.lblElementType.Text = "TBD"
        Me.lblElementType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(118, 139)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(87, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Remaining Errors"
        '
        'lblRemainingErrors
        '
        Me.lblRemainingErrors.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblRemainingErrors.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRemainingErrors.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRemainingErrors.Location = New System.Drawing.Point(121, 157)
        Me.lblRemainingErrors.Name = "lblRemainingErrors"
        Me.lblRemainingErrors.Size = New System.Drawing.Size(95, 23)
        Me.lblRemainingErrors.TabIndex = 6
        Me.lblRemainingErrors.Text = "TBD"
        Me.lblRemainingErrors.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ShowNextError_OutlineIsUnbrokenPath
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.grpLocation)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblFinding)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblElementType)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblRemainingErrors)
        Me.Name = "ShowNextError_OutlineIsUnbrokenPath"
        Me.grpLocation.ResumeLayout(False)
        Me.grpLocation.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpLocation As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblXCoordinate As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblYCoordinate As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblFinding As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblElementType As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblRemainingErrors As System.Windows.Forms.Label

End Class
