Partial Class EZPCBQuote
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EZPCBQuote))
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.pnlCenter = New System.Windows.Forms.Panel()
        Me.pnlMiddle = New System.Windows.Forms.Panel()
        Me.scMain = New System.Windows.Forms.SplitContainer()
        Me.pnlDFMCheckList = New System.Windows.Forms.Panel()
        Me.tvDFM = New System.Windows.Forms.TreeView()
        Me.imglstFolders = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlDFMHeader = New System.Windows.Forms.Panel()
        Me.tsDFMCheckList = New System.Windows.Forms.ToolStrip()
        Me.ctxmsLogIn = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ctsmiLogIn = New System.Windows.Forms.ToolStripMenuItem()
        Me.ctsmiLogOut = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbDFMCheckList_ExpandAll = New System.Windows.Forms.ToolStripButton()
        Me.tsbDFMCheckList_CollapseAll = New System.Windows.Forms.ToolStripButton()
        Me.tsbDFMCheckList_IgnoreDFMErrors = New System.Windows.Forms.ToolStripButton()
        Me.tsbDFMCheckList_SendMyFileToTeldeVan = New System.Windows.Forms.ToolStripButton()
        Me.lblDFMCheckList = New System.Windows.Forms.Label()
        Me.pnlDFMDetails = New System.Windows.Forms.Panel()
        Me.pnlDFMDetailsBottom = New System.Windows.Forms.Panel()
        Me.pnlDFMDetailsTop = New System.Windows.Forms.Panel()
        Me.lblWarnings = New System.Windows.Forms.Label()
        Me.lblErrors = New System.Windows.Forms.Label()
        Me.btnFloat = New System.Windows.Forms.Button()
        Me.lblDFMTitle = New System.Windows.Forms.Label()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.btnIgnoreErrors = New System.Windows.Forms.Button()
        Me.btnSendToTeldeVan = New System.Windows.Forms.Button()
        Me.btnRunDFM = New System.Windows.Forms.Button()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.btnStartOver = New System.Windows.Forms.Button()
        Me.btnStart = New System.Windows.Forms.Button()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.lblDFMDetails = New System.Windows.Forms.Label()
        Me.lblDummyHorizontal_Top = New System.Windows.Forms.Label()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.pnlTop_Left = New System.Windows.Forms.Panel()
        Me.pnlTop_Lower = New System.Windows.Forms.Panel()
        Me.pnlTop_Lower_1 = New System.Windows.Forms.Panel()
        Me.grpPCBQuoteType = New System.Windows.Forms.GroupBox()
        Me.optFabrication = New System.Windows.Forms.RadioButton()
        Me.optAssembly = New System.Windows.Forms.RadioButton()
        Me.grpQuoteLog = New System.Windows.Forms.GroupBox()
        Me.lstProgressLog = New System.Windows.Forms.ListBox()
        Me.ctxmsProgressLog = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiSaveLog = New System.Windows.Forms.ToolStripMenuItem()
        Me.grpGeographicRegion = New System.Windows.Forms.GroupBox()
        Me.lblGeographicRegion_Flag = New System.Windows.Forms.Label()
        Me.imglstContinents = New System.Windows.Forms.ImageList(Me.components)
        Me.lblGeographicRegion_Name = New System.Windows.Forms.Label()
        Me.btnChangeGeographicRegion = New System.Windows.Forms.Button()
        Me.pnlTop_Upper = New System.Windows.Forms.Panel()
        Me.pboxEditorName = New System.Windows.Forms.PictureBox()
        Me.pboxTeldeVanLogo = New System.Windows.Forms.PictureBox()
        Me.msMain = New System.Windows.Forms.MenuStrip()
        Me.tsmiQuote = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiQuote_New = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiQuote_Open = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiQuote_OpenLastUsed = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiQuote_RetrieveFromServer = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiQuote_UnlockJob = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiQuote_Save = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiQuote_SaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiQuote_Start = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiQuote_StartOver = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiQuote_Print = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiQuote_PrintPreview = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiQuote_WorkOffline = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiQuote_Exit = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSetup_Options = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSetup_ColorPreferences = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiSetup_SplitScreenView = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiSetup_RestoreFactoryDefaults = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiShow = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiShow_DFMParameters = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiShow_NextRule = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiShow_PrevioiusRule = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiShow_QuoteWindow = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiShow_DiagnosticFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiTools_RunDFMAnalyzer = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiTools_LayerReview = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiTools_ActivateTestRules = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiTools_LoadDFMRuleSet = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiTools_DFMReportViewer = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiTools_CreatePassword = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiHelp_WithDFMRules = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiHelp_About = New System.Windows.Forms.ToolStripMenuItem()
        Me.imglstStatus_56 = New System.Windows.Forms.ImageList(Me.components)
        Me.imglstSteps_56 = New System.Windows.Forms.ImageList(Me.components)
        Me.imglstStatus_64 = New System.Windows.Forms.ImageList(Me.components)
        Me.imglstSteps_64 = New System.Windows.Forms.ImageList(Me.components)
        Me.imglstQuoteStartStop = New System.Windows.Forms.ImageList(Me.components)
        Me.imglstAutoRun = New System.Windows.Forms.ImageList(Me.components)
        Me.imglstDFMCheckList = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlMain.SuspendLayout()
        Me.pnlCenter.SuspendLayout()
        Me.pnlMiddle.SuspendLayout()
        CType(Me.scMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scMain.Panel1.SuspendLayout()
        Me.scMain.Panel2.SuspendLayout()
        Me.scMain.SuspendLayout()
        Me.pnlDFMCheckList.SuspendLayout()
        Me.pnlDFMHeader.SuspendLayout()
        Me.tsDFMCheckList.SuspendLayout()
        Me.ctxmsLogIn.SuspendLayout()
        Me.pnlDFMDetails.SuspendLayout()
        Me.pnlDFMDetailsTop.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.pnlTop_Left.SuspendLayout()
        Me.pnlTop_Lower.SuspendLayout()
        Me.pnlTop_Lower_1.SuspendLayout()
        Me.grpPCBQuoteType.SuspendLayout()
        Me.grpQuoteLog.SuspendLayout()
        Me.ctxmsProgressLog.SuspendLayout()
        Me.grpGeographicRegion.SuspendLayout()
        Me.pnlTop_Upper.SuspendLayout()
        CType(Me.pboxEditorName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pboxTeldeVanLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.msMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.pnlCenter)
        Me.pnlMain.Controls.Add(Me.lblDummyHorizontal_Top)
        Me.pnlMain.Controls.Add(Me.pnlTop)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(8, 0)
        Me.pnlMain.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Padding = New System.Windows.Forms.Padding(0, 6, 0, 6)
        Me.pnlMain.Size = New System.Drawing.Size(917, 793)
        Me.pnlMain.TabIndex = 2
        '
        'pnlCenter
        '
        Me.pnlCenter.BackColor = System.Drawing.SystemColors.Control
        Me.pnlCenter.Controls.Add(Me.pnlMiddle)
        Me.pnlCenter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCenter.Location = New System.Drawing.Point(0, 132)
        Me.pnlCenter.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlCenter.Name = "pnlCenter"
        Me.pnlCenter.Size = New System.Drawing.Size(917, 655)
        Me.pnlCenter.TabIndex = 2
        '
        'pnlMiddle
        '
        Me.pnlMiddle.Controls.Add(Me.scMain)
        Me.pnlMiddle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMiddle.Location = New System.Drawing.Point(0, 0)
        Me.pnlMiddle.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlMiddle.Name = "pnlMiddle"
        Me.pnlMiddle.Size = New System.Drawing.Size(917, 655)
        Me.pnlMiddle.TabIndex = 1
        '
        'scMain
        '
        Me.scMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scMain.Location = New System.Drawing.Point(0, 0)
        Me.scMain.Margin = New System.Windows.Forms.Padding(4)
        Me.scMain.Name = "scMain"
        '
        'scMain.Panel1
        '
        Me.scMain.Panel1.Controls.Add(Me.pnlDFMCheckList)
        '
        'scMain.Panel2
        '
        Me.scMain.Panel2.Controls.Add(Me.pnlDFMDetails)
        Me.scMain.Panel2.Controls.Add(Me.pnlBottom)
        Me.scMain.Panel2.Controls.Add(Me.lblDFMDetails)
        Me.scMain.Size = New System.Drawing.Size(917, 655)
        Me.scMain.SplitterDistance = 378
        Me.scMain.SplitterWidth = 5
        Me.scMain.TabIndex = 1
        '
        'pnlDFMCheckList
        '
        Me.pnlDFMCheckList.AutoScroll = True
        Me.pnlDFMCheckList.Controls.Add(Me.tvDFM)
        Me.pnlDFMCheckList.Controls.Add(Me.pnlDFMHeader)
        Me.pnlDFMCheckList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDFMCheckList.Location = New System.Drawing.Point(0, 0)
        Me.pnlDFMCheckList.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlDFMCheckList.Name = "pnlDFMCheckList"
        Me.pnlDFMCheckList.Size = New System.Drawing.Size(378, 655)
        Me.pnlDFMCheckList.TabIndex = 1
        '
        'tvDFM
        '
        Me.tvDFM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvDFM.ImageIndex = 0
        Me.tvDFM.ImageList = Me.imglstFolders
        Me.tvDFM.Location = New System.Drawing.Point(0, 89)
        Me.tvDFM.Margin = New System.Windows.Forms.Padding(4)
        Me.tvDFM.Name = "tvDFM"
        Me.tvDFM.SelectedImageIndex = 0
        Me.tvDFM.Size = New System.Drawing.Size(378, 566)
        Me.tvDFM.TabIndex = 0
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
        '
        'pnlDFMHeader
        '
        Me.pnlDFMHeader.Controls.Add(Me.tsDFMCheckList)
        Me.pnlDFMHeader.Controls.Add(Me.lblDFMCheckList)
        Me.pnlDFMHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDFMHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlDFMHeader.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlDFMHeader.Name = "pnlDFMHeader"
        Me.pnlDFMHeader.Padding = New System.Windows.Forms.Padding(4, 0, 4, 4)
        Me.pnlDFMHeader.Size = New System.Drawing.Size(378, 89)
        Me.pnlDFMHeader.TabIndex = 1
        '
        'tsDFMCheckList
        '
        Me.tsDFMCheckList.BackColor = System.Drawing.SystemColors.ControlDark
        Me.tsDFMCheckList.ContextMenuStrip = Me.ctxmsLogIn
        Me.tsDFMCheckList.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tsDFMCheckList.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsDFMCheckList.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.tsDFMCheckList.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbDFMCheckList_ExpandAll, Me.tsbDFMCheckList_CollapseAll, Me.tsbDFMCheckList_IgnoreDFMErrors, Me.tsbDFMCheckList_SendMyFileToTeldeVan})
        Me.tsDFMCheckList.Location = New System.Drawing.Point(4, 38)
        Me.tsDFMCheckList.Name = "tsDFMCheckList"
        Me.tsDFMCheckList.Padding = New System.Windows.Forms.Padding(4)
        Me.tsDFMCheckList.Size = New System.Drawing.Size(370, 47)
        Me.tsDFMCheckList.TabIndex = 9
        Me.tsDFMCheckList.Text = "ToolStrip1"
        '
        'ctxmsLogIn
        '
        Me.ctxmsLogIn.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ctxmsLogIn.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ctsmiLogIn, Me.ctsmiLogOut})
        Me.ctxmsLogIn.Name = "ContextMenuStrip1"
        Me.ctxmsLogIn.Size = New System.Drawing.Size(136, 56)
        '
        'ctsmiLogIn
        '
        Me.ctsmiLogIn.Image = CType(resources.GetObject("ctsmiLogIn.Image"), System.Drawing.Image)
        Me.ctsmiLogIn.Name = "ctsmiLogIn"
        Me.ctsmiLogIn.Size = New System.Drawing.Size(135, 26)
        Me.ctsmiLogIn.Text = "Log In"
        '
        'ctsmiLogOut
        '
        Me.ctsmiLogOut.Image = CType(resources.GetObject("ctsmiLogOut.Image"), System.Drawing.Image)
        Me.ctsmiLogOut.Name = "ctsmiLogOut"
        Me.ctsmiLogOut.Size = New System.Drawing.Size(135, 26)
        Me.ctsmiLogOut.Text = "Log Out"
        '
        'tsbDFMCheckList_ExpandAll
        '
        Me.tsbDFMCheckList_ExpandAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDFMCheckList_ExpandAll.Image = CType(resources.GetObject("tsbDFMCheckList_ExpandAll.Image"), System.Drawing.Image)
        Me.tsbDFMCheckList_ExpandAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDFMCheckList_ExpandAll.Name = "tsbDFMCheckList_ExpandAll"
        Me.tsbDFMCheckList_ExpandAll.Size = New System.Drawing.Size(36, 36)
        Me.tsbDFMCheckList_ExpandAll.Text = "Expand All"
        '
        'tsbDFMCheckList_CollapseAll
        '
        Me.tsbDFMCheckList_CollapseAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDFMCheckList_CollapseAll.Image = CType(resources.GetObject("tsbDFMCheckList_CollapseAll.Image"), System.Drawing.Image)
        Me.tsbDFMCheckList_CollapseAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDFMCheckList_CollapseAll.Name = "tsbDFMCheckList_CollapseAll"
        Me.tsbDFMCheckList_CollapseAll.Size = New System.Drawing.Size(36, 36)
        Me.tsbDFMCheckList_CollapseAll.Text = "Collapse All"
        '
        'tsbDFMCheckList_IgnoreDFMErrors
        '
        Me.tsbDFMCheckList_IgnoreDFMErrors.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDFMCheckList_IgnoreDFMErrors.Image = CType(resources.GetObject("tsbDFMCheckList_IgnoreDFMErrors.Image"), System.Drawing.Image)
        Me.tsbDFMCheckList_IgnoreDFMErrors.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDFMCheckList_IgnoreDFMErrors.Name = "tsbDFMCheckList_IgnoreDFMErrors"
        Me.tsbDFMCheckList_IgnoreDFMErrors.Size = New System.Drawing.Size(36, 36)
        Me.tsbDFMCheckList_IgnoreDFMErrors.Text = "Ignore DFM Errors"
        '
        'tsbDFMCheckList_SendMyFileToTeldeVan
        '
        Me.tsbDFMCheckList_SendMyFileToTeldeVan.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDFMCheckList_SendMyFileToTeldeVan.Image = CType(resources.GetObject("tsbDFMCheckList_SendMyFileToTeldeVan.Image"), System.Drawing.Image)
        Me.tsbDFMCheckList_SendMyFileToTeldeVan.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDFMCheckList_SendMyFileToTeldeVan.Name = "tsbDFMCheckList_SendMyFileToTeldeVan"
        Me.tsbDFMCheckList_SendMyFileToTeldeVan.Size = New System.Drawing.Size(36, 36)
        Me.tsbDFMCheckList_SendMyFileToTeldeVan.Text = "Send My File To TeldeVan"
        '
        'lblDFMCheckList
        '
        Me.lblDFMCheckList.BackColor = System.Drawing.SystemColors.Highlight
        Me.lblDFMCheckList.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblDFMCheckList.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblDFMCheckList.Location = New System.Drawing.Point(4, 0)
        Me.lblDFMCheckList.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDFMCheckList.Name = "lblDFMCheckList"
        Me.lblDFMCheckList.Size = New System.Drawing.Size(370, 28)
        Me.lblDFMCheckList.TabIndex = 0
        Me.lblDFMCheckList.Text = "DFM CheckList"
        Me.lblDFMCheckList.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlDFMDetails
        '
        Me.pnlDFMDetails.Controls.Add(Me.pnlDFMDetailsBottom)
        Me.pnlDFMDetails.Controls.Add(Me.pnlDFMDetailsTop)
        Me.pnlDFMDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDFMDetails.Location = New System.Drawing.Point(0, 28)
        Me.pnlDFMDetails.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlDFMDetails.Name = "pnlDFMDetails"
        Me.pnlDFMDetails.Padding = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.pnlDFMDetails.Size = New System.Drawing.Size(534, 554)
        Me.pnlDFMDetails.TabIndex = 3
        '
        'pnlDFMDetailsBottom
        '
        Me.pnlDFMDetailsBottom.AutoScroll = True
        Me.pnlDFMDetailsBottom.BackColor = System.Drawing.Color.White
        Me.pnlDFMDetailsBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDFMDetailsBottom.Location = New System.Drawing.Point(7, 43)
        Me.pnlDFMDetailsBottom.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlDFMDetailsBottom.Name = "pnlDFMDetailsBottom"
        Me.pnlDFMDetailsBottom.Size = New System.Drawing.Size(520, 505)
        Me.pnlDFMDetailsBottom.TabIndex = 2
        '
        'pnlDFMDetailsTop
        '
        Me.pnlDFMDetailsTop.Controls.Add(Me.lblWarnings)
        Me.pnlDFMDetailsTop.Controls.Add(Me.lblErrors)
        Me.pnlDFMDetailsTop.Controls.Add(Me.btnFloat)
        Me.pnlDFMDetailsTop.Controls.Add(Me.lblDFMTitle)
        Me.pnlDFMDetailsTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDFMDetailsTop.Location = New System.Drawing.Point(7, 6)
        Me.pnlDFMDetailsTop.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlDFMDetailsTop.Name = "pnlDFMDetailsTop"
        Me.pnlDFMDetailsTop.Size = New System.Drawing.Size(520, 37)
        Me.pnlDFMDetailsTop.TabIndex = 1
        '
        'lblWarnings
        '
        Me.lblWarnings.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblWarnings.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblWarnings.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblWarnings.Location = New System.Drawing.Point(316, 5)
        Me.lblWarnings.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblWarnings.Name = "lblWarnings"
        Me.lblWarnings.Size = New System.Drawing.Size(120, 26)
        Me.lblWarnings.TabIndex = 3
        Me.lblWarnings.Text = "0 Warnings"
        Me.lblWarnings.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblErrors
        '
        Me.lblErrors.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblErrors.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblErrors.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblErrors.Location = New System.Drawing.Point(204, 5)
        Me.lblErrors.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblErrors.Name = "lblErrors"
        Me.lblErrors.Size = New System.Drawing.Size(107, 26)
        Me.lblErrors.TabIndex = 2
        Me.lblErrors.Text = "0 Errors"
        Me.lblErrors.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnFloat
        '
        Me.btnFloat.Location = New System.Drawing.Point(444, 4)
        Me.btnFloat.Margin = New System.Windows.Forms.Padding(4)
        Me.btnFloat.Name = "btnFloat"
        Me.btnFloat.Size = New System.Drawing.Size(68, 28)
        Me.btnFloat.TabIndex = 1
        Me.btnFloat.Text = "Float"
        Me.btnFloat.UseVisualStyleBackColor = True
        '
        'lblDFMTitle
        '
        Me.lblDFMTitle.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblDFMTitle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDFMTitle.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblDFMTitle.Location = New System.Drawing.Point(0, 0)
        Me.lblDFMTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDFMTitle.Name = "lblDFMTitle"
        Me.lblDFMTitle.Size = New System.Drawing.Size(200, 37)
        Me.lblDFMTitle.TabIndex = 0
        Me.lblDFMTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlBottom
        '
        Me.pnlBottom.BackColor = System.Drawing.SystemColors.Control
        Me.pnlBottom.Controls.Add(Me.btnIgnoreErrors)
        Me.pnlBottom.Controls.Add(Me.btnSendToTeldeVan)
        Me.pnlBottom.Controls.Add(Me.btnRunDFM)
        Me.pnlBottom.Controls.Add(Me.btnExit)
        Me.pnlBottom.Controls.Add(Me.btnStartOver)
        Me.pnlBottom.Controls.Add(Me.btnStart)
        Me.pnlBottom.Controls.Add(Me.btnBack)
        Me.pnlBottom.Controls.Add(Me.btnNext)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 582)
        Me.pnlBottom.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Padding = New System.Windows.Forms.Padding(0, 6, 0, 6)
        Me.pnlBottom.Size = New System.Drawing.Size(534, 73)
        Me.pnlBottom.TabIndex = 2
        '
        'btnIgnoreErrors
        '
        Me.btnIgnoreErrors.Location = New System.Drawing.Point(235, 34)
        Me.btnIgnoreErrors.Margin = New System.Windows.Forms.Padding(4)
        Me.btnIgnoreErrors.Name = "btnIgnoreErrors"
        Me.btnIgnoreErrors.Size = New System.Drawing.Size(113, 28)
        Me.btnIgnoreErrors.TabIndex = 7
        Me.btnIgnoreErrors.Text = "Ignore Errors"
        Me.btnIgnoreErrors.UseVisualStyleBackColor = True
        '
        'btnSendToTeldeVan
        '
        Me.btnSendToTeldeVan.Location = New System.Drawing.Point(352, 34)
        Me.btnSendToTeldeVan.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSendToTeldeVan.Name = "btnSendToTeldeVan"
        Me.btnSendToTeldeVan.Size = New System.Drawing.Size(175, 28)
        Me.btnSendToTeldeVan.TabIndex = 6
        Me.btnSendToTeldeVan.Text = "Send To TeldeVan"
        Me.btnSendToTeldeVan.UseVisualStyleBackColor = True
        '
        'btnRunDFM
        '
        Me.btnRunDFM.Location = New System.Drawing.Point(235, 5)
        Me.btnRunDFM.Margin = New System.Windows.Forms.Padding(4)
        Me.btnRunDFM.Name = "btnRunDFM"
        Me.btnRunDFM.Size = New System.Drawing.Size(113, 28)
        Me.btnRunDFM.TabIndex = 5
        Me.btnRunDFM.Text = "Run DFM"
        Me.btnRunDFM.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(460, 5)
        Me.btnExit.Margin = New System.Windows.Forms.Padding(4)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(67, 28)
        Me.btnExit.TabIndex = 4
        Me.btnExit.Text = "Exit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnStartOver
        '
        Me.btnStartOver.Location = New System.Drawing.Point(352, 5)
        Me.btnStartOver.Margin = New System.Windows.Forms.Padding(4)
        Me.btnStartOver.Name = "btnStartOver"
        Me.btnStartOver.Size = New System.Drawing.Size(100, 28)
        Me.btnStartOver.TabIndex = 3
        Me.btnStartOver.Text = "Start Over"
        Me.btnStartOver.UseVisualStyleBackColor = True
        '
        'btnStart
        '
        Me.btnStart.Location = New System.Drawing.Point(7, 5)
        Me.btnStart.Margin = New System.Windows.Forms.Padding(4)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(71, 28)
        Me.btnStart.TabIndex = 2
        Me.btnStart.Text = "Start"
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'btnBack
        '
        Me.btnBack.Location = New System.Drawing.Point(85, 5)
        Me.btnBack.Margin = New System.Windows.Forms.Padding(4)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(67, 28)
        Me.btnBack.TabIndex = 1
        Me.btnBack.Text = "Back"
        Me.btnBack.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(160, 5)
        Me.btnNext.Margin = New System.Windows.Forms.Padding(4)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(67, 28)
        Me.btnNext.TabIndex = 0
        Me.btnNext.Text = "Next"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'lblDFMDetails
        '
        Me.lblDFMDetails.BackColor = System.Drawing.SystemColors.Highlight
        Me.lblDFMDetails.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblDFMDetails.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblDFMDetails.Location = New System.Drawing.Point(0, 0)
        Me.lblDFMDetails.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDFMDetails.Name = "lblDFMDetails"
        Me.lblDFMDetails.Size = New System.Drawing.Size(534, 28)
        Me.lblDFMDetails.TabIndex = 0
        Me.lblDFMDetails.Text = "DFM Details"
        Me.lblDFMDetails.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDummyHorizontal_Top
        '
        Me.lblDummyHorizontal_Top.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblDummyHorizontal_Top.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblDummyHorizontal_Top.Location = New System.Drawing.Point(0, 128)
        Me.lblDummyHorizontal_Top.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDummyHorizontal_Top.Name = "lblDummyHorizontal_Top"
        Me.lblDummyHorizontal_Top.Size = New System.Drawing.Size(917, 4)
        Me.lblDummyHorizontal_Top.TabIndex = 1
        '
        'pnlTop
        '
        Me.pnlTop.AutoScroll = True
        Me.pnlTop.BackColor = System.Drawing.SystemColors.Control
        Me.pnlTop.Controls.Add(Me.pnlTop_Left)
        Me.pnlTop.Controls.Add(Me.msMain)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 6)
        Me.pnlTop.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(917, 122)
        Me.pnlTop.TabIndex = 0
        '
        'pnlTop_Left
        '
        Me.pnlTop_Left.Controls.Add(Me.pnlTop_Lower)
        Me.pnlTop_Left.Controls.Add(Me.pnlTop_Upper)
        Me.pnlTop_Left.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTop_Left.Location = New System.Drawing.Point(0, 28)
        Me.pnlTop_Left.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlTop_Left.Name = "pnlTop_Left"
        Me.pnlTop_Left.Size = New System.Drawing.Size(917, 94)
        Me.pnlTop_Left.TabIndex = 16
        '
        'pnlTop_Lower
        '
        Me.pnlTop_Lower.Controls.Add(Me.pnlTop_Lower_1)
        Me.pnlTop_Lower.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTop_Lower.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop_Lower.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlTop_Lower.Name = "pnlTop_Lower"
        Me.pnlTop_Lower.Size = New System.Drawing.Size(917, 0)
        Me.pnlTop_Lower.TabIndex = 17
        '
        'pnlTop_Lower_1
        '
        Me.pnlTop_Lower_1.Controls.Add(Me.grpPCBQuoteType)
        Me.pnlTop_Lower_1.Controls.Add(Me.grpQuoteLog)
        Me.pnlTop_Lower_1.Controls.Add(Me.grpGeographicRegion)
        Me.pnlTop_Lower_1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTop_Lower_1.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop_Lower_1.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlTop_Lower_1.Name = "pnlTop_Lower_1"
        Me.pnlTop_Lower_1.Size = New System.Drawing.Size(917, 0)
        Me.pnlTop_Lower_1.TabIndex = 17
        '
        'grpPCBQuoteType
        '
        Me.grpPCBQuoteType.BackColor = System.Drawing.SystemColors.Control
        Me.grpPCBQuoteType.Controls.Add(Me.optFabrication)
        Me.grpPCBQuoteType.Controls.Add(Me.optAssembly)
        Me.grpPCBQuoteType.Location = New System.Drawing.Point(435, 5)
        Me.grpPCBQuoteType.Margin = New System.Windows.Forms.Padding(4)
        Me.grpPCBQuoteType.Name = "grpPCBQuoteType"
        Me.grpPCBQuoteType.Padding = New System.Windows.Forms.Padding(4)
        Me.grpPCBQuoteType.Size = New System.Drawing.Size(116, 94)
        Me.grpPCBQuoteType.TabIndex = 9
        Me.grpPCBQuoteType.TabStop = False
        Me.grpPCBQuoteType.Text = "Quote Type"
        '
        'optFabrication
        '
        Me.optFabrication.AutoSize = True
        Me.optFabrication.Checked = True
        Me.optFabrication.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optFabrication.Location = New System.Drawing.Point(8, 28)
        Me.optFabrication.Margin = New System.Windows.Forms.Padding(4)
        Me.optFabrication.Name = "optFabrication"
        Me.optFabrication.Size = New System.Drawing.Size(99, 21)
        Me.optFabrication.TabIndex = 1
        Me.optFabrication.TabStop = True
        Me.optFabrication.Text = "Fabrication"
        Me.optFabrication.UseVisualStyleBackColor = True
        '
        'optAssembly
        '
        Me.optAssembly.AutoSize = True
        Me.optAssembly.BackColor = System.Drawing.SystemColors.Control
        Me.optAssembly.Enabled = False
        Me.optAssembly.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAssembly.Location = New System.Drawing.Point(8, 58)
        Me.optAssembly.Margin = New System.Windows.Forms.Padding(4)
        Me.optAssembly.Name = "optAssembly"
        Me.optAssembly.Size = New System.Drawing.Size(89, 21)
        Me.optAssembly.TabIndex = 0
        Me.optAssembly.Text = "Assembly"
        Me.optAssembly.UseVisualStyleBackColor = False
        '
        'grpQuoteLog
        '
        Me.grpQuoteLog.Controls.Add(Me.lstProgressLog)
        Me.grpQuoteLog.Location = New System.Drawing.Point(244, 4)
        Me.grpQuoteLog.Margin = New System.Windows.Forms.Padding(4)
        Me.grpQuoteLog.Name = "grpQuoteLog"
        Me.grpQuoteLog.Padding = New System.Windows.Forms.Padding(4)
        Me.grpQuoteLog.Size = New System.Drawing.Size(120, 95)
        Me.grpQuoteLog.TabIndex = 13
        Me.grpQuoteLog.TabStop = False
        Me.grpQuoteLog.Text = "Quote Log"
        Me.grpQuoteLog.Visible = False
        '
        'lstProgressLog
        '
        Me.lstProgressLog.ContextMenuStrip = Me.ctxmsProgressLog
        Me.lstProgressLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstProgressLog.FormattingEnabled = True
        Me.lstProgressLog.HorizontalScrollbar = True
        Me.lstProgressLog.ItemHeight = 16
        Me.lstProgressLog.Location = New System.Drawing.Point(4, 19)
        Me.lstProgressLog.Margin = New System.Windows.Forms.Padding(4)
        Me.lstProgressLog.Name = "lstProgressLog"
        Me.lstProgressLog.SelectionMode = System.Windows.Forms.SelectionMode.None
        Me.lstProgressLog.Size = New System.Drawing.Size(112, 72)
        Me.lstProgressLog.TabIndex = 0
        '
        'ctxmsProgressLog
        '
        Me.ctxmsProgressLog.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ctxmsProgressLog.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiSaveLog})
        Me.ctxmsProgressLog.Name = "ctxmsProgressLog"
        Me.ctxmsProgressLog.Size = New System.Drawing.Size(143, 30)
        Me.ctxmsProgressLog.Text = "Progress Log"
        '
        'tsmiSaveLog
        '
        Me.tsmiSaveLog.Image = CType(resources.GetObject("tsmiSaveLog.Image"), System.Drawing.Image)
        Me.tsmiSaveLog.Name = "tsmiSaveLog"
        Me.tsmiSaveLog.Size = New System.Drawing.Size(142, 26)
        Me.tsmiSaveLog.Text = "Save Log"
        '
        'grpGeographicRegion
        '
        Me.grpGeographicRegion.Controls.Add(Me.lblGeographicRegion_Flag)
        Me.grpGeographicRegion.Controls.Add(Me.lblGeographicRegion_Name)
        Me.grpGeographicRegion.Controls.Add(Me.btnChangeGeographicRegion)
        Me.grpGeographicRegion.Location = New System.Drawing.Point(8, 4)
        Me.grpGeographicRegion.Margin = New System.Windows.Forms.Padding(4)
        Me.grpGeographicRegion.Name = "grpGeographicRegion"
        Me.grpGeographicRegion.Padding = New System.Windows.Forms.Padding(4)
        Me.grpGeographicRegion.Size = New System.Drawing.Size(236, 95)
        Me.grpGeographicRegion.TabIndex = 16
        Me.grpGeographicRegion.TabStop = False
        Me.grpGeographicRegion.Text = "Geographic Region"
        Me.grpGeographicRegion.Visible = False
        '
        'lblGeographicRegion_Flag
        '
        Me.lblGeographicRegion_Flag.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblGeographicRegion_Flag.ImageIndex = 0
        Me.lblGeographicRegion_Flag.ImageList = Me.imglstContinents
        Me.lblGeographicRegion_Flag.Location = New System.Drawing.Point(175, 20)
        Me.lblGeographicRegion_Flag.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblGeographicRegion_Flag.Name = "lblGeographicRegion_Flag"
        Me.lblGeographicRegion_Flag.Size = New System.Drawing.Size(47, 34)
        Me.lblGeographicRegion_Flag.TabIndex = 2
        Me.lblGeographicRegion_Flag.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'imglstContinents
        '
        Me.imglstContinents.ImageStream = CType(resources.GetObject("imglstContinents.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglstContinents.TransparentColor = System.Drawing.Color.Transparent
        Me.imglstContinents.Images.SetKeyName(0, "North America.png")
        Me.imglstContinents.Images.SetKeyName(1, "South America.png")
        Me.imglstContinents.Images.SetKeyName(2, "Europe.png")
        Me.imglstContinents.Images.SetKeyName(3, "Africa.png")
        Me.imglstContinents.Images.SetKeyName(4, "Asia.png")
        Me.imglstContinents.Images.SetKeyName(5, "Australia.png")
        Me.imglstContinents.Images.SetKeyName(6, "USA.png")
        Me.imglstContinents.Images.SetKeyName(7, "Canada.png")
        Me.imglstContinents.Images.SetKeyName(8, "Mexico.png")
        Me.imglstContinents.Images.SetKeyName(9, "Southern Europe.png")
        Me.imglstContinents.Images.SetKeyName(10, "Northern Europe.png")
        Me.imglstContinents.Images.SetKeyName(11, "Eastern Europe.png")
        Me.imglstContinents.Images.SetKeyName(12, "Western Europe.png")
        Me.imglstContinents.Images.SetKeyName(13, "All Countries.jpg")
        '
        'lblGeographicRegion_Name
        '
        Me.lblGeographicRegion_Name.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblGeographicRegion_Name.Location = New System.Drawing.Point(12, 20)
        Me.lblGeographicRegion_Name.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblGeographicRegion_Name.Name = "lblGeographicRegion_Name"
        Me.lblGeographicRegion_Name.Size = New System.Drawing.Size(163, 34)
        Me.lblGeographicRegion_Name.TabIndex = 1
        Me.lblGeographicRegion_Name.Text = "USA"
        Me.lblGeographicRegion_Name.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnChangeGeographicRegion
        '
        Me.btnChangeGeographicRegion.Location = New System.Drawing.Point(12, 62)
        Me.btnChangeGeographicRegion.Margin = New System.Windows.Forms.Padding(4)
        Me.btnChangeGeographicRegion.Name = "btnChangeGeographicRegion"
        Me.btnChangeGeographicRegion.Size = New System.Drawing.Size(209, 28)
        Me.btnChangeGeographicRegion.TabIndex = 0
        Me.btnChangeGeographicRegion.Text = "Change Geographic Region"
        Me.btnChangeGeographicRegion.UseVisualStyleBackColor = True
        '
        'pnlTop_Upper
        '
        Me.pnlTop_Upper.BackColor = System.Drawing.Color.White
        Me.pnlTop_Upper.Controls.Add(Me.pboxEditorName)
        Me.pnlTop_Upper.Controls.Add(Me.pboxTeldeVanLogo)
        Me.pnlTop_Upper.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlTop_Upper.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop_Upper.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlTop_Upper.Name = "pnlTop_Upper"
        Me.pnlTop_Upper.Size = New System.Drawing.Size(917, 94)
        Me.pnlTop_Upper.TabIndex = 16
        '
        'pboxEditorName
        '
        Me.pboxEditorName.Dock = System.Windows.Forms.DockStyle.Right
        Me.pboxEditorName.Location = New System.Drawing.Point(657, 0)
        Me.pboxEditorName.Margin = New System.Windows.Forms.Padding(4)
        Me.pboxEditorName.Name = "pboxEditorName"
        Me.pboxEditorName.Size = New System.Drawing.Size(260, 94)
        Me.pboxEditorName.TabIndex = 3
        Me.pboxEditorName.TabStop = False
        '
        'pboxTeldeVanLogo
        '
        Me.pboxTeldeVanLogo.Dock = System.Windows.Forms.DockStyle.Left
        Me.pboxTeldeVanLogo.Image = CType(resources.GetObject("pboxTeldeVanLogo.Image"), System.Drawing.Image)
        Me.pboxTeldeVanLogo.Location = New System.Drawing.Point(0, 0)
        Me.pboxTeldeVanLogo.Margin = New System.Windows.Forms.Padding(4)
        Me.pboxTeldeVanLogo.Name = "pboxTeldeVanLogo"
        Me.pboxTeldeVanLogo.Size = New System.Drawing.Size(200, 94)
        Me.pboxTeldeVanLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pboxTeldeVanLogo.TabIndex = 0
        Me.pboxTeldeVanLogo.TabStop = False
        '
        'msMain
        '
        Me.msMain.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.msMain.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.msMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiQuote, Me.tsmiSetup, Me.tsmiShow, Me.tsmiTools, Me.tsmiHelp})
        Me.msMain.Location = New System.Drawing.Point(0, 0)
        Me.msMain.Name = "msMain"
        Me.msMain.Size = New System.Drawing.Size(917, 28)
        Me.msMain.TabIndex = 15
        Me.msMain.Text = "MenuStrip1"
        '
        'tsmiQuote
        '
        Me.tsmiQuote.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiQuote_New, Me.tsmiQuote_Open, Me.tsmiQuote_OpenLastUsed, Me.ToolStripSeparator11, Me.tsmiQuote_RetrieveFromServer, Me.tsmiQuote_UnlockJob, Me.toolStripSeparator, Me.tsmiQuote_Save, Me.tsmiQuote_SaveAs, Me.ToolStripSeparator3, Me.tsmiQuote_Start, Me.tsmiQuote_StartOver, Me.toolStripSeparator1, Me.tsmiQuote_Print, Me.tsmiQuote_PrintPreview, Me.ToolStripSeparator8, Me.tsmiQuote_WorkOffline, Me.toolStripSeparator2, Me.tsmiQuote_Exit})
        Me.tsmiQuote.Name = "tsmiQuote"
        Me.tsmiQuote.Size = New System.Drawing.Size(64, 24)
        Me.tsmiQuote.Text = "&Quote"
        '
        'tsmiQuote_New
        '
        Me.tsmiQuote_New.Image = CType(resources.GetObject("tsmiQuote_New.Image"), System.Drawing.Image)
        Me.tsmiQuote_New.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiQuote_New.Name = "tsmiQuote_New"
        Me.tsmiQuote_New.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.tsmiQuote_New.Size = New System.Drawing.Size(278, 26)
        Me.tsmiQuote_New.Text = "&New"
        '
        'tsmiQuote_Open
        '
        Me.tsmiQuote_Open.Image = CType(resources.GetObject("tsmiQuote_Open.Image"), System.Drawing.Image)
        Me.tsmiQuote_Open.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiQuote_Open.Name = "tsmiQuote_Open"
        Me.tsmiQuote_Open.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.tsmiQuote_Open.Size = New System.Drawing.Size(278, 26)
        Me.tsmiQuote_Open.Text = "&Open"
        '
        'tsmiQuote_OpenLastUsed
        '
        Me.tsmiQuote_OpenLastUsed.Name = "tsmiQuote_OpenLastUsed"
        Me.tsmiQuote_OpenLastUsed.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.tsmiQuote_OpenLastUsed.Size = New System.Drawing.Size(278, 26)
        Me.tsmiQuote_OpenLastUsed.Text = "Open &Last Used"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(275, 6)
        '
        'tsmiQuote_RetrieveFromServer
        '
        Me.tsmiQuote_RetrieveFromServer.Name = "tsmiQuote_RetrieveFromServer"
        Me.tsmiQuote_RetrieveFromServer.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.tsmiQuote_RetrieveFromServer.Size = New System.Drawing.Size(278, 26)
        Me.tsmiQuote_RetrieveFromServer.Text = "&Retrieve from Server"
        '
        'tsmiQuote_UnlockJob
        '
        Me.tsmiQuote_UnlockJob.Name = "tsmiQuote_UnlockJob"
        Me.tsmiQuote_UnlockJob.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys)
        Me.tsmiQuote_UnlockJob.Size = New System.Drawing.Size(278, 26)
        Me.tsmiQuote_UnlockJob.Text = "&Unlock Job"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(275, 6)
        '
        'tsmiQuote_Save
        '
        Me.tsmiQuote_Save.Image = CType(resources.GetObject("tsmiQuote_Save.Image"), System.Drawing.Image)
        Me.tsmiQuote_Save.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiQuote_Save.Name = "tsmiQuote_Save"
        Me.tsmiQuote_Save.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.tsmiQuote_Save.Size = New System.Drawing.Size(278, 26)
        Me.tsmiQuote_Save.Text = "&Save"
        '
        'tsmiQuote_SaveAs
        '
        Me.tsmiQuote_SaveAs.Name = "tsmiQuote_SaveAs"
        Me.tsmiQuote_SaveAs.Size = New System.Drawing.Size(278, 26)
        Me.tsmiQuote_SaveAs.Text = "Save &As"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(275, 6)
        '
        'tsmiQuote_Start
        '
        Me.tsmiQuote_Start.Image = CType(resources.GetObject("tsmiQuote_Start.Image"), System.Drawing.Image)
        Me.tsmiQuote_Start.Name = "tsmiQuote_Start"
        Me.tsmiQuote_Start.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.tsmiQuote_Start.Size = New System.Drawing.Size(278, 26)
        Me.tsmiQuote_Start.Text = "S&tart"
        '
        'tsmiQuote_StartOver
        '
        Me.tsmiQuote_StartOver.Image = CType(resources.GetObject("tsmiQuote_StartOver.Image"), System.Drawing.Image)
        Me.tsmiQuote_StartOver.Name = "tsmiQuote_StartOver"
        Me.tsmiQuote_StartOver.Size = New System.Drawing.Size(278, 26)
        Me.tsmiQuote_StartOver.Text = "Start Over"
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        Me.toolStripSeparator1.Size = New System.Drawing.Size(275, 6)
        '
        'tsmiQuote_Print
        '
        Me.tsmiQuote_Print.Enabled = False
        Me.tsmiQuote_Print.Image = CType(resources.GetObject("tsmiQuote_Print.Image"), System.Drawing.Image)
        Me.tsmiQuote_Print.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiQuote_Print.Name = "tsmiQuote_Print"
        Me.tsmiQuote_Print.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.tsmiQuote_Print.Size = New System.Drawing.Size(278, 26)
        Me.tsmiQuote_Print.Text = "&Print"
        '
        'tsmiQuote_PrintPreview
        '
        Me.tsmiQuote_PrintPreview.Enabled = False
        Me.tsmiQuote_PrintPreview.Image = CType(resources.GetObject("tsmiQuote_PrintPreview.Image"), System.Drawing.Image)
        Me.tsmiQuote_PrintPreview.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiQuote_PrintPreview.Name = "tsmiQuote_PrintPreview"
        Me.tsmiQuote_PrintPreview.Size = New System.Drawing.Size(278, 26)
        Me.tsmiQuote_PrintPreview.Text = "Print Pre&view"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(275, 6)
        '
        'tsmiQuote_WorkOffline
        '
        Me.tsmiQuote_WorkOffline.CheckOnClick = True
        Me.tsmiQuote_WorkOffline.Name = "tsmiQuote_WorkOffline"
        Me.tsmiQuote_WorkOffline.Size = New System.Drawing.Size(278, 26)
        Me.tsmiQuote_WorkOffline.Text = "Wor&k Offline"
        '
        'toolStripSeparator2
        '
        Me.toolStripSeparator2.Name = "toolStripSeparator2"
        Me.toolStripSeparator2.Size = New System.Drawing.Size(275, 6)
        '
        'tsmiQuote_Exit
        '
        Me.tsmiQuote_Exit.Name = "tsmiQuote_Exit"
        Me.tsmiQuote_Exit.Size = New System.Drawing.Size(278, 26)
        Me.tsmiQuote_Exit.Text = "E&xit"
        '
        'tsmiSetup
        '
        Me.tsmiSetup.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiSetup_Options, Me.tsmiSetup_ColorPreferences, Me.ToolStripSeparator7, Me.tsmiSetup_SplitScreenView, Me.ToolStripSeparator9, Me.tsmiSetup_RestoreFactoryDefaults})
        Me.tsmiSetup.Name = "tsmiSetup"
        Me.tsmiSetup.Size = New System.Drawing.Size(61, 24)
        Me.tsmiSetup.Text = "&Setup"
        '
        'tsmiSetup_Options
        '
        Me.tsmiSetup_Options.Image = CType(resources.GetObject("tsmiSetup_Options.Image"), System.Drawing.Image)
        Me.tsmiSetup_Options.Name = "tsmiSetup_Options"
        Me.tsmiSetup_Options.Size = New System.Drawing.Size(252, 26)
        Me.tsmiSetup_Options.Text = "&Options"
        '
        'tsmiSetup_ColorPreferences
        '
        Me.tsmiSetup_ColorPreferences.Image = CType(resources.GetObject("tsmiSetup_ColorPreferences.Image"), System.Drawing.Image)
        Me.tsmiSetup_ColorPreferences.Name = "tsmiSetup_ColorPreferences"
        Me.tsmiSetup_ColorPreferences.Size = New System.Drawing.Size(252, 26)
        Me.tsmiSetup_ColorPreferences.Text = "&Color Preferences"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(249, 6)
        '
        'tsmiSetup_SplitScreenView
        '
        Me.tsmiSetup_SplitScreenView.CheckOnClick = True
        Me.tsmiSetup_SplitScreenView.Name = "tsmiSetup_SplitScreenView"
        Me.tsmiSetup_SplitScreenView.Size = New System.Drawing.Size(252, 26)
        Me.tsmiSetup_SplitScreenView.Text = "Split Screen &View"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(249, 6)
        '
        'tsmiSetup_RestoreFactoryDefaults
        '
        Me.tsmiSetup_RestoreFactoryDefaults.Image = CType(resources.GetObject("tsmiSetup_RestoreFactoryDefaults.Image"), System.Drawing.Image)
        Me.tsmiSetup_RestoreFactoryDefaults.Name = "tsmiSetup_RestoreFactoryDefaults"
        Me.tsmiSetup_RestoreFactoryDefaults.Size = New System.Drawing.Size(252, 26)
        Me.tsmiSetup_RestoreFactoryDefaults.Text = "&Restore Factory Defaults"
        '
        'tsmiShow
        '
        Me.tsmiShow.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiShow_DFMParameters, Me.ToolStripSeparator6, Me.tsmiShow_NextRule, Me.tsmiShow_PrevioiusRule, Me.ToolStripSeparator4, Me.tsmiShow_QuoteWindow, Me.tsmiShow_DiagnosticFile})
        Me.tsmiShow.Name = "tsmiShow"
        Me.tsmiShow.Size = New System.Drawing.Size(59, 24)
        Me.tsmiShow.Text = "Sho&w"
        '
        'tsmiShow_DFMParameters
        '
        Me.tsmiShow_DFMParameters.Image = CType(resources.GetObject("tsmiShow_DFMParameters.Image"), System.Drawing.Image)
        Me.tsmiShow_DFMParameters.Name = "tsmiShow_DFMParameters"
        Me.tsmiShow_DFMParameters.Size = New System.Drawing.Size(216, 26)
        Me.tsmiShow_DFMParameters.Text = "&DFM Parameters"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(213, 6)
        '
        'tsmiShow_NextRule
        '
        Me.tsmiShow_NextRule.Image = CType(resources.GetObject("tsmiShow_NextRule.Image"), System.Drawing.Image)
        Me.tsmiShow_NextRule.Name = "tsmiShow_NextRule"
        Me.tsmiShow_NextRule.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.tsmiShow_NextRule.Size = New System.Drawing.Size(216, 26)
        Me.tsmiShow_NextRule.Text = "&Next Rule"
        '
        'tsmiShow_PrevioiusRule
        '
        Me.tsmiShow_PrevioiusRule.Image = CType(resources.GetObject("tsmiShow_PrevioiusRule.Image"), System.Drawing.Image)
        Me.tsmiShow_PrevioiusRule.Name = "tsmiShow_PrevioiusRule"
        Me.tsmiShow_PrevioiusRule.ShortcutKeys = System.Windows.Forms.Keys.F4
        Me.tsmiShow_PrevioiusRule.Size = New System.Drawing.Size(216, 26)
        Me.tsmiShow_PrevioiusRule.Text = "&Previous Rule"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(213, 6)
        '
        'tsmiShow_QuoteWindow
        '
        Me.tsmiShow_QuoteWindow.Image = CType(resources.GetObject("tsmiShow_QuoteWindow.Image"), System.Drawing.Image)
        Me.tsmiShow_QuoteWindow.Name = "tsmiShow_QuoteWindow"
        Me.tsmiShow_QuoteWindow.ShortcutKeys = System.Windows.Forms.Keys.F7
        Me.tsmiShow_QuoteWindow.Size = New System.Drawing.Size(216, 26)
        Me.tsmiShow_QuoteWindow.Text = "&Quote Window"
        '
        'tsmiShow_DiagnosticFile
        '
        Me.tsmiShow_DiagnosticFile.Name = "tsmiShow_DiagnosticFile"
        Me.tsmiShow_DiagnosticFile.Size = New System.Drawing.Size(216, 26)
        Me.tsmiShow_DiagnosticFile.Text = "Diagnostic &File"
        '
        'tsmiTools
        '
        Me.tsmiTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiTools_RunDFMAnalyzer, Me.tsmiTools_LayerReview, Me.tsmiTools_ActivateTestRules, Me.ToolStripSeparator10, Me.tsmiTools_LoadDFMRuleSet, Me.ToolStripSeparator12, Me.tsmiTools_DFMReportViewer, Me.tsmiTools_CreatePassword})
        Me.tsmiTools.Name = "tsmiTools"
        Me.tsmiTools.Size = New System.Drawing.Size(58, 24)
        Me.tsmiTools.Text = "&Tools"
        '
        'tsmiTools_RunDFMAnalyzer
        '
        Me.tsmiTools_RunDFMAnalyzer.Image = CType(resources.GetObject("tsmiTools_RunDFMAnalyzer.Image"), System.Drawing.Image)
        Me.tsmiTools_RunDFMAnalyzer.Name = "tsmiTools_RunDFMAnalyzer"
        Me.tsmiTools_RunDFMAnalyzer.ShortcutKeys = System.Windows.Forms.Keys.F8
        Me.tsmiTools_RunDFMAnalyzer.Size = New System.Drawing.Size(247, 26)
        Me.tsmiTools_RunDFMAnalyzer.Text = "&Run DFM Analyzer"
        '
        'tsmiTools_LayerReview
        '
        Me.tsmiTools_LayerReview.Name = "tsmiTools_LayerReview"
        Me.tsmiTools_LayerReview.ShortcutKeys = System.Windows.Forms.Keys.F10
        Me.tsmiTools_LayerReview.Size = New System.Drawing.Size(247, 26)
        Me.tsmiTools_LayerReview.Text = "&Layer Review"
        '
        'tsmiTools_ActivateTestRules
        '
        Me.tsmiTools_ActivateTestRules.Name = "tsmiTools_ActivateTestRules"
        Me.tsmiTools_ActivateTestRules.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.tsmiTools_ActivateTestRules.Size = New System.Drawing.Size(247, 26)
        Me.tsmiTools_ActivateTestRules.Text = "Activate &Test Rules"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(244, 6)
        '
        'tsmiTools_LoadDFMRuleSet
        '
        Me.tsmiTools_LoadDFMRuleSet.Name = "tsmiTools_LoadDFMRuleSet"
        Me.tsmiTools_LoadDFMRuleSet.Size = New System.Drawing.Size(247, 26)
        Me.tsmiTools_LoadDFMRuleSet.Text = "Load &DFM Rule Set"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(244, 6)
        '
        'tsmiTools_DFMReportViewer
        '
        Me.tsmiTools_DFMReportViewer.Name = "tsmiTools_DFMReportViewer"
        Me.tsmiTools_DFMReportViewer.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.tsmiTools_DFMReportViewer.Size = New System.Drawing.Size(247, 26)
        Me.tsmiTools_DFMReportViewer.Text = "DFM Report &Viewer"
        '
        'tsmiTools_CreatePassword
        '
        Me.tsmiTools_CreatePassword.Name = "tsmiTools_CreatePassword"
        Me.tsmiTools_CreatePassword.Size = New System.Drawing.Size(247, 26)
        Me.tsmiTools_CreatePassword.Text = "Create Password"
        '
        'tsmiHelp
        '
        Me.tsmiHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiHelp_WithDFMRules, Me.toolStripSeparator5, Me.tsmiHelp_About})
        Me.tsmiHelp.Name = "tsmiHelp"
        Me.tsmiHelp.Size = New System.Drawing.Size(55, 24)
        Me.tsmiHelp.Text = "&Help"
        '
        'tsmiHelp_WithDFMRules
        '
        Me.tsmiHelp_WithDFMRules.Name = "tsmiHelp_WithDFMRules"
        Me.tsmiHelp_WithDFMRules.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.tsmiHelp_WithDFMRules.Size = New System.Drawing.Size(221, 26)
        Me.tsmiHelp_WithDFMRules.Text = "With &DFM Rules"
        '
        'toolStripSeparator5
        '
        Me.toolStripSeparator5.Name = "toolStripSeparator5"
        Me.toolStripSeparator5.Size = New System.Drawing.Size(218, 6)
        '
        'tsmiHelp_About
        '
        Me.tsmiHelp_About.Name = "tsmiHelp_About"
        Me.tsmiHelp_About.Size = New System.Drawing.Size(221, 26)
        Me.tsmiHelp_About.Text = "&About..."
        '
        'imglstStatus_56
        '
        Me.imglstStatus_56.ImageStream = CType(resources.GetObject("imglstStatus_56.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglstStatus_56.TransparentColor = System.Drawing.Color.Transparent
        Me.imglstStatus_56.Images.SetKeyName(0, "Wait.png")
        Me.imglstStatus_56.Images.SetKeyName(1, "Run.png")
        Me.imglstStatus_56.Images.SetKeyName(2, "Done.png")
        Me.imglstStatus_56.Images.SetKeyName(3, "Stop.png")
        '
        'imglstSteps_56
        '
        Me.imglstSteps_56.ImageStream = CType(resources.GetObject("imglstSteps_56.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglstSteps_56.TransparentColor = System.Drawing.Color.Transparent
        Me.imglstSteps_56.Images.SetKeyName(0, "DFM_Question.png")
        Me.imglstSteps_56.Images.SetKeyName(1, "DFM_Warning.png")
        Me.imglstSteps_56.Images.SetKeyName(2, "DFM_OK.png")
        Me.imglstSteps_56.Images.SetKeyName(3, "DDFM_Error.png")
        Me.imglstSteps_56.Images.SetKeyName(4, "Review_Question.png")
        Me.imglstSteps_56.Images.SetKeyName(5, "Review_Warning.png")
        Me.imglstSteps_56.Images.SetKeyName(6, "Review_OK.png")
        Me.imglstSteps_56.Images.SetKeyName(7, "Review_Error.png")
        Me.imglstSteps_56.Images.SetKeyName(8, "Quote_Question.png")
        Me.imglstSteps_56.Images.SetKeyName(9, "Quote_Warning.png")
        Me.imglstSteps_56.Images.SetKeyName(10, "Quote_OK.png")
        Me.imglstSteps_56.Images.SetKeyName(11, "Quote_Error.png")
        Me.imglstSteps_56.Images.SetKeyName(12, "Order_Question.png")
        Me.imglstSteps_56.Images.SetKeyName(13, "Order_Warning.png")
        Me.imglstSteps_56.Images.SetKeyName(14, "Order_OK.png")
        Me.imglstSteps_56.Images.SetKeyName(15, "Order_Error.png")
        '
        'imglstStatus_64
        '
        Me.imglstStatus_64.ImageStream = CType(resources.GetObject("imglstStatus_64.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglstStatus_64.TransparentColor = System.Drawing.Color.Transparent
        Me.imglstStatus_64.Images.SetKeyName(0, "Wait.png")
        Me.imglstStatus_64.Images.SetKeyName(1, "Run.png")
        Me.imglstStatus_64.Images.SetKeyName(2, "Stop.png")
        Me.imglstStatus_64.Images.SetKeyName(3, "Done.png")
        '
        'imglstSteps_64
        '
        Me.imglstSteps_64.ImageStream = CType(resources.GetObject("imglstSteps_64.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglstSteps_64.TransparentColor = System.Drawing.Color.Transparent
        Me.imglstSteps_64.Images.SetKeyName(0, "DFM_Yellow.png")
        Me.imglstSteps_64.Images.SetKeyName(1, "DFM_Green.png")
        Me.imglstSteps_64.Images.SetKeyName(2, "DFM_Red.png")
        Me.imglstSteps_64.Images.SetKeyName(3, "Review_Yellow.png")
        Me.imglstSteps_64.Images.SetKeyName(4, "Review_Green.png")
        Me.imglstSteps_64.Images.SetKeyName(5, "Review_Red.png")
        Me.imglstSteps_64.Images.SetKeyName(6, "Quote_Yellow.png")
        Me.imglstSteps_64.Images.SetKeyName(7, "Quote_Green.png")
        Me.imglstSteps_64.Images.SetKeyName(8, "Quote_Red.png")
        Me.imglstSteps_64.Images.SetKeyName(9, "Order_Yellow.png")
        Me.imglstSteps_64.Images.SetKeyName(10, "Order_Green.png")
        Me.imglstSteps_64.Images.SetKeyName(11, "Order_Red.png")
        Me.imglstSteps_64.Images.SetKeyName(12, "DFM_Warning.png")
        Me.imglstSteps_64.Images.SetKeyName(13, "Review_Warning.png")
        Me.imglstSteps_64.Images.SetKeyName(14, "Quote_Warning.png")
        Me.imglstSteps_64.Images.SetKeyName(15, "Order_Warning.png")
        '
        'imglstQuoteStartStop
        '
        Me.imglstQuoteStartStop.ImageStream = CType(resources.GetObject("imglstQuoteStartStop.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglstQuoteStartStop.TransparentColor = System.Drawing.Color.Transparent
        Me.imglstQuoteStartStop.Images.SetKeyName(0, "Restart.png")
        Me.imglstQuoteStartStop.Images.SetKeyName(1, "Play.png")
        Me.imglstQuoteStartStop.Images.SetKeyName(2, "Pause.png")
        Me.imglstQuoteStartStop.Images.SetKeyName(3, "Stop.png")
        Me.imglstQuoteStartStop.Images.SetKeyName(4, "Restart_Down.png")
        Me.imglstQuoteStartStop.Images.SetKeyName(5, "Play_Down.png")
        Me.imglstQuoteStartStop.Images.SetKeyName(6, "Pause_Down.png")
        Me.imglstQuoteStartStop.Images.SetKeyName(7, "Stop_Down.png")
        '
        'imglstAutoRun
        '
        Me.imglstAutoRun.ImageStream = CType(resources.GetObject("imglstAutoRun.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglstAutoRun.TransparentColor = System.Drawing.Color.Transparent
        Me.imglstAutoRun.Images.SetKeyName(0, "Go.png")
        Me.imglstAutoRun.Images.SetKeyName(1, "Halt.png")
        '
        'imglstDFMCheckList
        '
        Me.imglstDFMCheckList.ImageStream = CType(resources.GetObject("imglstDFMCheckList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglstDFMCheckList.TransparentColor = System.Drawing.Color.Transparent
        Me.imglstDFMCheckList.Images.SetKeyName(0, "ExpandAll.png")
        '
        'EZPCBQuote
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.pnlMain)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimumSize = New System.Drawing.Size(800, 800)
        Me.Name = "EZPCBQuote"
        Me.Padding = New System.Windows.Forms.Padding(8, 0, 8, 7)
        Me.Size = New System.Drawing.Size(933, 800)
        Me.pnlMain.ResumeLayout(False)
        Me.pnlCenter.ResumeLayout(False)
        Me.pnlMiddle.ResumeLayout(False)
        Me.scMain.Panel1.ResumeLayout(False)
        Me.scMain.Panel2.ResumeLayout(False)
        CType(Me.scMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scMain.ResumeLayout(False)
        Me.pnlDFMCheckList.ResumeLayout(False)
        Me.pnlDFMHeader.ResumeLayout(False)
        Me.pnlDFMHeader.PerformLayout()
        Me.tsDFMCheckList.ResumeLayout(False)
        Me.tsDFMCheckList.PerformLayout()
        Me.ctxmsLogIn.ResumeLayout(False)
        Me.pnlDFMDetails.ResumeLayout(False)
        Me.pnlDFMDetailsTop.ResumeLayout(False)
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.pnlTop_Left.ResumeLayout(False)
        Me.pnlTop_Lower.ResumeLayout(False)
        Me.pnlTop_Lower_1.ResumeLayout(False)
        Me.grpPCBQuoteType.ResumeLayout(False)
        Me.grpPCBQuoteType.PerformLayout()
        Me.grpQuoteLog.ResumeLayout(False)
        Me.ctxmsProgressLog.ResumeLayout(False)
        Me.grpGeographicRegion.ResumeLayout(False)
        Me.pnlTop_Upper.ResumeLayout(False)
        CType(Me.pboxEditorName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pboxTeldeVanLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.msMain.ResumeLayout(False)
        Me.msMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
