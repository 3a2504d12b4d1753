Partial Class AnalyzeMyDesign
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AnalyzeMyDesign))
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.tvDFM = New System.Windows.Forms.TreeView()
        Me.imglstFolders = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlDFMRulesWithErrorsOrWarnings = New System.Windows.Forms.Panel()
        Me.grpDFMRuleSetStatus = New System.Windows.Forms.GroupBox()
        Me.lblErrorCount = New System.Windows.Forms.Label()
        Me.lblWarningCount = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblOKCount = New System.Windows.Forms.Label()
        Me.grpDFMRuleSets = New System.Windows.Forms.GroupBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.pnlDFMRuleSet2 = New System.Windows.Forms.Panel()
        Me.chkShow2 = New System.Windows.Forms.CheckBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.lblStatus2 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.lblRuleSetName2 = New System.Windows.Forms.Label()
        Me.pnlDFMRuleSet1 = New System.Windows.Forms.Panel()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblRuleSetName1 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblStatus1 = New System.Windows.Forms.Label()
        Me.chkShow1 = New System.Windows.Forms.CheckBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.pnlDFMRuleSet0 = New System.Windows.Forms.Panel()
        Me.lblRuleSetName0 = New System.Windows.Forms.Label()
        Me.chkShow0 = New System.Windows.Forms.CheckBox()
        Me.lblStatus0 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.grpSelectedDFMRule = New System.Windows.Forms.GroupBox()
        Me.pnlStatusMessage = New System.Windows.Forms.Panel()
        Me.lstStatusMessage = New System.Windows.Forms.ListBox()
        Me.btnRunSelectedDFMRule = New System.Windows.Forms.Button()
        Me.lblDFMRuleName = New System.Windows.Forms.Label()
        Me.pnlHeader = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblDFMRulesTitle = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnSendToTeldeVan = New System.Windows.Forms.Button()
        Me.btnStartNewJob = New System.Windows.Forms.Button()
        Me.btnStart = New System.Windows.Forms.Button()
        Me.btnGetAQuote = New System.Windows.Forms.Button()
        Me.btnGenerateReports = New System.Windows.Forms.Button()
        Me.pnlTop.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlDFMRulesWithErrorsOrWarnings.SuspendLayout()
        Me.grpDFMRuleSetStatus.SuspendLayout()
        Me.grpDFMRuleSets.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.pnlDFMRuleSet2.SuspendLayout()
        Me.pnlDFMRuleSet1.SuspendLayout()
        Me.pnlDFMRuleSet0.SuspendLayout()
        Me.grpSelectedDFMRule.SuspendLayout()
        Me.pnlStatusMessage.SuspendLayout()
        Me.pnlHeader.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.BackColor = System.Drawing.SystemColors.Control
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(538, 7)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        Me.Cancel_Button.UseVisualStyleBackColor = False
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.Lavender
        Me.pnlTop.Controls.Add(Me.Panel2)
        Me.pnlTop.Controls.Add(Me.pnlHeader)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlTop.Size = New System.Drawing.Size(608, 628)
        Me.pnlTop.TabIndex = 1
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Lavender
        Me.Panel2.Controls.Add(Me.tvDFM)
        Me.Panel2.Controls.Add(Me.pnlDFMRulesWithErrorsOrWarnings)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(10, 35)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(10, 10, 10, 0)
        Me.Panel2.Size = New System.Drawing.Size(588, 583)
        Me.Panel2.TabIndex = 5
        '
        'tvDFM
        '
        Me.tvDFM.ImageIndex = 0
        Me.tvDFM.ImageList = Me.imglstFolders
        Me.tvDFM.Location = New System.Drawing.Point(10, 10)
        Me.tvDFM.Name = "tvDFM"
        Me.tvDFM.SelectedImageIndex = 0
        Me.tvDFM.ShowLines = False
        Me.tvDFM.ShowPlusMinus = False
        Me.tvDFM.ShowRootLines = False
        Me.tvDFM.Size = New System.Drawing.Size(269, 541)
        Me.tvDFM.TabIndex = 2
        '
        'imglstFolders
        '
        Me.imglstFolders.ImageStream = CType(resources.GetObject("imglstFolders.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglstFolders.TransparentColor = System.Drawing.Color.Transparent
        Me.imglstFolders.Images.SetKeyName(0, "Check_OK.ico")
        Me.imglstFolders.Images.SetKeyName(1, "Question.ico")
        Me.imglstFolders.Images.SetKeyName(2, "Warning.ico")
        Me.imglstFolders.Images.SetKeyName(3, "Cross_Error.ico")
        Me.imglstFolders.Images.SetKeyName(4, "ClosedFolder_OK.ico")
        Me.imglstFolders.Images.SetKeyName(5, "ClosedFolder_Question.ico")
        Me.imglstFolders.Images.SetKeyName(6, "ClosedFolder_Warning.ico")
        Me.imglstFolders.Images.SetKeyName(7, "ClosedFolder_Error.ico")
        Me.imglstFolders.Images.SetKeyName(8, "OpenFolder_OK.ico")
        Me.imglstFolders.Images.SetKeyName(9, "OpenFolder_Question.ico")
        Me.imglstFolders.Images.SetKeyName(10, "OpenFolder_Warning.ico")
        Me.imglstFolders.Images.SetKeyName(11, "OpenFolder_Error.ico")
        Me.imglstFolders.Images.SetKeyName(12, "Blank.ico")
        Me.imglstFolders.Images.SetKeyName(13, "Standard.ico")
        Me.imglstFolders.Images.SetKeyName(14, "Extended.ico")
        Me.imglstFolders.Images.SetKeyName(15, "Premium.ico")
        Me.imglstFolders.Images.SetKeyName(16, "One.ico")
        Me.imglstFolders.Images.SetKeyName(17, "Two.ico")
        Me.imglstFolders.Images.SetKeyName(18, "Analyze.ico")
        Me.imglstFolders.Images.SetKeyName(19, "Calculate.ico")
        '
        'pnlDFMRulesWithErrorsOrWarnings
        '
        Me.pnlDFMRulesWithErrorsOrWarnings.AutoScroll = True
        Me.pnlDFMRulesWithErrorsOrWarnings.BackColor = System.Drawing.SystemColors.Control
        Me.pnlDFMRulesWithErrorsOrWarnings.Controls.Add(Me.grpDFMRuleSetStatus)
        Me.pnlDFMRulesWithErrorsOrWarnings.Controls.Add(Me.grpDFMRuleSets)
        Me.pnlDFMRulesWithErrorsOrWarnings.Controls.Add(Me.grpSelectedDFMRule)
        Me.pnlDFMRulesWithErrorsOrWarnings.Location = New System.Drawing.Point(290, 10)
        Me.pnlDFMRulesWithErrorsOrWarnings.Name = "pnlDFMRulesWithErrorsOrWarnings"
        Me.pnlDFMRulesWithErrorsOrWarnings.Size = New System.Drawing.Size(295, 541)
        Me.pnlDFMRulesWithErrorsOrWarnings.TabIndex = 1
        '
        'grpDFMRuleSetStatus
        '
        Me.grpDFMRuleSetStatus.Controls.Add(Me.lblErrorCount)
        Me.grpDFMRuleSetStatus.Controls.Add(Me.lblWarningCount)
        Me.grpDFMRuleSetStatus.Controls.Add(Me.Label7)
        Me.grpDFMRuleSetStatus.Controls.Add(Me.Label4)
        Me.grpDFMRuleSetStatus.Controls.Add(Me.Label1)
        Me.grpDFMRuleSetStatus.Controls.Add(Me.lblOKCount)
        Me.grpDFMRuleSetStatus.Location = New System.Drawing.Point(3, 3)
        Me.grpDFMRuleSetStatus.Name = "grpDFMRuleSetStatus"
        Me.grpDFMRuleSetStatus.Size = New System.Drawing.Size(286, 77)
        Me.grpDFMRuleSetStatus.TabIndex = 14
        Me.grpDFMRuleSetStatus.TabStop = False
        Me.grpDFMRuleSetStatus.Text = "DFM Analysis Results"
        '
        'lblErrorCount
        '
        Me.lblErrorCount.BackColor = System.Drawing.Color.Honeydew
        Me.lblErrorCount.Location = New System.Drawing.Point(191, 50)
        Me.lblErrorCount.Name = "lblErrorCount"
        Me.lblErrorCount.Size = New System.Drawing.Size(58, 19)
        Me.lblErrorCount.TabIndex = 35
        Me.lblErrorCount.Text = "TBD"
        Me.lblErrorCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblWarningCount
        '
        Me.lblWarningCount.BackColor = System.Drawing.Color.Honeydew
        Me.lblWarningCount.Location = New System.Drawing.Point(114, 50)
        Me.lblWarningCount.Name = "lblWarningCount"
        Me.lblWarningCount.Size = New System.Drawing.Size(58, 19)
        Me.lblWarningCount.TabIndex = 34
        Me.lblWarningCount.Text = "TBD"
        Me.lblWarningCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.ImageIndex = 3
        Me.Label7.ImageList = Me.imglstFolders
        Me.Label7.Location = New System.Drawing.Point(207, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(32, 32)
        Me.Label7.TabIndex = 33
        '
        'Label4
        '
        Me.Label4.ImageIndex = 2
        Me.Label4.ImageList = Me.imglstFolders
        Me.Label4.Location = New System.Drawing.Point(128, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 32)
        Me.Label4.TabIndex = 31
        '
        'Label1
        '
        Me.Label1.ImageIndex = 0
        Me.Label1.ImageList = Me.imglstFolders
        Me.Label1.Location = New System.Drawing.Point(49, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 32)
        Me.Label1.TabIndex = 29
        '
        'lblOKCount
        '
        Me.lblOKCount.BackColor = System.Drawing.Color.Honeydew
        Me.lblOKCount.Location = New System.Drawing.Point(37, 50)
        Me.lblOKCount.Name = "lblOKCount"
        Me.lblOKCount.Size = New System.Drawing.Size(58, 19)
        Me.lblOKCount.TabIndex = 12
        Me.lblOKCount.Text = "TBD"
        Me.lblOKCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpDFMRuleSets
        '
        Me.grpDFMRuleSets.Controls.Add(Me.Panel3)
        Me.grpDFMRuleSets.Location = New System.Drawing.Point(3, 83)
        Me.grpDFMRuleSets.Name = "grpDFMRuleSets"
        Me.grpDFMRuleSets.Size = New System.Drawing.Size(289, 206)
        Me.grpDFMRuleSets.TabIndex = 9
        Me.grpDFMRuleSets.TabStop = False
        Me.grpDFMRuleSets.Text = "DFM Rule Sets"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.Control
        Me.Panel3.Controls.Add(Me.pnlDFMRuleSet2)
        Me.Panel3.Controls.Add(Me.pnlDFMRuleSet1)
        Me.Panel3.Controls.Add(Me.pnlDFMRuleSet0)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(3, 16)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(283, 187)
        Me.Panel3.TabIndex = 0
        '
        'pnlDFMRuleSet2
        '
        Me.pnlDFMRuleSet2.Controls.Add(Me.chkShow2)
        Me.pnlDFMRuleSet2.Controls.Add(Me.Label20)
        Me.pnlDFMRuleSet2.Controls.Add(Me.lblStatus2)
        Me.pnlDFMRuleSet2.Controls.Add(Me.Label24)
        Me.pnlDFMRuleSet2.Controls.Add(Me.Label22)
        Me.pnlDFMRuleSet2.Controls.Add(Me.lblRuleSetName2)
        Me.pnlDFMRuleSet2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDFMRuleSet2.Location = New System.Drawing.Point(0, 124)
        Me.pnlDFMRuleSet2.Name = "pnlDFMRuleSet2"
        Me.pnlDFMRuleSet2.Size = New System.Drawing.Size(283, 62)
        Me.pnlDFMRuleSet2.TabIndex = 2
        '
        'chkShow2
        '
        Me.chkShow2.AutoSize = True
        Me.chkShow2.Location = New System.Drawing.Point(128, 27)
        Me.chkShow2.Name = "chkShow2"
        Me.chkShow2.Size = New System.Drawing.Size(53, 17)
        Me.chkShow2.TabIndex = 68
        Me.chkShow2.Text = "Show"
        Me.chkShow2.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label20.Location = New System.Drawing.Point(0, 59)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(283, 3)
        Me.Label20.TabIndex = 67
        Me.Label20.Text = "Label20"
        '
        'lblStatus2
        '
        Me.lblStatus2.ImageIndex = 1
        Me.lblStatus2.ImageList = Me.imglstFolders
        Me.lblStatus2.Location = New System.Drawing.Point(193, 22)
        Me.lblStatus2.Name = "lblStatus2"
        Me.lblStatus2.Size = New System.Drawing.Size(32, 32)
        Me.lblStatus2.TabIndex = 66
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(4, 5)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(79, 13)
        Me.Label24.TabIndex = 63
        Me.Label24.Text = "Rule Set Name"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(193, 4)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(37, 13)
        Me.Label22.TabIndex = 65
        Me.Label22.Text = "Status"
        '
        'lblRuleSetName2
        '
        Me.lblRuleSetName2.BackColor = System.Drawing.Color.Honeydew
        Me.lblRuleSetName2.Location = New System.Drawing.Point(4, 23)
        Me.lblRuleSetName2.Name = "lblRuleSetName2"
        Me.lblRuleSetName2.Size = New System.Drawing.Size(104, 23)
        Me.lblRuleSetName2.TabIndex = 64
        Me.lblRuleSetName2.Text = "N/A"
        Me.lblRuleSetName2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlDFMRuleSet1
        '
        Me.pnlDFMRuleSet1.Controls.Add(Me.Label15)
        Me.pnlDFMRuleSet1.Controls.Add(Me.lblRuleSetName1)
        Me.pnlDFMRuleSet1.Controls.Add(Me.Label13)
        Me.pnlDFMRuleSet1.Controls.Add(Me.lblStatus1)
        Me.pnlDFMRuleSet1.Controls.Add(Me.chkShow1)
        Me.pnlDFMRuleSet1.Controls.Add(Me.Label11)
        Me.pnlDFMRuleSet1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDFMRuleSet1.Location = New System.Drawing.Point(0, 62)
        Me.pnlDFMRuleSet1.Name = "pnlDFMRuleSet1"
        Me.pnlDFMRuleSet1.Size = New System.Drawing.Size(283, 62)
        Me.pnlDFMRuleSet1.TabIndex = 1
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(3, 5)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(79, 13)
        Me.Label15.TabIndex = 53
        Me.Label15.Text = "Rule Set Name"
        '
        'lblRuleSetName1
        '
        Me.lblRuleSetName1.BackColor = System.Drawing.Color.Honeydew
        Me.lblRuleSetName1.Location = New System.Drawing.Point(3, 23)
        Me.lblRuleSetName1.Name = "lblRuleSetName1"
        Me.lblRuleSetName1.Size = New System.Drawing.Size(104, 23)
        Me.lblRuleSetName1.TabIndex = 54
        Me.lblRuleSetName1.Text = "N/A"
        Me.lblRuleSetName1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(193, 4)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(37, 13)
        Me.Label13.TabIndex = 55
        Me.Label13.Text = "Status"
        '
        'lblStatus1
        '
        Me.lblStatus1.ImageIndex = 1
        Me.lblStatus1.ImageList = Me.imglstFolders
        Me.lblStatus1.Location = New System.Drawing.Point(193, 22)
        Me.lblStatus1.Name = "lblStatus1"
        Me.lblStatus1.Size = New System.Drawing.Size(32, 32)
        Me.lblStatus1.TabIndex = 56
        '
        'chkShow1
        '
        Me.chkShow1.AutoSize = True
        Me.chkShow1.Location = New System.Drawing.Point(128, 27)
        Me.chkShow1.Name = "chkShow1"
        Me.chkShow1.Size = New System.Drawing.Size(53, 17)
        Me.chkShow1.TabIndex = 58
        Me.chkShow1.Text = "Show"
        Me.chkShow1.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label11.Location = New System.Drawing.Point(0, 59)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(283, 3)
        Me.Label11.TabIndex = 57
        Me.Label11.Text = "Label11"
        '
        'pnlDFMRuleSet0
        '
        Me.pnlDFMRuleSet0.Controls.Add(Me.lblRuleSetName0)
        Me.pnlDFMRuleSet0.Controls.Add(Me.chkShow0)
        Me.pnlDFMRuleSet0.Controls.Add(Me.lblStatus0)
        Me.pnlDFMRuleSet0.Controls.Add(Me.Label9)
        Me.pnlDFMRuleSet0.Controls.Add(Me.Label3)
        Me.pnlDFMRuleSet0.Controls.Add(Me.Label10)
        Me.pnlDFMRuleSet0.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDFMRuleSet0.Location = New System.Drawing.Point(0, 0)
        Me.pnlDFMRuleSet0.Name = "pnlDFMRuleSet0"
        Me.pnlDFMRuleSet0.Size = New System.Drawing.Size(283, 62)
        Me.pnlDFMRuleSet0.TabIndex = 0
        '
        'lblRuleSetName0
        '
        Me.lblRuleSetName0.BackColor = System.Drawing.Color.Honeydew
        Me.lblRuleSetName0.Location = New System.Drawing.Point(3, 24)
        Me.lblRuleSetName0.Name = "lblRuleSetName0"
        Me.lblRuleSetName0.Size = New System.Drawing.Size(104, 23)
        Me.lblRuleSetName0.TabIndex = 9
        Me.lblRuleSetName0.Text = "N/A"
        Me.lblRuleSetName0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkShow0
        '
        Me.chkShow0.AutoSize = True
        Me.chkShow0.Location = New System.Drawing.Point(128, 28)
        Me.chkShow0.Name = "chkShow0"
        Me.chkShow0.Size = New System.Drawing.Size(53, 17)
        Me.chkShow0.TabIndex = 48
        Me.chkShow0.Text = "Show"
        Me.chkShow0.UseVisualStyleBackColor = True
        '
        'lblStatus0
        '
        Me.lblStatus0.ImageIndex = 1
        Me.lblStatus0.ImageList = Me.imglstFolders
        Me.lblStatus0.Location = New System.Drawing.Point(193, 23)
        Me.lblStatus0.Name = "lblStatus0"
        Me.lblStatus0.Size = New System.Drawing.Size(32, 32)
        Me.lblStatus0.TabIndex = 28
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(193, 5)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(37, 13)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "Status"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(79, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Rule Set Name"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label10.Location = New System.Drawing.Point(0, 59)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(283, 3)
        Me.Label10.TabIndex = 29
        Me.Label10.Text = "Label10"
        '
        'grpSelectedDFMRule
        '
        Me.grpSelectedDFMRule.Controls.Add(Me.pnlStatusMessage)
        Me.grpSelectedDFMRule.Controls.Add(Me.btnRunSelectedDFMRule)
        Me.grpSelectedDFMRule.Controls.Add(Me.lblDFMRuleName)
        Me.grpSelectedDFMRule.Location = New System.Drawing.Point(3, 295)
        Me.grpSelectedDFMRule.Name = "grpSelectedDFMRule"
        Me.grpSelectedDFMRule.Size = New System.Drawing.Size(289, 243)
        Me.grpSelectedDFMRule.TabIndex = 8
        Me.grpSelectedDFMRule.TabStop = False
        Me.grpSelectedDFMRule.Text = "Selected DFM Rule"
        '
        'pnlStatusMessage
        '
        Me.pnlStatusMessage.BackColor = System.Drawing.Color.Lavender
        Me.pnlStatusMessage.Controls.Add(Me.lstStatusMessage)
        Me.pnlStatusMessage.Location = New System.Drawing.Point(6, 36)
        Me.pnlStatusMessage.Name = "pnlStatusMessage"
        Me.pnlStatusMessage.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlStatusMessage.Size = New System.Drawing.Size(280, 176)
        Me.pnlStatusMessage.TabIndex = 9
        '
        'lstStatusMessage
        '
        Me.lstStatusMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstStatusMessage.FormattingEnabled = True
        Me.lstStatusMessage.Location = New System.Drawing.Point(5, 5)
        Me.lstStatusMessage.Name = "lstStatusMessage"
        Me.lstStatusMessage.Size = New System.Drawing.Size(270, 166)
        Me.lstStatusMessage.TabIndex = 0
        '
        'btnRunSelectedDFMRule
        '
        Me.btnRunSelectedDFMRule.Location = New System.Drawing.Point(78, 218)
        Me.btnRunSelectedDFMRule.Name = "btnRunSelectedDFMRule"
        Me.btnRunSelectedDFMRule.Size = New System.Drawing.Size(148, 23)
        Me.btnRunSelectedDFMRule.TabIndex = 8
        Me.btnRunSelectedDFMRule.Text = "&Run Selected DFM Rule"
        Me.btnRunSelectedDFMRule.UseVisualStyleBackColor = True
        '
        'lblDFMRuleName
        '
        Me.lblDFMRuleName.BackColor = System.Drawing.Color.Lavender
        Me.lblDFMRuleName.Location = New System.Drawing.Point(6, 16)
        Me.lblDFMRuleName.Name = "lblDFMRuleName"
        Me.lblDFMRuleName.Size = New System.Drawing.Size(280, 23)
        Me.lblDFMRuleName.TabIndex = 6
        Me.lblDFMRuleName.Text = "No DFM Rule Selected"
        Me.lblDFMRuleName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlHeader
        '
        Me.pnlHeader.BackColor = System.Drawing.Color.Lavender
        Me.pnlHeader.Controls.Add(Me.Label2)
        Me.pnlHeader.Controls.Add(Me.lblDFMRulesTitle)
        Me.pnlHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader.Location = New System.Drawing.Point(10, 10)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(588, 25)
        Me.pnlHeader.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Lavender
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(287, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(301, 25)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "DFM Results"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDFMRulesTitle
        '
        Me.lblDFMRulesTitle.BackColor = System.Drawing.Color.Lavender
        Me.lblDFMRulesTitle.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblDFMRulesTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDFMRulesTitle.Location = New System.Drawing.Point(0, 0)
        Me.lblDFMRulesTitle.Name = "lblDFMRulesTitle"
        Me.lblDFMRulesTitle.Size = New System.Drawing.Size(259, 25)
        Me.lblDFMRulesTitle.TabIndex = 1
        Me.lblDFMRulesTitle.Text = "DFM Rules"
        Me.lblDFMRulesTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Lavender
        Me.Panel1.Controls.Add(Me.btnSendToTeldeVan)
        Me.Panel1.Controls.Add(Me.btnStartNewJob)
        Me.Panel1.Controls.Add(Me.Cancel_Button)
        Me.Panel1.Controls.Add(Me.btnStart)
        Me.Panel1.Controls.Add(Me.btnGetAQuote)
        Me.Panel1.Controls.Add(Me.btnGenerateReports)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 592)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(608, 36)
        Me.Panel1.TabIndex = 2
        '
        'btnSendToTeldeVan
        '
        Me.btnSendToTeldeVan.Location = New System.Drawing.Point(300, 7)
        Me.btnSendToTeldeVan.Name = "btnSendToTeldeVan"
        Me.btnSendToTeldeVan.Size = New System.Drawing.Size(128, 23)
        Me.btnSendToTeldeVan.TabIndex = 4
        Me.btnSendToTeldeVan.Text = "Send To &TeldeVan"
        Me.btnSendToTeldeVan.UseVisualStyleBackColor = True
        '
        'btnStartNewJob
        '
        Me.btnStartNewJob.Location = New System.Drawing.Point(434, 7)
        Me.btnStartNewJob.Name = "btnStartNewJob"
        Me.btnStartNewJob.Size = New System.Drawing.Size(98, 23)
        Me.btnStartNewJob.TabIndex = 3
        Me.btnStartNewJob.Text = "Start &New Job"
        Me.btnStartNewJob.UseVisualStyleBackColor = True
        '
        'btnStart
        '
        Me.btnStart.Location = New System.Drawing.Point(221, 7)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(75, 23)
        Me.btnStart.TabIndex = 3
        Me.btnStart.Text = "&Start"
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'btnGetAQuote
        '
        Me.btnGetAQuote.Location = New System.Drawing.Point(123, 7)
        Me.btnGetAQuote.Name = "btnGetAQuote"
        Me.btnGetAQuote.Size = New System.Drawing.Size(92, 23)
        Me.btnGetAQuote.TabIndex = 2
        Me.btnGetAQuote.Text = "Get a &Quote"
        Me.btnGetAQuote.UseVisualStyleBackColor = True
        '
        'btnGenerateReports
        '
        Me.btnGenerateReports.Location = New System.Drawing.Point(3, 7)
        Me.btnGenerateReports.Name = "btnGenerateReports"
        Me.btnGenerateReports.Size = New System.Drawing.Size(114, 23)
        Me.btnGenerateReports.TabIndex = 1
        Me.btnGenerateReports.Text = "&Generate Reports"
        Me.btnGenerateReports.UseVisualStyleBackColor = True
        '
        'AnalyzeMyDesign
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(608, 628)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AnalyzeMyDesign"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "DFM Rule Analyzer"
        Me.pnlTop.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.pnlDFMRulesWithErrorsOrWarnings.ResumeLayout(False)
        Me.grpDFMRuleSetStatus.ResumeLayout(False)
        Me.grpDFMRuleSets.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.pnlDFMRuleSet2.ResumeLayout(False)
        Me.pnlDFMRuleSet2.PerformLayout()
        Me.pnlDFMRuleSet1.ResumeLayout(False)
        Me.pnlDFMRuleSet1.PerformLayout()
        Me.pnlDFMRuleSet0.ResumeLayout(False)
        Me.pnlDFMRuleSet0.PerformLayout()
        Me.grpSelectedDFMRule.ResumeLayout(False)
        Me.pnlStatusMessage.ResumeLayout(False)
        Me.pnlHeader.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
