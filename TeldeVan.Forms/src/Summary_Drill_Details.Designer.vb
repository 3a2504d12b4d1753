<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Summary_Drill_Details
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlDrillDetails_Left = New System.Windows.Forms.Panel()
        Me.grpTotalStatistics = New System.Windows.Forms.GroupBox()
        Me.lblHoleDensity = New System.Windows.Forms.Label()
        Me.lblHoleDensity_Title = New System.Windows.Forms.Label()
        Me.lblBoardArea = New System.Windows.Forms.Label()
        Me.lblBoardArea_Title = New System.Windows.Forms.Label()
        Me.lblTotalHoleCount = New System.Windows.Forms.Label()
        Me.lblTotalHoleCount_Title = New System.Windows.Forms.Label()
        Me.grpNonPlatedDrillInfo = New System.Windows.Forms.GroupBox()
        Me.lblNonPlatedHoleCount = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblSmallestNonPlatedDrillSize = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblNumberOfNonPlatedToolCodes = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.grpPlatedDrillInfo = New System.Windows.Forms.GroupBox()
        Me.lblPlatedHoleCount = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblSmallestPlatedDrillSize = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblNumberOfPlatedToolCodes = New System.Windows.Forms.Label()
        Me.lblNumberOfToolCodes_Title = New System.Windows.Forms.Label()
        Me.grpShowDrillInfo = New System.Windows.Forms.GroupBox()
        Me.optFinal = New System.Windows.Forms.RadioButton()
        Me.optOriginal = New System.Windows.Forms.RadioButton()
        Me.pnlDrillDetails = New System.Windows.Forms.Panel()
        Me.pnlDrillDetails_Right = New System.Windows.Forms.Panel()
        Me.pnlDrillDetails_Right_Body = New System.Windows.Forms.Panel()
        Me.pnlDrillDetails_Right_Header = New System.Windows.Forms.Panel()
        Me.lblPlatingType = New System.Windows.Forms.Label()
        Me.lblHoleCount = New System.Windows.Forms.Label()
        Me.lblToolDiameter = New System.Windows.Forms.Label()
        Me.lblToolNumber = New System.Windows.Forms.Label()
        Me.pnlDrillDetails_Left.SuspendLayout
        Me.grpTotalStatistics.SuspendLayout
        Me.grpNonPlatedDrillInfo.SuspendLayout
        Me.grpPlatedDrillInfo.SuspendLayout
        Me.grpShowDrillInfo.SuspendLayout
        Me.pnlDrillDetails.SuspendLayout
        Me.pnlDrillDetails_Right.SuspendLayout
        Me.pnlDrillDetails_Right_Header.SuspendLayout
        Me.SuspendLayout
        '
        'pnlDrillDetails_Left
        '
        Me.pnlDrillDetails_Left.Controls.Add(Me.grpTotalStatistics)
        Me.pnlDrillDetails_Left.Controls.Add(Me.grpNonPlatedDrillInfo)
        Me.pnlDrillDetails_Left.Controls.Add(Me.grpPlatedDrillInfo)
        Me.pnlDrillDetails_Left.Controls.Add(Me.grpShowDrillInfo)
        Me.pnlDrillDetails_Left.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlDrillDetails_Left.Location = New System.Drawing.Point(7, 0)
        Me.pnlDrillDetails_Left.Name = "pnlDrillDetails_Left"
        Me.pnlDrillDetails_Left.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlDrillDetails_Left.Size = New System.Drawing.Size(164, 515)
        Me.pnlDrillDetails_Left.TabIndex = 0
        '
        'grpTotalStatistics
        '
        Me.grpTotalStatistics.BackColor = System.Drawing.Color.LightYellow
        Me.grpTotalStatistics.Controls.Add(Me.lblHoleDensity)
        Me.grpTotalStatistics.Controls.Add(Me.lblHoleDensity_Title)
        Me.grpTotalStatistics.Controls.Add(Me.lblBoardArea)
        Me.grpTotalStatistics.Controls.Add(Me.lblBoardArea_Title)
        Me.grpTotalStatistics.Controls.Add(Me.lblTotalHoleCount)
        Me.grpTotalStatistics.Controls.Add(Me.lblTotalHoleCount_Title)
        Me.grpTotalStatistics.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpTotalStatistics.Location = New System.Drawing.Point(5, 362)
        Me.grpTotalStatistics.Name = "grpTotalStatistics"
        Me.grpTotalStatistics.Padding = New System.Windows.Forms.Padding(7)
        Me.grpTotalStatistics.Size = New System.Drawing.Size(154, 146)
        Me.grpTotalStatistics.TabIndex = 70
        Me.grpTotalStatistics.TabStop = false
        Me.grpTotalStatistics.Text = "Total PCB Statistics"
        '
        'lblHoleDensity
        '
        Me.lblHoleDensity.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblHoleDensity.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblHoleDensity.Location = New System.Drawing.Point(7, 103)
        Me.lblHoleDensity.Name = "lblHoleDensity"
        Me.lblHoleDensity.Size = New System.Drawing.Size(140, 22)
        Me.lblHoleDensity.TabIndex = 60
        Me.lblHoleDensity.Text = "TBD"
        Me.lblHoleDensity.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHoleDensity_Title
        '
        Me.lblHoleDensity_Title.AutoSize = true
        Me.lblHoleDensity_Title.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblHoleDensity_Title.Location = New System.Drawing.Point(7, 90)
        Me.lblHoleDensity_Title.Name = "lblHoleDensity_Title"
        Me.lblHoleDensity_Title.Size = New System.Drawing.Size(67, 13)
        Me.lblHoleDensity_Title.TabIndex = 59
        Me.lblHoleDensity_Title.Text = "Hole Density"
        '
        'lblBoardArea
        '
        Me.lblBoardArea.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblBoardArea.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblBoardArea.Location = New System.Drawing.Point(7, 68)
        Me.lblBoardArea.Name = "lblBoardArea"
        Me.lblBoardArea.Size = New System.Drawing.Size(140, 22)
        Me.lblBoardArea.TabIndex = 58
        Me.lblBoardArea.Text = "TBD"
        Me.lblBoardArea.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBoardArea_Title
        '
        Me.lblBoardArea_Title.AutoSize = true
        Me.lblBoardArea_Title.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblBoardArea_Title.Location = New System.Drawing.Point(7, 55)
        Me.lblBoardArea_Title.Name = "lblBoardArea_Title"
        Me.lblBoardArea_Title.Size = New System.Drawing.Size(60, 13)
        Me.lblBoardArea_Title.TabIndex = 57
        Me.lblBoardArea_Title.Text = "Board Area"
        '
        'lblTotalHoleCount
        '
        Me.lblTotalHoleCount.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblTotalHoleCount.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTotalHoleCount.Location = New System.Drawing.Point(7, 33)
        Me.lblTotalHoleCount.Name = "lblTotalHoleCount"
        Me.lblTotalHoleCount.Size = New System.Drawing.Size(140, 22)
        Me.lblTotalHoleCount.TabIndex = 36
        Me.lblTotalHoleCount.Text = "TBD"
        Me.lblTotalHoleCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTotalHoleCount_Title
        '
        Me.lblTotalHoleCount_Title.AutoSize = true
        Me.lblTotalHoleCount_Title.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTotalHoleCount_Title.Location = New System.Drawing.Point(7, 20)
        Me.lblTotalHoleCount_Title.Name = "lblTotalHoleCount_Title"
        Me.lblTotalHoleCount_Title.Size = New System.Drawing.Size(87, 13)
        Me.lblTotalHoleCount_Title.TabIndex = 35
        Me.lblTotalHoleCount_Title.Text = "Total Hole Count"
        '
        'grpNonPlatedDrillInfo
        '
        Me.grpNonPlatedDrillInfo.BackColor = System.Drawing.Color.MistyRose
        Me.grpNonPlatedDrillInfo.Controls.Add(Me.lblNonPlatedHoleCount)
        Me.grpNonPlatedDrillInfo.Controls.Add(Me.Label6)
        Me.grpNonPlatedDrillInfo.Controls.Add(Me.lblSmallestNonPlatedDrillSize)
        Me.grpNonPlatedDrillInfo.Controls.Add(Me.Label2)
        Me.grpNonPlatedDrillInfo.Controls.Add(Me.lblNumberOfNonPlatedToolCodes)
        Me.grpNonPlatedDrillInfo.Controls.Add(Me.Label4)
        Me.grpNonPlatedDrillInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpNonPlatedDrillInfo.Location = New System.Drawing.Point(5, 216)
        Me.grpNonPlatedDrillInfo.Name = "grpNonPlatedDrillInfo"
        Me.grpNonPlatedDrillInfo.Padding = New System.Windows.Forms.Padding(7)
        Me.grpNonPlatedDrillInfo.Size = New System.Drawing.Size(154, 146)
        Me.grpNonPlatedDrillInfo.TabIndex = 69
        Me.grpNonPlatedDrillInfo.TabStop = false
        Me.grpNonPlatedDrillInfo.Text = "Non-Plated Drill Info"
        '
        'lblNonPlatedHoleCount
        '
        Me.lblNonPlatedHoleCount.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblNonPlatedHoleCount.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblNonPlatedHoleCount.Location = New System.Drawing.Point(7, 103)
        Me.lblNonPlatedHoleCount.Name = "lblNonPlatedHoleCount"
        Me.lblNonPlatedHoleCount.Size = New System.Drawing.Size(140, 22)
        Me.lblNonPlatedHoleCount.TabIndex = 69
        Me.lblNonPlatedHoleCount.Text = "TBD"
        Me.lblNonPlatedHoleCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.AutoSize = true
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label6.Location = New System.Drawing.Point(7, 90)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(60, 13)
        Me.Label6.TabIndex = 68
        Me.Label6.Text = "Hole Count"
        '
        'lblSmallestNonPlatedDrillSize
        '
        Me.lblSmallestNonPlatedDrillSize.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblSmallestNonPlatedDrillSize.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblSmallestNonPlatedDrillSize.Location = New System.Drawing.Point(7, 68)
        Me.lblSmallestNonPlatedDrillSize.Name = "lblSmallestNonPlatedDrillSize"
        Me.lblSmallestNonPlatedDrillSize.Size = New System.Drawing.Size(140, 22)
        Me.lblSmallestNonPlatedDrillSize.TabIndex = 65
        Me.lblSmallestNonPlatedDrillSize.Text = "TBD"
        Me.lblSmallestNonPlatedDrillSize.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label2.Location = New System.Drawing.Point(7, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(89, 13)
        Me.Label2.TabIndex = 64
        Me.Label2.Text = "Smallest Drill Size"
        '
        'lblNumberOfNonPlatedToolCodes
        '
        Me.lblNumberOfNonPlatedToolCodes.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblNumberOfNonPlatedToolCodes.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblNumberOfNonPlatedToolCodes.Location = New System.Drawing.Point(7, 33)
        Me.lblNumberOfNonPlatedToolCodes.Name = "lblNumberOfNonPlatedToolCodes"
        Me.lblNumberOfNonPlatedToolCodes.Size = New System.Drawing.Size(140, 22)
        Me.lblNumberOfNonPlatedToolCodes.TabIndex = 36
        Me.lblNumberOfNonPlatedToolCodes.Text = "TBD"
        Me.lblNumberOfNonPlatedToolCodes.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.AutoSize = true
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label4.Location = New System.Drawing.Point(7, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(115, 13)
        Me.Label4.TabIndex = 35
        Me.Label4.Text = "Number Of Tool Codes"
        '
        'grpPlatedDrillInfo
        '
        Me.grpPlatedDrillInfo.BackColor = System.Drawing.Color.PaleGreen
        Me.grpPlatedDrillInfo.Controls.Add(Me.lblPlatedHoleCount)
        Me.grpPlatedDrillInfo.Controls.Add(Me.Label3)
        Me.grpPlatedDrillInfo.Controls.Add(Me.lblSmallestPlatedDrillSize)
        Me.grpPlatedDrillInfo.Controls.Add(Me.Label5)
        Me.grpPlatedDrillInfo.Controls.Add(Me.lblNumberOfPlatedToolCodes)
        Me.grpPlatedDrillInfo.Controls.Add(Me.lblNumberOfToolCodes_Title)
        Me.grpPlatedDrillInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpPlatedDrillInfo.Location = New System.Drawing.Point(5, 70)
        Me.grpPlatedDrillInfo.Name = "grpPlatedDrillInfo"
        Me.grpPlatedDrillInfo.Padding = New System.Windows.Forms.Padding(7)
        Me.grpPlatedDrillInfo.Size = New System.Drawing.Size(154, 146)
        Me.grpPlatedDrillInfo.TabIndex = 68
        Me.grpPlatedDrillInfo.TabStop = false
        Me.grpPlatedDrillInfo.Text = "Plated Drill Info"
        '
        'lblPlatedHoleCount
        '
        Me.lblPlatedHoleCount.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblPlatedHoleCount.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblPlatedHoleCount.Location = New System.Drawing.Point(7, 103)
        Me.lblPlatedHoleCount.Name = "lblPlatedHoleCount"
        Me.lblPlatedHoleCount.Size = New System.Drawing.Size(140, 22)
        Me.lblPlatedHoleCount.TabIndex = 67
        Me.lblPlatedHoleCount.Text = "TBD"
        Me.lblPlatedHoleCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = true
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label3.Location = New System.Drawing.Point(7, 90)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 13)
        Me.Label3.TabIndex = 66
        Me.Label3.Text = "Hole Count"
        '
        'lblSmallestPlatedDrillSize
        '
        Me.lblSmallestPlatedDrillSize.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblSmallestPlatedDrillSize.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblSmallestPlatedDrillSize.Location = New System.Drawing.Point(7, 68)
        Me.lblSmallestPlatedDrillSize.Name = "lblSmallestPlatedDrillSize"
        Me.lblSmallestPlatedDrillSize.Size = New System.Drawing.Size(140, 22)
        Me.lblSmallestPlatedDrillSize.TabIndex = 62
        Me.lblSmallestPlatedDrillSize.Text = "TBD"
        Me.lblSmallestPlatedDrillSize.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = true
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label5.Location = New System.Drawing.Point(7, 55)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(89, 13)
        Me.Label5.TabIndex = 61
        Me.Label5.Text = "Smallest Drill Size"
        '
        'lblNumberOfPlatedToolCodes
        '
        Me.lblNumberOfPlatedToolCodes.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblNumberOfPlatedToolCodes.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblNumberOfPlatedToolCodes.Location = New System.Drawing.Point(7, 33)
        Me.lblNumberOfPlatedToolCodes.Name = "lblNumberOfPlatedToolCodes"
        Me.lblNumberOfPlatedToolCodes.Size = New System.Drawing.Size(140, 22)
        Me.lblNumberOfPlatedToolCodes.TabIndex = 34
        Me.lblNumberOfPlatedToolCodes.Text = "TBD"
        Me.lblNumberOfPlatedToolCodes.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNumberOfToolCodes_Title
        '
        Me.lblNumberOfToolCodes_Title.AutoSize = true
        Me.lblNumberOfToolCodes_Title.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblNumberOfToolCodes_Title.Location = New System.Drawing.Point(7, 20)
        Me.lblNumberOfToolCodes_Title.Name = "lblNumberOfToolCodes_Title"
        Me.lblNumberOfToolCodes_Title.Size = New System.Drawing.Size(115, 13)
        Me.lblNumberOfToolCodes_Title.TabIndex = 33
        Me.lblNumberOfToolCodes_Title.Text = "Number Of Tool Codes"
        '
        'grpShowDrillInfo
        '
        Me.grpShowDrillInfo.Controls.Add(Me.optFinal)
        Me.grpShowDrillInfo.Controls.Add(Me.optOriginal)
        Me.grpShowDrillInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpShowDrillInfo.Location = New System.Drawing.Point(5, 5)
        Me.grpShowDrillInfo.Name = "grpShowDrillInfo"
        Me.grpShowDrillInfo.Size = New System.Drawing.Size(154, 65)
        Me.grpShowDrillInfo.TabIndex = 63
        Me.grpShowDrillInfo.TabStop = false
        Me.grpShowDrillInfo.Text = "Show Drill Info"
        '
        'optFinal
        '
        Me.optFinal.AutoSize = true
        Me.optFinal.Location = New System.Drawing.Point(16, 19)
        Me.optFinal.Name = "optFinal"
        Me.optFinal.Size = New System.Drawing.Size(47, 17)
        Me.optFinal.TabIndex = 1
        Me.optFinal.TabStop = true
        Me.optFinal.Text = "Final"
        Me.optFinal.UseVisualStyleBackColor = true
        '
        'optOriginal
        '
        Me.optOriginal.AutoSize = true
        Me.optOriginal.Location = New System.Drawing.Point(16, 42)
        Me.optOriginal.Name = "optOriginal"
        Me.optOriginal.Size = New System.Drawing.Size(60, 17)
        Me.optOriginal.TabIndex = 0
        Me.optOriginal.TabStop = true
        Me.optOriginal.Text = "Original"
        Me.optOriginal.UseVisualStyleBackColor = true
        '
        'pnlDrillDetails
        '
        Me.pnlDrillDetails.Controls.Add(Me.pnlDrillDetails_Right)
        Me.pnlDrillDetails.Controls.Add(Me.pnlDrillDetails_Left)
        Me.pnlDrillDetails.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDrillDetails.Location = New System.Drawing.Point(0, 0)
        Me.pnlDrillDetails.Name = "pnlDrillDetails"
        Me.pnlDrillDetails.Padding = New System.Windows.Forms.Padding(7, 0, 7, 7)
        Me.pnlDrillDetails.Size = New System.Drawing.Size(560, 522)
        Me.pnlDrillDetails.TabIndex = 7
        '
        'pnlDrillDetails_Right
        '
        Me.pnlDrillDetails_Right.Controls.Add(Me.pnlDrillDetails_Right_Body)
        Me.pnlDrillDetails_Right.Controls.Add(Me.pnlDrillDetails_Right_Header)
        Me.pnlDrillDetails_Right.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDrillDetails_Right.Location = New System.Drawing.Point(171, 0)
        Me.pnlDrillDetails_Right.Name = "pnlDrillDetails_Right"
        Me.pnlDrillDetails_Right.Size = New System.Drawing.Size(382, 515)
        Me.pnlDrillDetails_Right.TabIndex = 1
        '
        'pnlDrillDetails_Right_Body
        '
        Me.pnlDrillDetails_Right_Body.AutoScroll = true
        Me.pnlDrillDetails_Right_Body.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDrillDetails_Right_Body.Location = New System.Drawing.Point(0, 41)
        Me.pnlDrillDetails_Right_Body.Name = "pnlDrillDetails_Right_Body"
        Me.pnlDrillDetails_Right_Body.Size = New System.Drawing.Size(382, 474)
        Me.pnlDrillDetails_Right_Body.TabIndex = 1
        '
        'pnlDrillDetails_Right_Header
        '
        Me.pnlDrillDetails_Right_Header.Controls.Add(Me.lblPlatingType)
        Me.pnlDrillDetails_Right_Header.Controls.Add(Me.lblHoleCount)
        Me.pnlDrillDetails_Right_Header.Controls.Add(Me.lblToolDiameter)
        Me.pnlDrillDetails_Right_Header.Controls.Add(Me.lblToolNumber)
        Me.pnlDrillDetails_Right_Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDrillDetails_Right_Header.Location = New System.Drawing.Point(0, 0)
        Me.pnlDrillDetails_Right_Header.Name = "pnlDrillDetails_Right_Header"
        Me.pnlDrillDetails_Right_Header.Size = New System.Drawing.Size(382, 41)
        Me.pnlDrillDetails_Right_Header.TabIndex = 0
        '
        'lblPlatingType
        '
        Me.lblPlatingType.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblPlatingType.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblPlatingType.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblPlatingType.Location = New System.Drawing.Point(263, 0)
        Me.lblPlatingType.Name = "lblPlatingType"
        Me.lblPlatingType.Size = New System.Drawing.Size(106, 41)
        Me.lblPlatingType.TabIndex = 3
        Me.lblPlatingType.Text = "Plating Type"
        Me.lblPlatingType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHoleCount
        '
        Me.lblHoleCount.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblHoleCount.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblHoleCount.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblHoleCount.Location = New System.Drawing.Point(182, 0)
        Me.lblHoleCount.Name = "lblHoleCount"
        Me.lblHoleCount.Size = New System.Drawing.Size(81, 41)
        Me.lblHoleCount.TabIndex = 2
        Me.lblHoleCount.Text = "Hole Count"
        Me.lblHoleCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblToolDiameter
        '
        Me.lblToolDiameter.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblToolDiameter.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblToolDiameter.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblToolDiameter.Location = New System.Drawing.Point(82, 0)
        Me.lblToolDiameter.Name = "lblToolDiameter"
        Me.lblToolDiameter.Size = New System.Drawing.Size(100, 41)
        Me.lblToolDiameter.TabIndex = 1
        Me.lblToolDiameter.Text = "Tool Diameter"
        Me.lblToolDiameter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblToolNumber
        '
        Me.lblToolNumber.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblToolNumber.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblToolNumber.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblToolNumber.Location = New System.Drawing.Point(0, 0)
        Me.lblToolNumber.Name = "lblToolNumber"
        Me.lblToolNumber.Size = New System.Drawing.Size(82, 41)
        Me.lblToolNumber.TabIndex = 0
        Me.lblToolNumber.Text = "Tool Number"
        Me.lblToolNumber.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Summary_Drill_Details
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlDrillDetails)
        Me.Name = "Summary_Drill_Details"
        Me.Size = New System.Drawing.Size(560, 525)
        Me.pnlDrillDetails_Left.ResumeLayout(false)
        Me.grpTotalStatistics.ResumeLayout(false)
        Me.grpTotalStatistics.PerformLayout
        Me.grpNonPlatedDrillInfo.ResumeLayout(false)
        Me.grpNonPlatedDrillInfo.PerformLayout
        Me.grpPlatedDrillInfo.ResumeLayout(false)
        Me.grpPlatedDrillInfo.PerformLayout
        Me.grpShowDrillInfo.ResumeLayout(false)
        Me.grpShowDrillInfo.PerformLayout
        Me.pnlDrillDetails.ResumeLayout(false)
        Me.pnlDrillDetails_Right.ResumeLayout(false)
        Me.pnlDrillDetails_Right_Header.ResumeLayout(false)
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents pnlDrillDetails_Right As System.Windows.Forms.Panel
    Friend WithEvents pnlDrillDetails_Right_Header As System.Windows.Forms.Panel
    Friend WithEvents pnlDrillDetails_Left As System.Windows.Forms.Panel
    Friend WithEvents lblBoardArea As System.Windows.Forms.Label
    Friend WithEvents grpShowDrillInfo As System.Windows.Forms.GroupBox
    Friend WithEvents optFinal As System.Windows.Forms.RadioButton
    Friend WithEvents optOriginal As System.Windows.Forms.RadioButton
    Friend WithEvents lblSmallestPlatedDrillSize As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblHoleDensity As System.Windows.Forms.Label
    Friend WithEvents lblTotalHoleCount As System.Windows.Forms.Label
    Friend WithEvents lblBoardArea_Title As System.Windows.Forms.Label
    Friend WithEvents lblHoleDensity_Title As System.Windows.Forms.Label
    Friend WithEvents lblNumberOfToolCodes_Title As System.Windows.Forms.Label
    Friend WithEvents lblTotalHoleCount_Title As System.Windows.Forms.Label
    Friend WithEvents lblNumberOfPlatedToolCodes As System.Windows.Forms.Label
    Friend WithEvents pnlDrillDetails As System.Windows.Forms.Panel
    Friend WithEvents pnlDrillDetails_Right_Body As System.Windows.Forms.Panel
    Friend WithEvents lblHoleCount As System.Windows.Forms.Label
    Friend WithEvents lblToolDiameter As System.Windows.Forms.Label
    Friend WithEvents lblToolNumber As System.Windows.Forms.Label
    Friend WithEvents lblPlatingType As System.Windows.Forms.Label
    Friend WithEvents lblSmallestNonPlatedDrillSize As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblPlatedHoleCount As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents grpPlatedDrillInfo As System.Windows.Forms.GroupBox
    Friend WithEvents grpNonPlatedDrillInfo As System.Windows.Forms.GroupBox
    Friend WithEvents lblNumberOfNonPlatedToolCodes As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents grpTotalStatistics As System.Windows.Forms.GroupBox
    Friend WithEvents lblNonPlatedHoleCount As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label

End Class
