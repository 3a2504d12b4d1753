<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ShowNextError_HoleSpacing
    Inherits TeldeVan.DFMControls.ShowNextError

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblErrorMargin = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lblHS = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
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
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblLayerType = New System.Windows.Forms.Label()
        Me.chkShowErrors = New System.Windows.Forms.CheckBox()
        Me.lblWarnings = New System.Windows.Forms.Label()
        Me.lblErrors = New System.Windows.Forms.Label()
        Me.chkShowWarnings = New System.Windows.Forms.CheckBox()
        Me.grpHole2.SuspendLayout()
        Me.grpHole1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblErrorMargin
        '
        Me.lblErrorMargin.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblErrorMargin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblErrorMargin.ForeColor = System.Drawing.Color.Red
        Me.lblErrorMargin.Location = New System.Drawing.Point(230, 173)
        Me.lblErrorMargin.Name = "lblErrorMargin"
        Me.lblErrorMargin.Size = New System.Drawing.Size(92, 23)
        Me.lblErrorMargin.TabIndex = 15
        Me.lblErrorMargin.Text = "TBD"
        Me.lblErrorMargin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(227, 155)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(64, 13)
        Me.Label18.TabIndex = 14
        Me.Label18.Text = "Error Margin"
        '
        'lblHS
        '
        Me.lblHS.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblHS.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHS.Location = New System.Drawing.Point(230, 130)
        Me.lblHS.Name = "lblHS"
        Me.lblHS.Size = New System.Drawing.Size(92, 23)
        Me.lblHS.TabIndex = 13
        Me.lblHS.Text = "TBD"
        Me.lblHS.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(227, 112)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(22, 13)
        Me.Label16.TabIndex = 12
        Me.Label16.Text = "HS"
        '
        'grpHole2
        '
        Me.grpHole2.Controls.Add(Me.lblYCoordinate2)
        Me.grpHole2.Controls.Add(Me.Label8)
        Me.grpHole2.Controls.Add(Me.lblXCoordinate2)
        Me.grpHole2.Controls.Add(Me.Label12)
        Me.grpHole2.Controls.Add(Me.lblHD2)
        Me.grpHole2.Controls.Add(Me.Label14)
        Me.grpHole2.Location = New System.Drawing.Point(118, 53)
        Me.grpHole2.Name = "grpHole2"
        Me.grpHole2.Size = New System.Drawing.Size(107, 152)
        Me.grpHole2.TabIndex = 28
        Me.grpHole2.TabStop = False
        Me.grpHole2.Text = "Hole 2"
        '
        'lblYCoordinate2
        '
        Me.lblYCoordinate2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblYCoordinate2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblYCoordinate2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblYCoordinate2.Location = New System.Drawing.Point(6, 120)
        Me.lblYCoordinate2.Name = "lblYCoordinate2"
        Me.lblYCoordinate2.Size = New System.Drawing.Size(95, 23)
        Me.lblYCoordinate2.TabIndex = 13
        Me.lblYCoordinate2.Text = "TBD"
        Me.lblYCoordinate2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 102)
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
        Me.lblXCoordinate2.Location = New System.Drawing.Point(6, 77)
        Me.lblXCoordinate2.Name = "lblXCoordinate2"
        Me.lblXCoordinate2.Size = New System.Drawing.Size(95, 23)
        Me.lblXCoordinate2.TabIndex = 11
        Me.lblXCoordinate2.Text = "TBD"
        Me.lblXCoordinate2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(3, 59)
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
        Me.lblHD2.Location = New System.Drawing.Point(6, 34)
        Me.lblHD2.Name = "lblHD2"
        Me.lblHD2.Size = New System.Drawing.Size(95, 23)
        Me.lblHD2.TabIndex = 9
        Me.lblHD2.Text = "TBD"
        Me.lblHD2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(6, 16)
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
        Me.grpHole1.Location = New System.Drawing.Point(5, 53)
        Me.grpHole1.Name = "grpHole1"
        Me.grpHole1.Size = New System.Drawing.Size(107, 152)
        Me.grpHole1.TabIndex = 27
        Me.grpHole1.TabStop = False
        Me.grpHole1.Text = "Hole 1"
        '
        'lblYCoordinate1
        '
        Me.lblYCoordinate1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblYCoordinate1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblYCoordinate1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblYCoordinate1.Location = New System.Drawing.Point(6, 120)
        Me.lblYCoordinate1.Name = "lblYCoordinate1"
        Me.lblYCoordinate1.Size = New System.Drawing.Size(95, 23)
        Me.lblYCoordinate1.TabIndex = 13
        Me.lblYCoordinate1.Text = "TBD"
        Me.lblYCoordinate1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 102)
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
        Me.lblXCoordinate1.Location = New System.Drawing.Point(6, 77)
        Me.lblXCoordinate1.Name = "lblXCoordinate1"
        Me.lblXCoordinate1.Size = New System.Drawing.Size(95, 23)
        Me.lblXCoordinate1.TabIndex = 11
        Me.lblXCoordinate1.Text = "TBD"
        Me.lblXCoordinate1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 59)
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
        Me.lblHD1.Location = New System.Drawing.Point(6, 34)
        Me.lblHD1.Name = "lblHD1"
        Me.lblHD1.Size = New System.Drawing.Size(95, 23)
        Me.lblHD1.TabIndex = 9
        Me.lblHD1.Text = "TBD"
        Me.lblHD1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(23, 13)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "HD"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(228, 69)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 13)
        Me.Label2.TabIndex = 29
        Me.Label2.Text = "Layer Type"
        '
        'lblLayerType
        '
        Me.lblLayerType.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblLayerType.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLayerType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLayerType.Location = New System.Drawing.Point(231, 87)
        Me.lblLayerType.Name = "lblLayerType"
        Me.lblLayerType.Size = New System.Drawing.Size(92, 23)
        Me.lblLayerType.TabIndex = 30
        Me.lblLayerType.Text = "TBD"
        Me.lblLayerType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkShowErrors
        '
        Me.chkShowErrors.AutoSize = True
        Me.chkShowErrors.Checked = True
        Me.chkShowErrors.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowErrors.Location = New System.Drawing.Point(10, 30)
        Me.chkShowErrors.Name = "chkShowErrors"
        Me.chkShowErrors.Size = New System.Drawing.Size(83, 17)
        Me.chkShowErrors.TabIndex = 36
        Me.chkShowErrors.Text = "Show Errors"
        Me.chkShowErrors.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkShowErrors.UseVisualStyleBackColor = True
        '
        'lblWarnings
        '
        Me.lblWarnings.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblWarnings.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblWarnings.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblWarnings.Location = New System.Drawing.Point(123, 4)
        Me.lblWarnings.Name = "lblWarnings"
        Me.lblWarnings.Size = New System.Drawing.Size(101, 21)
        Me.lblWarnings.TabIndex = 35
        Me.lblWarnings.Text = "0 Warnings"
        Me.lblWarnings.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblErrors
        '
        Me.lblErrors.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblErrors.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblErrors.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblErrors.Location = New System.Drawing.Point(10, 4)
        Me.lblErrors.Name = "lblErrors"
        Me.lblErrors.Size = New System.Drawing.Size(83, 21)
        Me.lblErrors.TabIndex = 34
        Me.lblErrors.Text = "0 Errors"
        Me.lblErrors.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkShowWarnings
        '
        Me.chkShowWarnings.AutoSize = True
        Me.chkShowWarnings.Checked = True
        Me.chkShowWarnings.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowWarnings.Location = New System.Drawing.Point(123, 30)
        Me.chkShowWarnings.Name = "chkShowWarnings"
        Me.chkShowWarnings.Size = New System.Drawing.Size(101, 17)
        Me.chkShowWarnings.TabIndex = 33
        Me.chkShowWarnings.Text = "Show Warnings"
        Me.chkShowWarnings.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkShowWarnings.UseVisualStyleBackColor = True
        '
        'ShowNextError_HoleSpacing
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.chkShowErrors)
        Me.Controls.Add(Me.lblWarnings)
        Me.Controls.Add(Me.lblErrors)
        Me.Controls.Add(Me.chkShowWarnings)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblLayerType)
        Me.Controls.Add(Me.grpHole2)
        Me.Controls.Add(Me.grpHole1)
        Me.Controls.Add(Me.lblErrorMargin)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.lblHS)
        Me.Name = "ShowNextError_HoleSpacing"
        Me.Size = New System.Drawing.Size(330, 210)
        Me.grpHole2.ResumeLayout(False)
        Me.grpHole2.PerformLayout()
        Me.grpHole1.ResumeLayout(False)
        Me.grpHole1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblErrorMargin As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lblHS As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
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
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblLayerType As System.Windows.Forms.Label
    Friend WithEvents chkShowErrors As System.Windows.Forms.CheckBox
    Friend WithEvents lblWarnings As System.Windows.Forms.Label
    Friend WithEvents lblErrors As System.Windows.Forms.Label
    Friend WithEvents chkShowWarnings As System.Windows.Forms.CheckBox

End Class
