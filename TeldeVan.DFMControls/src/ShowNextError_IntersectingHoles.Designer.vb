<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ShowNextError_IntersectingHoles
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
        Me.grpHole2 = New System.Windows.Forms.GroupBox()
        Me.lblYCoordinate2 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblXCoordinate2 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblHD2 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.grpHole1 = New System.Windows.Forms.GroupBox()
        Me.lblYCoordinate1 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblXCoordinate1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblHD1 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblRemainingErrors = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblLayerType = New System.Windows.Forms.Label()
        Me.grpHole2.SuspendLayout()
        Me.grpHole1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpHole2
        '
        Me.grpHole2.Controls.Add(Me.lblYCoordinate2)
        Me.grpHole2.Controls.Add(Me.Label8)
        Me.grpHole2.Controls.Add(Me.lblXCoordinate2)
        Me.grpHole2.Controls.Add(Me.Label12)
        Me.grpHole2.Controls.Add(Me.lblHD2)
        Me.grpHole2.Controls.Add(Me.Label14)
        Me.grpHole2.Location = New System.Drawing.Point(118, 27)
        Me.grpHole2.Name = "grpHole2"
        Me.grpHole2.Size = New System.Drawing.Size(107, 173)
        Me.grpHole2.TabIndex = 36
        Me.grpHole2.TabStop = False
        Me.grpHole2.Text = "Hole 2"
        '
        'lblYCoordinate2
        '
        Me.lblYCoordinate2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblYCoordinate2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblYCoordinate2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblYCoordinate2.Location = New System.Drawing.Point(6, 143)
        Me.lblYCoordinate2.Name = "lblYCoordinate2"
        Me.lblYCoordinate2.Size = New System.Drawing.Size(95, 23)
        Me.lblYCoordinate2.TabIndex = 13
        Me.lblYCoordinate2.Text = "TBD"
        Me.lblYCoordinate2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 125)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(68, 13)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "Y Coordinate"
        '
        'lblXCoordinate2
        '
        Me.lblXCoordinate2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblXCoordinate2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblXCoordinate2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblXCoordinate2.Location = New System.Drawing.Point(6, 90)
        Me.lblXCoordinate2.Name = "lblXCoordinate2"
        Me.lblXCoordinate2.Size = New System.Drawing.Size(95, 23)
        Me.lblXCoordinate2.TabIndex = 11
        Me.lblXCoordinate2.Text = "TBD"
        Me.lblXCoordinate2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(3, 72)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(68, 13)
        Me.Label12.TabIndex = 10
        Me.Label12.Text = "X Coordinate"
        '
        'lblHD2
        '
        Me.lblHD2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblHD2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHD2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHD2.Location = New System.Drawing.Point(6, 37)
        Me.lblHD2.Name = "lblHD2"
        Me.lblHD2.Size = New System.Drawing.Size(95, 23)
        Me.lblHD2.TabIndex = 9
        Me.lblHD2.Text = "TBD"
        Me.lblHD2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(6, 19)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(23, 13)
        Me.Label14.TabIndex = 8
        Me.Label14.Text = "HD"
        '
        'grpHole1
        '
        Me.grpHole1.Controls.Add(Me.lblYCoordinate1)
        Me.grpHole1.Controls.Add(Me.Label6)
        Me.grpHole1.Controls.Add(Me.lblXCoordinate1)
        Me.grpHole1.Controls.Add(Me.Label4)
        Me.grpHole1.Controls.Add(Me.lblHD1)
        Me.grpHole1.Controls.Add(Me.Label10)
        Me.grpHole1.Location = New System.Drawing.Point(7, 27)
        Me.grpHole1.Name = "grpHole1"
        Me.grpHole1.Size = New System.Drawing.Size(107, 173)
        Me.grpHole1.TabIndex = 35
        Me.grpHole1.TabStop = False
        Me.grpHole1.Text = "Hole 1"
        '
        'lblYCoordinate1
        '
        Me.lblYCoordinate1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblYCoordinate1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblYCoordinate1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblYCoordinate1.Location = New System.Drawing.Point(6, 143)
        Me.lblYCoordinate1.Name = "lblYCoordinate1"
        Me.lblYCoordinate1.Size = New System.Drawing.Size(95, 23)
        Me.lblYCoordinate1.TabIndex = 13
        Me.lblYCoordinate1.Text = "TBD"
        Me.lblYCoordinate1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 125)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(68, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Y Coordinate"
        '
        'lblXCoordinate1
        '
        Me.lblXCoordinate1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblXCoordinate1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblXCoordinate1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblXCoordinate1.Location = New System.Drawing.Point(6, 90)
        Me.lblXCoordinate1.Name = "lblXCoordinate1"
        Me.lblXCoordinate1.Size = New System.Drawing.Size(95, 23)
        Me.lblXCoordinate1.TabIndex = 11
        Me.lblXCoordinate1.Text = "TBD"
        Me.lblXCoordinate1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 72)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(68, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "X Coordinate"
        '
        'lblHD1
        '
        Me.lblHD1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblHD1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHD1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHD1.Location = New System.Drawing.Point(6, 37)
        Me.lblHD1.Name = "lblHD1"
        Me.lblHD1.Size = New System.Drawing.Size(95, 23)
        Me.lblHD1.TabIndex = 9
        Me.lblHD1.Text = "TBD"
        Me.lblHD1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 19)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(23, 13)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "HD"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(227, 46)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(87, 13)
        Me.Label1.TabIndex = 34
        Me.Label1.Text = "Remaining Errors"
        '
        'lblRemainingErrors
        '
        Me.lblRemainingErrors.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblRemainingErrors.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRemainingErrors.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRemainingErrors.Location = New System.Drawing.Point(230, 64)
        Me.lblRemainingErrors.Name = "lblRemainingErrors"
        Me.lblRemainingErrors.Size = New System.Drawing.Size(95, 23)
        Me.lblRemainingErrors.TabIndex = 29
        Me.lblRemainingErrors.Text = "TBD"
        Me.lblRemainingErrors.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(227, 99)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 13)
        Me.Label2.TabIndex = 38
        Me.Label2.Text = "Layer Type"
        '
        'lblLayerType
        '
        Me.lblLayerType.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblLayerType.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLayerType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLayerType.Location = New System.Drawing.Point(230, 117)
        Me.lblLayerType.Name = "lblLayerType"
        Me.lblLayerType.Size = New System.Drawing.Size(95, 23)
        Me.lblLayerType.TabIndex = 37
        Me.lblLayerType.Text = "TBD"
        Me.lblLayerType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ShowNextError_IntersectingHoles
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblLayerType)
        Me.Controls.Add(Me.grpHole2)
        Me.Controls.Add(Me.grpHole1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblRemainingErrors)
        Me.Name = "ShowNextError_IntersectingHoles"
        Me.grpHole2.ResumeLayout(False)
        Me.grpHole2.PerformLayout()
        Me.grpHole1.ResumeLayout(False)
        Me.grpHole1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpHole2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblYCoordinate2 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblXCoordinate2 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblHD2 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents grpHole1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblYCoordinate1 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblXCoordinate1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblHD1 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblRemainingErrors As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblLayerType As System.Windows.Forms.Label

End Class
