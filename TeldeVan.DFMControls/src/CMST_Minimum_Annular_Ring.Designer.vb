<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CMST_Minimum_Annular_Ring
    Inherits TeldeVan.DFMControls.DFMUserControl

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
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.lblCDMustBeGreaterThan = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.grpCurrentErrorDetails = New System.Windows.Forms.GroupBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.lblErrorMargin = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.lblCD_Requirement = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.lblYCoordinate = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.lblCopperDistance = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblXCoordinate = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblHD = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblLayerNumber = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblToolCode = New System.Windows.Forms.Label
        Me.grpRemainingErrors = New System.Windows.Forms.GroupBox
        Me.lblRemainingErrors = New System.Windows.Forms.Label
        Me.btnShowNext = New System.Windows.Forms.Button
        Me.btnReCheck = New System.Windows.Forms.Button
        Me.grpCorrectBy = New System.Windows.Forms.GroupBox
        Me.btnCorrectNow = New System.Windows.Forms.Button
        Me.optDecreasingHD = New System.Windows.Forms.RadioButton
        Me.optIncreasingCD = New System.Windows.Forms.RadioButton
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.grpCurrentErrorDetails.SuspendLayout()
        Me.grpRemainingErrors.SuspendLayout()
        Me.grpCorrectBy.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PictureBox1.Image = My.Resources.Resources.MinimumDrillPad
        Me.PictureBox1.Location = New System.Drawing.Point(3, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Padding = New System.Windows.Forms.Padding(7, 0, 0, 0)
        Me.PictureBox1.Size = New System.Drawing.Size(121, 110)
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel2.Controls.Add(Me.lblCDMustBeGreaterThan)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Location = New System.Drawing.Point(130, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(247, 110)
        Me.Panel2.TabIndex = 4
        '
        'lblCDMustBeGreaterThan
        '
        Me.lblCDMustBeGreaterThan.AutoSize = True
        Me.lblCDMustBeGreaterThan.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCDMustBeGreaterThan.ForeColor = System.Drawing.Color.DarkRed
        Me.lblCDMustBeGreaterThan.Location = New System.Drawing.Point(15, 51)
        Me.lblCDMustBeGreaterThan.Name = "lblCDMustBeGreaterThan"
        Me.lblCDMustBeGreaterThan.Size = New System.Drawing.Size(191, 15)
        Me.lblCDMustBeGreaterThan.TabIndex = 11
        Me.lblCDMustBeGreaterThan.Text = "CD must be >= 0.009 inches."
        Me.lblCDMustBeGreaterThan.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(15, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(148, 45)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "PD = Pad Diameter" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "HD = Hole Diameter" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "CD = Copper Distance"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpCurrentErrorDetails
        '
        Me.grpCurrentErrorDetails.Controls.Add(Me.Label10)
        Me.grpCurrentErrorDetails.Controls.Add(Me.lblErrorMargin)
        Me.grpCurrentErrorDetails.Controls.Add(Me.Label12)
        Me.grpCurrentErrorDetails.Controls.Add(Me.lblCD_Requirement)
        Me.grpCurrentErrorDetails.Controls.Add(Me.Label14)
        Me.grpCurrentErrorDetails.Controls.Add(Me.lblYCoordinate)
        Me.grpCurrentErrorDetails.Controls.Add(Me.Label16)
        Me.grpCurrentErrorDetails.Controls.Add(Me.lblCopperDistance)
        Me.grpCurrentErrorDetails.Controls.Add(Me.Label5)
        Me.grpCurrentErrorDetails.Controls.Add(Me.lblXCoordinate)
        Me.grpCurrentErrorDetails.Controls.Add(Me.Label8)
        Me.grpCurrentErrorDetails.Controls.Add(Me.lblHD)
        Me.grpCurrentErrorDetails.Controls.Add(Me.Label2)
        Me.grpCurrentErrorDetails.Controls.Add(Me.lblLayerNumber)
        Me.grpCurrentErrorDetails.Controls.Add(Me.Label3)
        Me.grpCurrentErrorDetails.Controls.Add(Me.lblToolCode)
        Me.grpCurrentErrorDetails.Location = New System.Drawing.Point(3, 119)
        Me.grpCurrentErrorDetails.Name = "grpCurrentErrorDetails"
        Me.grpCurrentErrorDetails.Size = New System.Drawing.Size(200, 225)
        Me.grpCurrentErrorDetails.TabIndex = 5
        Me.grpCurrentErrorDetails.TabStop = False
        Me.grpCurrentErrorDetails.Text = "Current Error Details"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(102, 171)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(64, 13)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "Error Margin"
        '
        'lblErrorMargin
        '
        Me.lblErrorMargin.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblErrorMargin.ForeColor = System.Drawing.Color.Red
        Me.lblErrorMargin.Location = New System.Drawing.Point(102, 188)
        Me.lblErrorMargin.Name = "lblErrorMargin"
        Me.lblErrorMargin.Size = New System.Drawing.Size(90, 23)
        Me.lblErrorMargin.TabIndex = 17
        Me.lblErrorMargin.Text = "TBD"
        Me.lblErrorMargin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(8, 171)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(67, 13)
        Me.Label12.TabIndex = 16
        Me.Label12.Text = "Requirement"
        '
        'lblCD_Requirement
        '
        Me.lblCD_Requirement.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblCD_Requirement.Location = New System.Drawing.Point(8, 188)
        Me.lblCD_Requirement.Name = "lblCD_Requirement"
        Me.lblCD_Requirement.Size = New System.Drawing.Size(90, 23)
        Me.lblCD_Requirement.TabIndex = 15
        Me.lblCD_Requirement.Text = "TBD"
        Me.lblCD_Requirement.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(102, 123)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(68, 13)
        Me.Label14.TabIndex = 14
        Me.Label14.Text = "Y Coordinate"
        '
        'lblYCoordinate
        '
        Me.lblYCoordinate.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblYCoordinate.Location = New System.Drawing.Point(102, 140)
        Me.lblYCoordinate.Name = "lblYCoordinate"
        Me.lblYCoordinate.Size = New System.Drawing.Size(90, 23)
        Me.lblYCoordinate.TabIndex = 13
        Me.lblYCoordinate.Text = "TBD"
        Me.lblYCoordinate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(8, 123)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(22, 13)
        Me.Label16.TabIndex = 12
        Me.Label16.Text = "CD"
        '
        'lblCopperDistance
        '
        Me.lblCopperDistance.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblCopperDistance.Location = New System.Drawing.Point(8, 140)
        Me.lblCopperDistance.Name = "lblCopperDistance"
        Me.lblCopperDistance.Size = New System.Drawing.Size(90, 23)
        Me.lblCopperDistance.TabIndex = 11
        Me.lblCopperDistance.Text = "TBD"
        Me.lblCopperDistance.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(102, 70)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(68, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "X Coordinate"
        '
        'lblXCoordinate
        '
        Me.lblXCoordinate.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblXCoordinate.Location = New System.Drawing.Point(102, 87)
        Me.lblXCoordinate.Name = "lblXCoordinate"
        Me.lblXCoordinate.Size = New System.Drawing.Size(90, 23)
        Me.lblXCoordinate.TabIndex = 9
        Me.lblXCoordinate.Text = "TBD"
        Me.lblXCoordinate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(8, 70)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(23, 13)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "HD"
        '
        'lblHD
        '
        Me.lblHD.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblHD.Location = New System.Drawing.Point(8, 87)
        Me.lblHD.Name = "lblHD"
        Me.lblHD.Size = New System.Drawing.Size(90, 23)
        Me.lblHD.TabIndex = 7
        Me.lblHD.Text = "TBD"
        Me.lblHD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(102, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(73, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Layer Number"
        '
        'lblLayerNumber
        '
        Me.lblLayerNumber.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblLayerNumber.Location = New System.Drawing.Point(102, 39)
        Me.lblLayerNumber.Name = "lblLayerNumber"
        Me.lblLayerNumber.Size = New System.Drawing.Size(90, 23)
        Me.lblLayerNumber.TabIndex = 5
        Me.lblLayerNumber.Text = "TBD"
        Me.lblLayerNumber.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Tool Code"
        '
        'lblToolCode
        '
        Me.lblToolCode.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblToolCode.Location = New System.Drawing.Point(8, 39)
        Me.lblToolCode.Name = "lblToolCode"
        Me.lblToolCode.Size = New System.Drawing.Size(90, 23)
        Me.lblToolCode.TabIndex = 3
        Me.lblToolCode.Text = "TBD"
        Me.lblToolCode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpRemainingErrors
        '
        Me.grpRemainingErrors.Controls.Add(Me.lblRemainingErrors)
        Me.grpRemainingErrors.Controls.Add(Me.btnShowNext)
        Me.grpRemainingErrors.Controls.Add(Me.btnReCheck)
        Me.grpRemainingErrors.Location = New System.Drawing.Point(209, 119)
        Me.grpRemainingErrors.Name = "grpRemainingErrors"
        Me.grpRemainingErrors.Size = New System.Drawing.Size(168, 81)
        Me.grpRemainingErrors.TabIndex = 6
        Me.grpRemainingErrors.TabStop = False
        Me.grpRemainingErrors.Text = "Remaining Errors"
        '
        'lblRemainingErrors
        '
        Me.lblRemainingErrors.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblRemainingErrors.Location = New System.Drawing.Point(6, 20)
        Me.lblRemainingErrors.Name = "lblRemainingErrors"
        Me.lblRemainingErrors.Size = New System.Drawing.Size(156, 23)
        Me.lblRemainingErrors.TabIndex = 2
        Me.lblRemainingErrors.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnShowNext
        '
        Me.btnShowNext.Location = New System.Drawing.Point(87, 51)
        Me.btnShowNext.Name = "btnShowNext"
        Me.btnShowNext.Size = New System.Drawing.Size(75, 23)
        Me.btnShowNext.TabIndex = 1
        Me.btnShowNext.Text = "Show Next"
        Me.btnShowNext.UseVisualStyleBackColor = True
        '
        'btnReCheck
        '
        Me.btnReCheck.Location = New System.Drawing.Point(6, 51)
        Me.btnReCheck.Name = "btnReCheck"
        Me.btnReCheck.Size = New System.Drawing.Size(75, 23)
        Me.btnReCheck.TabIndex = 0
        Me.btnReCheck.Text = "ReCheck"
        Me.btnReCheck.UseVisualStyleBackColor = True
        '
        'grpCorrectBy
        '
        Me.grpCorrectBy.Controls.Add(Me.btnCorrectNow)
        Me.grpCorrectBy.Controls.Add(Me.optDecreasingHD)
        Me.grpCorrectBy.Controls.Add(Me.optIncreasingCD)
        Me.grpCorrectBy.Location = New System.Drawing.Point(209, 206)
        Me.grpCorrectBy.Name = "grpCorrectBy"
        Me.grpCorrectBy.Size = New System.Drawing.Size(168, 138)
        Me.grpCorrectBy.TabIndex = 7
        Me.grpCorrectBy.TabStop = False
        Me.grpCorrectBy.Text = "Correct By"
        '
        'btnCorrectNow
        '
        Me.btnCorrectNow.Location = New System.Drawing.Point(6, 101)
        Me.btnCorrectNow.Name = "btnCorrectNow"
        Me.btnCorrectNow.Size = New System.Drawing.Size(115, 23)
        Me.btnCorrectNow.TabIndex = 2
        Me.btnCorrectNow.Text = "Correct Now"
        Me.btnCorrectNow.UseVisualStyleBackColor = True
        '
        'optDecreasingHD
        '
        Me.optDecreasingHD.AutoSize = True
        Me.optDecreasingHD.Location = New System.Drawing.Point(16, 64)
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
        Me.optIncreasingCD.Location = New System.Drawing.Point(16, 32)
        Me.optIncreasingCD.Name = "optIncreasingCD"
        Me.optIncreasingCD.Size = New System.Drawing.Size(92, 17)
        Me.optIncreasingCD.TabIndex = 0
        Me.optIncreasingCD.TabStop = True
        Me.optIncreasingCD.Text = "Increasing CD"
        Me.optIncreasingCD.UseVisualStyleBackColor = True
        '
        'CMST_Minimum_Annular_Ring
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.grpCorrectBy)
        Me.Controls.Add(Me.grpRemainingErrors)
        Me.Controls.Add(Me.grpCurrentErrorDetails)
        Me.Controls.Add(Me.Panel2)
        Me.Name = "CMST_Minimum_Annular_Ring"
        Me.Tag = "Common.Standard"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.grpCurrentErrorDetails.ResumeLayout(False)
        Me.grpCurrentErrorDetails.PerformLayout()
        Me.grpRemainingErrors.ResumeLayout(False)
        Me.grpCorrectBy.ResumeLayout(False)
        Me.grpCorrectBy.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblCDMustBeGreaterThan As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents grpCurrentErrorDetails As System.Windows.Forms.GroupBox
    Friend WithEvents grpRemainingErrors As System.Windows.Forms.GroupBox
    Friend WithEvents grpCorrectBy As System.Windows.Forms.GroupBox
    Friend WithEvents optIncreasingCD As System.Windows.Forms.RadioButton
    Friend WithEvents btnShowNext As System.Windows.Forms.Button
    Friend WithEvents btnReCheck As System.Windows.Forms.Button
    Friend WithEvents btnCorrectNow As System.Windows.Forms.Button
    Friend WithEvents optDecreasingHD As System.Windows.Forms.RadioButton
    Friend WithEvents lblToolCode As System.Windows.Forms.Label
    Friend WithEvents lblRemainingErrors As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblErrorMargin As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblCD_Requirement As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lblYCoordinate As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lblCopperDistance As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblXCoordinate As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblHD As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblLayerNumber As System.Windows.Forms.Label

End Class
