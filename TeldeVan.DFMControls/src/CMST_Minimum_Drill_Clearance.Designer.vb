<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CMST_Minimum_Drill_Clearance
    Inherits DFMUserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblCDMustBeGreaterThan = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grpCurrentErrorDetails = New System.Windows.Forms.GroupBox()
        Me.lblErrorMargin = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblRequirement = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lblYCoordinate = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lblCD = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lblXCoordinate = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblHD = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblLayerType = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblToolCode = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.grpRemainingErrors = New System.Windows.Forms.GroupBox()
        Me.btnShowNext = New System.Windows.Forms.Button()
        Me.btnReCheck = New System.Windows.Forms.Button()
        Me.lblRemainingErrors = New System.Windows.Forms.Label()
        Me.grpCorrectBy = New System.Windows.Forms.GroupBox()
        Me.btnCorrectNow = New System.Windows.Forms.Button()
        Me.optDecreasingHD = New System.Windows.Forms.RadioButton()
        Me.optIncreasingCD = New System.Windows.Forms.RadioButton()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.grpCurrentErrorDetails.SuspendLayout()
        Me.grpRemainingErrors.SuspendLayout()
        Me.grpCorrectBy.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PictureBox1.Image = My.Resources.Resources.MinimumDrillClearance
        Me.PictureBox1.Location = New System.Drawing.Point(3, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Padding = New System.Windows.Forms.Padding(7)
        Me.PictureBox1.Size = New System.Drawing.Size(114, 127)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel1.Controls.Add(Me.lblCDMustBeGreaterThan)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(123, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(254, 127)
        Me.Panel1.TabIndex = 1
        '
        'lblCDMustBeGreaterThan
        '
        Me.lblCDMustBeGreaterThan.AutoSize = True
        Me.lblCDMustBeGreaterThan.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCDMustBeGreaterThan.ForeColor = System.Drawing.Color.DarkRed
        Me.lblCDMustBeGreaterThan.Location = New System.Drawing.Point(12, 42)
        Me.lblCDMustBeGreaterThan.Name = "lblCDMustBeGreaterThan"
        Me.lblCDMustBeGreaterThan.Size = New System.Drawing.Size(204, 64)
        Me.lblCDMustBeGreaterThan.TabIndex = 13
        Me.lblCDMustBeGreaterThan.Text = "CD must be >= 0.0125 inches" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "      on outer layers." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "CD must be >= 0.0150 in" & _
            "ches" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "      on inner layers."
        Me.lblCDMustBeGreaterThan.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(12, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(181, 32)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "CD = Clearance Distance" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "HD = Hole Diameter"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpCurrentErrorDetails
        '
        Me.grpCurrentErrorDetails.Controls.Add(Me.lblErrorMargin)
        Me.grpCurrentErrorDetails.Controls.Add(Me.Label12)
        Me.grpCurrentErrorDetails.Controls.Add(Me.lblRequirement)
        Me.grpCurrentErrorDetails.Controls.Add(Me.Label14)
        Me.grpCurrentErrorDetails.Controls.Add(Me.lblYCoordinate)
        Me.grpCurrentErrorDetails.Controls.Add(Me.Label16)
        Me.grpCurrentErrorDetails.Controls.Add(Me.lblCD)
        Me.grpCurrentErrorDetails.Controls.Add(Me.Label18)
        Me.grpCurrentErrorDetails.Controls.Add(Me.lblXCoordinate)
        Me.grpCurrentErrorDetails.Controls.Add(Me.Label8)
        Me.grpCurrentErrorDetails.Controls.Add(Me.lblHD)
        Me.grpCurrentErrorDetails.Controls.Add(Me.Label10)
        Me.grpCurrentErrorDetails.Controls.Add(Me.lblLayerType)
        Me.grpCurrentErrorDetails.Controls.Add(Me.Label5)
        Me.grpCurrentErrorDetails.Controls.Add(Me.lblToolCode)
        Me.grpCurrentErrorDetails.Controls.Add(Me.Label2)
        Me.grpCurrentErrorDetails.Location = New System.Drawing.Point(3, 136)
        Me.grpCurrentErrorDetails.Name = "grpCurrentErrorDetails"
        Me.grpCurrentErrorDetails.Size = New System.Drawing.Size(200, 220)
        Me.grpCurrentErrorDetails.TabIndex = 2
        Me.grpCurrentErrorDetails.TabStop = False
        Me.grpCurrentErrorDetails.Text = "Current Error Details"
        '
        'lblErrorMargin
        '
        Me.lblErrorMargin.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblErrorMargin.ForeColor = System.Drawing.Color.Red
        Me.lblErrorMargin.Location = New System.Drawing.Point(102, 188)
        Me.lblErrorMargin.Name = "lblErrorMargin"
        Me.lblErrorMargin.Size = New System.Drawing.Size(90, 23)
        Me.lblErrorMargin.TabIndex = 15
        Me.lblErrorMargin.Text = "TBD"
        Me.lblErrorMargin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(102, 170)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(64, 13)
        Me.Label12.TabIndex = 14
        Me.Label12.Text = "Error Margin"
        '
        'lblRequirement
        '
        Me.lblRequirement.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblRequirement.Location = New System.Drawing.Point(6, 188)
        Me.lblRequirement.Name = "lblRequirement"
        Me.lblRequirement.Size = New System.Drawing.Size(90, 23)
        Me.lblRequirement.TabIndex = 13
        Me.lblRequirement.Text = "TBD"
        Me.lblRequirement.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(6, 170)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(67, 13)
        Me.Label14.TabIndex = 12
        Me.Label14.Text = "Requirement"
        '
        'lblYCoordinate
        '
        Me.lblYCoordinate.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblYCoordinate.Location = New System.Drawing.Point(102, 138)
        Me.lblYCoordinate.Name = "lblYCoordinate"
        Me.lblYCoordinate.Size = New System.Drawing.Size(90, 23)
        Me.lblYCoordinate.TabIndex = 11
        Me.lblYCoordinate.Text = "TBD"
        Me.lblYCoordinate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(102, 120)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(68, 13)
        Me.Label16.TabIndex = 10
        Me.Label16.Text = "Y Coordinate"
        '
        'lblCD
        '
        Me.lblCD.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblCD.Location = New System.Drawing.Point(6, 138)
        Me.lblCD.Name = "lblCD"
        Me.lblCD.Size = New System.Drawing.Size(90, 23)
        Me.lblCD.TabIndex = 9
        Me.lblCD.Text = "TBD"
        Me.lblCD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(6, 120)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(22, 13)
        Me.Label18.TabIndex = 8
        Me.Label18.Text = "CD"
        '
        'lblXCoordinate
        '
        Me.lblXCoordinate.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblXCoordinate.Location = New System.Drawing.Point(102, 85)
        Me.lblXCoordinate.Name = "lblXCoordinate"
        Me.lblXCoordinate.Size = New System.Drawing.Size(90, 23)
        Me.lblXCoordinate.TabIndex = 7
        Me.lblXCoordinate.Text = "TBD"
        Me.lblXCoordinate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(102, 67)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(68, 13)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "X Coordinate"
        '
        'lblHD
        '
        Me.lblHD.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblHD.Location = New System.Drawing.Point(6, 85)
        Me.lblHD.Name = "lblHD"
        Me.lblHD.Size = New System.Drawing.Size(90, 23)
        Me.lblHD.TabIndex = 5
        Me.lblHD.Text = "TBD"
        Me.lblHD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 67)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(23, 13)
        Me.Label10.TabIndex = 4
        Me.Label10.Text = "HD"
        '
        'lblLayerType
        '
        Me.lblLayerType.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblLayerType.Location = New System.Drawing.Point(102, 35)
        Me.lblLayerType.Name = "lblLayerType"
        Me.lblLayerType.Size = New System.Drawing.Size(90, 23)
        Me.lblLayerType.TabIndex = 3
        Me.lblLayerType.Text = "TBD"
        Me.lblLayerType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(102, 17)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Layer Type"
        '
        'lblToolCode
        '
        Me.lblToolCode.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblToolCode.Location = New System.Drawing.Point(6, 35)
        Me.lblToolCode.Name = "lblToolCode"
        Me.lblToolCode.Size = New System.Drawing.Size(90, 23)
        Me.lblToolCode.TabIndex = 1
        Me.lblToolCode.Text = "TBD"
        Me.lblToolCode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Tool Code"
        '
        'grpRemainingErrors
        '
        Me.grpRemainingErrors.Controls.Add(Me.btnShowNext)
        Me.grpRemainingErrors.Controls.Add(Me.btnReCheck)
        Me.grpRemainingErrors.Controls.Add(Me.lblRemainingErrors)
        Me.grpRemainingErrors.Location = New System.Drawing.Point(209, 136)
        Me.grpRemainingErrors.Name = "grpRemainingErrors"
        Me.grpRemainingErrors.Size = New System.Drawing.Size(168, 84)
        Me.grpRemainingErrors.TabIndex = 3
        Me.grpRemainingErrors.TabStop = False
        Me.grpRemainingErrors.Text = "Remaining Errors"
        '
        'btnShowNext
        '
        Me.btnShowNext.Location = New System.Drawing.Point(87, 52)
        Me.btnShowNext.Name = "btnShowNext"
        Me.btnShowNext.Size = New System.Drawing.Size(75, 23)
        Me.btnShowNext.TabIndex = 6
        Me.btnShowNext.Text = "Show Next"
        Me.btnShowNext.UseVisualStyleBackColor = True
        '
        'btnReCheck
        '
        Me.btnReCheck.Location = New System.Drawing.Point(6, 52)
        Me.btnReCheck.Name = "btnReCheck"
        Me.btnReCheck.Size = New System.Drawing.Size(75, 23)
        Me.btnReCheck.TabIndex = 5
        Me.btnReCheck.Text = "ReCheck"
        Me.btnReCheck.UseVisualStyleBackColor = True
        '
        'lblRemainingErrors
        '
        Me.lblRemainingErrors.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblRemainingErrors.Location = New System.Drawing.Point(6, 21)
        Me.lblRemainingErrors.Name = "lblRemainingErrors"
        Me.lblRemainingErrors.Size = New System.Drawing.Size(156, 23)
        Me.lblRemainingErrors.TabIndex = 4
        Me.lblRemainingErrors.Text = "TBD"
        Me.lblRemainingErrors.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpCorrectBy
        '
        Me.grpCorrectBy.Controls.Add(Me.btnCorrectNow)
        Me.grpCorrectBy.Controls.Add(Me.optDecreasingHD)
        Me.grpCorrectBy.Controls.Add(Me.optIncreasingCD)
        Me.grpCorrectBy.Location = New System.Drawing.Point(209, 226)
        Me.grpCorrectBy.Name = "grpCorrectBy"
        Me.grpCorrectBy.Size = New System.Drawing.Size(168, 130)
        Me.grpCorrectBy.TabIndex = 4
        Me.grpCorrectBy.TabStop = False
        Me.grpCorrectBy.Text = "Correct By"
        '
        'btnCorrectNow
        '
        Me.btnCorrectNow.Location = New System.Drawing.Point(17, 74)
        Me.btnCorrectNow.Name = "btnCorrectNow"
        Me.btnCorrectNow.Size = New System.Drawing.Size(113, 23)
        Me.btnCorrectNow.TabIndex = 2
        Me.btnCorrectNow.Text = "Correct Now"
        Me.btnCorrectNow.UseVisualStyleBackColor = True
        '
        'optDecreasingHD
        '
        Me.optDecreasingHD.AutoSize = True
        Me.optDecreasingHD.Location = New System.Drawing.Point(17, 42)
        Me.optDecreasingHD.Name = "optDecreasingHD"
        Me.optDecreasingHD.Size = New System.Drawing.Size(98, 17)
        Me.optDecreasingHD.TabIndex = 1
        Me.optDecreasingHD.TabStop = True
        Me.optDecreasingHD.Text = "Decreasing HD"
        Me.optDecreasingHD.UseVisualStyleBackColor = True
        '
        'optIncreasingCD
        '
        Me.optIncreasingCD.AutoSize = True
        Me.optIncreasingCD.Location = New System.Drawing.Point(17, 19)
        Me.optIncreasingCD.Name = "optIncreasingCD"
        Me.optIncreasingCD.Size = New System.Drawing.Size(92, 17)
        Me.optIncreasingCD.TabIndex = 0
        Me.optIncreasingCD.TabStop = True
        Me.optIncreasingCD.Text = "Increasing CD"
        Me.optIncreasingCD.UseVisualStyleBackColor = True
        '
        'CMST_Minimum_Drill_Clearance
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.grpCorrectBy)
        Me.Controls.Add(Me.grpRemainingErrors)
        Me.Controls.Add(Me.grpCurrentErrorDetails)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Name = "CMST_Minimum_Drill_Clearance"
        Me.Tag = "Common.Standard"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.grpCurrentErrorDetails.ResumeLayout(False)
        Me.grpCurrentErrorDetails.PerformLayout()
        Me.grpRemainingErrors.ResumeLayout(False)
        Me.grpCorrectBy.ResumeLayout(False)
        Me.grpCorrectBy.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblCDMustBeGreaterThan As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents grpCurrentErrorDetails As System.Windows.Forms.GroupBox
    Friend WithEvents grpRemainingErrors As System.Windows.Forms.GroupBox
    Friend WithEvents lblErrorMargin As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblRequirement As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lblYCoordinate As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lblCD As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lblXCoordinate As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblHD As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblLayerType As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblToolCode As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnShowNext As System.Windows.Forms.Button
    Friend WithEvents btnReCheck As System.Windows.Forms.Button
    Friend WithEvents lblRemainingErrors As System.Windows.Forms.Label
    Friend WithEvents grpCorrectBy As System.Windows.Forms.GroupBox
    Friend WithEvents optIncreasingCD As System.Windows.Forms.RadioButton
    Friend WithEvents btnCorrectNow As System.Windows.Forms.Button
    Friend WithEvents optDecreasingHD As System.Windows.Forms.RadioButton

End Class
