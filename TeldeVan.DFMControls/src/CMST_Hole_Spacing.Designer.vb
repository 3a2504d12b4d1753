<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CMST_Hole_Spacing
    Inherits DFMControls.DFMUserControl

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
        Me.grpCurrentErrorDetails = New System.Windows.Forms.GroupBox()
        Me.grpRemainingErrors = New System.Windows.Forms.GroupBox()
        Me.lblLayerType = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblErrorMargin = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lblHS = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lblRemainingErrors = New System.Windows.Forms.Label()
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
        Me.btnShowNext = New System.Windows.Forms.Button()
        Me.btnReCheck = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblRequirement = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.grpShow = New System.Windows.Forms.GroupBox()
        Me.chkWarnings = New System.Windows.Forms.CheckBox()
        Me.chkErrors = New System.Windows.Forms.CheckBox()
        Me.grpCurrentErrorDetails.SuspendLayout()
        Me.grpRemainingErrors.SuspendLayout()
        Me.grpHole2.SuspendLayout()
        Me.grpHole1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpShow.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpCurrentErrorDetails
        '
        Me.grpCurrentErrorDetails.Controls.Add(Me.grpRemainingErrors)
        Me.grpCurrentErrorDetails.Controls.Add(Me.grpHole2)
        Me.grpCurrentErrorDetails.Controls.Add(Me.grpHole1)
        Me.grpCurrentErrorDetails.Controls.Add(Me.btnShowNext)
        Me.grpCurrentErrorDetails.Controls.Add(Me.btnReCheck)
        Me.grpCurrentErrorDetails.Location = New System.Drawing.Point(5, 158)
        Me.grpCurrentErrorDetails.Name = "grpCurrentErrorDetails"
        Me.grpCurrentErrorDetails.Size = New System.Drawing.Size(370, 199)
        Me.grpCurrentErrorDetails.TabIndex = 22
        Me.grpCurrentErrorDetails.TabStop = False
        Me.grpCurrentErrorDetails.Text = "Current Error Details"
        '
        'grpRemainingErrors
        '
        Me.grpRemainingErrors.Controls.Add(Me.lblLayerType)
        Me.grpRemainingErrors.Controls.Add(Me.Label3)
        Me.grpRemainingErrors.Controls.Add(Me.lblErrorMargin)
        Me.grpRemainingErrors.Controls.Add(Me.Label18)
        Me.grpRemainingErrors.Controls.Add(Me.lblHS)
        Me.grpRemainingErrors.Controls.Add(Me.Label16)
        Me.grpRemainingErrors.Controls.Add(Me.lblRemainingErrors)
        Me.grpRemainingErrors.Location = New System.Drawing.Point(215, 19)
        Me.grpRemainingErrors.Name = "grpRemainingErrors"
        Me.grpRemainingErrors.Size = New System.Drawing.Size(152, 175)
        Me.grpRemainingErrors.TabIndex = 25
        Me.grpRemainingErrors.TabStop = False
        Me.grpRemainingErrors.Text = "Remaining Errors"
        '
        'lblLayerType
        '
        Me.lblLayerType.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblLayerType.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLayerType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLayerType.Location = New System.Drawing.Point(5, 60)
        Me.lblLayerType.Name = "lblLayerType"
        Me.lblLayerType.Size = New System.Drawing.Size(140, 23)
        Me.lblLayerType.TabIndex = 17
        Me.lblLayerType.Text = "TBD"
        Me.lblLayerType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 45)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 13)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "Layer Type"
        '
        'lblErrorMargin
        '
        Me.lblErrorMargin.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblErrorMargin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblErrorMargin.ForeColor = System.Drawing.Color.Red
        Me.lblErrorMargin.Location = New System.Drawing.Point(5, 145)
        Me.lblErrorMargin.Name = "lblErrorMargin"
        Me.lblErrorMargin.Size = New System.Drawing.Size(140, 23)
        Me.lblErrorMargin.TabIndex = 15
        Me.lblErrorMargin.Text = "TBD"
        Me.lblErrorMargin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(5, 130)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(64, 13)
        Me.Label18.TabIndex = 14
        Me.Label18.Text = "Error Margin"
        '
        'lblHS
        '
        Me.lblHS.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblHS.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHS.Location = New System.Drawing.Point(5, 102)
        Me.lblHS.Name = "lblHS"
        Me.lblHS.Size = New System.Drawing.Size(140, 23)
        Me.lblHS.TabIndex = 13
        Me.lblHS.Text = "TBD"
        Me.lblHS.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(5, 87)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(22, 13)
        Me.Label16.TabIndex = 12
        Me.Label16.Text = "HS"
        '
        'lblRemainingErrors
        '
        Me.lblRemainingErrors.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblRemainingErrors.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRemainingErrors.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRemainingErrors.Location = New System.Drawing.Point(6, 16)
        Me.lblRemainingErrors.Name = "lblRemainingErrors"
        Me.lblRemainingErrors.Size = New System.Drawing.Size(139, 23)
        Me.lblRemainingErrors.TabIndex = 6
        Me.lblRemainingErrors.Text = "TBD"
        Me.lblRemainingErrors.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpHole2
        '
        Me.grpHole2.Controls.Add(Me.lblYCoordinate2)
        Me.grpHole2.Controls.Add(Me.Label8)
        Me.grpHole2.Controls.Add(Me.lblXCoordinate2)
        Me.grpHole2.Controls.Add(Me.Label12)
        Me.grpHole2.Controls.Add(Me.lblHD2)
        Me.grpHole2.Controls.Add(Me.Label14)
        Me.grpHole2.Location = New System.Drawing.Point(109, 49)
        Me.grpHole2.Name = "grpHole2"
        Me.grpHole2.Size = New System.Drawing.Size(100, 145)
        Me.grpHole2.TabIndex = 11
        Me.grpHole2.TabStop = False
        Me.grpHole2.Text = "Hole 2"
        '
        'lblYCoordinate2
        '
        Me.lblYCoordinate2.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblYCoordinate2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblYCoordinate2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblYCoordinate2.Location = New System.Drawing.Point(6, 115)
        Me.lblYCoordinate2.Name = "lblYCoordinate2"
        Me.lblYCoordinate2.Size = New System.Drawing.Size(95, 23)
        Me.lblYCoordinate2.TabIndex = 13
        Me.lblYCoordinate2.Text = "TBD"
        Me.lblYCoordinate2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 100)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(68, 13)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "Y Coordinate"
        '
        'lblXCoordinate2
        '
        Me.lblXCoordinate2.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblXCoordinate2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblXCoordinate2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblXCoordinate2.Location = New System.Drawing.Point(6, 72)
        Me.lblXCoordinate2.Name = "lblXCoordinate2"
        Me.lblXCoordinate2.Size = New System.Drawing.Size(95, 23)
        Me.lblXCoordinate2.TabIndex = 11
        Me.lblXCoordinate2.Text = "TBD"
        Me.lblXCoordinate2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 57)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(68, 13)
        Me.Label12.TabIndex = 10
        Me.Label12.Text = "X Coordinate"
        '
        'lblHD2
        '
        Me.lblHD2.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblHD2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHD2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHD2.Location = New System.Drawing.Point(6, 30)
        Me.lblHD2.Name = "lblHD2"
        Me.lblHD2.Size = New System.Drawing.Size(95, 23)
        Me.lblHD2.TabIndex = 9
        Me.lblHD2.Text = "TBD"
        Me.lblHD2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(6, 15)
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
        Me.grpHole1.Location = New System.Drawing.Point(3, 49)
        Me.grpHole1.Name = "grpHole1"
        Me.grpHole1.Size = New System.Drawing.Size(100, 145)
        Me.grpHole1.TabIndex = 10
        Me.grpHole1.TabStop = False
        Me.grpHole1.Text = "Hole 1"
        '
        'lblYCoordinate1
        '
        Me.lblYCoordinate1.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblYCoordinate1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblYCoordinate1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblYCoordinate1.Location = New System.Drawing.Point(3, 115)
        Me.lblYCoordinate1.Name = "lblYCoordinate1"
        Me.lblYCoordinate1.Size = New System.Drawing.Size(95, 23)
        Me.lblYCoordinate1.TabIndex = 13
        Me.lblYCoordinate1.Text = "TBD"
        Me.lblYCoordinate1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 100)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(68, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Y Coordinate"
        '
        'lblXCoordinate1
        '
        Me.lblXCoordinate1.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblXCoordinate1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblXCoordinate1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblXCoordinate1.Location = New System.Drawing.Point(3, 72)
        Me.lblXCoordinate1.Name = "lblXCoordinate1"
        Me.lblXCoordinate1.Size = New System.Drawing.Size(95, 23)
        Me.lblXCoordinate1.TabIndex = 11
        Me.lblXCoordinate1.Text = "TBD"
        Me.lblXCoordinate1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 57)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(68, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "X Coordinate"
        '
        'lblHD1
        '
        Me.lblHD1.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblHD1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHD1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHD1.Location = New System.Drawing.Point(3, 30)
        Me.lblHD1.Name = "lblHD1"
        Me.lblHD1.Size = New System.Drawing.Size(95, 23)
        Me.lblHD1.TabIndex = 9
        Me.lblHD1.Text = "TBD"
        Me.lblHD1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(3, 15)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(23, 13)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "HD"
        '
        'btnShowNext
        '
        Me.btnShowNext.Location = New System.Drawing.Point(115, 20)
        Me.btnShowNext.Name = "btnShowNext"
        Me.btnShowNext.Size = New System.Drawing.Size(94, 23)
        Me.btnShowNext.TabIndex = 7
        Me.btnShowNext.Text = "Show Next"
        Me.btnShowNext.UseVisualStyleBackColor = True
        '
        'btnReCheck
        '
        Me.btnReCheck.Location = New System.Drawing.Point(6, 19)
        Me.btnReCheck.Name = "btnReCheck"
        Me.btnReCheck.Size = New System.Drawing.Size(95, 23)
        Me.btnReCheck.TabIndex = 8
        Me.btnReCheck.Text = "ReCheck"
        Me.btnReCheck.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel1.Controls.Add(Me.lblRequirement)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(124, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(251, 112)
        Me.Panel1.TabIndex = 19
        '
        'lblRequirement
        '
        Me.lblRequirement.AutoSize = True
        Me.lblRequirement.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRequirement.ForeColor = System.Drawing.Color.DarkRed
        Me.lblRequirement.Location = New System.Drawing.Point(3, 42)
        Me.lblRequirement.Name = "lblRequirement"
        Me.lblRequirement.Size = New System.Drawing.Size(209, 64)
        Me.lblRequirement.TabIndex = 1
        Me.lblRequirement.Text = "If 0,2 mm < HD < 2,0 mm Then" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "       HS must be >= 0.4 mm" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "If 2,1 mm < HD < 5,5 mm Then" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "       HS must be >= 0,3 mm"
        Me.lblRequirement.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(3, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(146, 32)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "HD = Hole Diameter" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "HS = Hole Spacing"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PictureBox1.Image = My.Resources.Resources.HoleSpacing
        Me.PictureBox1.Location = New System.Drawing.Point(5, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Padding = New System.Windows.Forms.Padding(3)
        Me.PictureBox1.Size = New System.Drawing.Size(113, 112)
        Me.PictureBox1.TabIndex = 18
        Me.PictureBox1.TabStop = False
        '
        'grpShow
        '
        Me.grpShow.Controls.Add(Me.chkWarnings)
        Me.grpShow.Controls.Add(Me.chkErrors)
        Me.grpShow.Location = New System.Drawing.Point(162, 121)
        Me.grpShow.Name = "grpShow"
        Me.grpShow.Size = New System.Drawing.Size(213, 39)
        Me.grpShow.TabIndex = 31
        Me.grpShow.TabStop = False
        Me.grpShow.Text = "Show"
        '
        'chkWarnings
        '
        Me.chkWarnings.AutoSize = True
        Me.chkWarnings.Location = New System.Drawing.Point(136, 17)
        Me.chkWarnings.Name = "chkWarnings"
        Me.chkWarnings.Size = New System.Drawing.Size(71, 17)
        Me.chkWarnings.TabIndex = 28
        Me.chkWarnings.Text = "Warnings"
        Me.chkWarnings.UseVisualStyleBackColor = True
        '
        'chkErrors
        '
        Me.chkErrors.AutoSize = True
        Me.chkErrors.Location = New System.Drawing.Point(63, 17)
        Me.chkErrors.Name = "chkErrors"
        Me.chkErrors.Size = New System.Drawing.Size(53, 17)
        Me.chkErrors.TabIndex = 29
        Me.chkErrors.Text = "Errors"
        Me.chkErrors.UseVisualStyleBackColor = True
        '
        'CMST_Hole_Spacing
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.grpShow)
        Me.Controls.Add(Me.grpCurrentErrorDetails)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Name = "CMST_Hole_Spacing"
        Me.Tag = "Common.Standard"
        Me.grpCurrentErrorDetails.ResumeLayout(False)
        Me.grpRemainingErrors.ResumeLayout(False)
        Me.grpRemainingErrors.PerformLayout()
        Me.grpHole2.ResumeLayout(False)
        Me.grpHole2.PerformLayout()
        Me.grpHole1.ResumeLayout(False)
        Me.grpHole1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpShow.ResumeLayout(False)
        Me.grpShow.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpCurrentErrorDetails As System.Windows.Forms.GroupBox
    Friend WithEvents lblHD1 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblRequirement As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents grpHole1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblHS As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents grpHole2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblYCoordinate2 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblXCoordinate2 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblHD2 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lblYCoordinate1 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblXCoordinate1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblErrorMargin As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents grpRemainingErrors As System.Windows.Forms.GroupBox
    Friend WithEvents btnReCheck As System.Windows.Forms.Button
    Friend WithEvents lblRemainingErrors As System.Windows.Forms.Label
    Friend WithEvents btnShowNext As System.Windows.Forms.Button
    Friend WithEvents lblLayerType As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents grpShow As System.Windows.Forms.GroupBox
    Friend WithEvents chkWarnings As System.Windows.Forms.CheckBox
    Friend WithEvents chkErrors As System.Windows.Forms.CheckBox

End Class
