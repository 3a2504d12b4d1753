<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class LayerReview
  Inherits System.Windows.Forms.Form

  'Form overrides dispose to clean up the component list.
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
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LayerReview))
    Me.tsAlignment = New System.Windows.Forms.ToolStrip()
    Me.tsbStartReview = New System.Windows.Forms.ToolStripButton()
    Me.tsbStopReview = New System.Windows.Forms.ToolStripButton()
    Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
    Me.tsbZoom_In = New System.Windows.Forms.ToolStripButton()
    Me.tsbZoom_Out = New System.Windows.Forms.ToolStripButton()
    Me.tsbZoom_Home = New System.Windows.Forms.ToolStripButton()
    Me.pnlMain = New System.Windows.Forms.Panel()
    Me.grpCursorControl = New System.Windows.Forms.GroupBox()
    Me.lblMoveCursor_Down = New System.Windows.Forms.Label()
    Me.imglstMoveCursor = New System.Windows.Forms.ImageList(Me.components)
    Me.lblMoveCursor_Left = New System.Windows.Forms.Label()
    Me.lblMoveCursor_Right = New System.Windows.Forms.Label()
    Me.lblMoveCursor_Up = New System.Windows.Forms.Label()
    Me.lblMoveCursor_Center = New System.Windows.Forms.Label()
    Me.grpReviewSpeed = New System.Windows.Forms.GroupBox()
    Me.lblDelay = New System.Windows.Forms.Label()
    Me.lblReviewSpeed = New System.Windows.Forms.Label()
    Me.pnlReviewSpeed = New System.Windows.Forms.Panel()
    Me.pnlReviewSpeed_Bottom = New System.Windows.Forms.Panel()
    Me.splReviewSpeed = New System.Windows.Forms.Splitter()
    Me.pnlReviewSpeed_Top = New System.Windows.Forms.Panel()
    Me.btnReviewSpeed_Slower = New System.Windows.Forms.Button()
    Me.btnReviewSpeed_Faster = New System.Windows.Forms.Button()
    Me.lblTopSilkScreen = New System.Windows.Forms.Label()
    Me.lblTopSolderMask = New System.Windows.Forms.Label()
    Me.lblTopCopper = New System.Windows.Forms.Label()
    Me.lbl2 = New System.Windows.Forms.Label()
    Me.lbl3 = New System.Windows.Forms.Label()
    Me.lbl4 = New System.Windows.Forms.Label()
    Me.lbl5 = New System.Windows.Forms.Label()
    Me.lblBottomCopper = New System.Windows.Forms.Label()
    Me.lblBottomSolderMask = New System.Windows.Forms.Label()
    Me.lblBottomSilkScreen = New System.Windows.Forms.Label()
    Me.lblInstructions = New System.Windows.Forms.Label()
    Me.pnlTop = New System.Windows.Forms.Panel()
    Me.tsAlignment.SuspendLayout()
    Me.pnlMain.SuspendLayout()
    Me.grpCursorControl.SuspendLayout()
    Me.grpReviewSpeed.SuspendLayout()
    Me.pnlReviewSpeed.SuspendLayout()
    Me.pnlTop.SuspendLayout()
    Me.SuspendLayout()
    '
    'tsAlignment
    '
    Me.tsAlignment.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.tsAlignment.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
    Me.tsAlignment.ImageScalingSize = New System.Drawing.Size(32, 32)
    Me.tsAlignment.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbStartReview, Me.tsbStopReview, Me.ToolStripSeparator1, Me.tsbZoom_In, Me.tsbZoom_Out, Me.tsbZoom_Home})
    Me.tsAlignment.Location = New System.Drawing.Point(0, 459)
    Me.tsAlignment.Name = "tsAlignment"
    Me.tsAlignment.Size = New System.Drawing.Size(276, 39)
    Me.tsAlignment.TabIndex = 3
    Me.tsAlignment.Text = "ToolStrip1"
    '
    'tsbStartReview
    '
    Me.tsbStartReview.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsbStartReview.Image = CType(resources.GetObject("tsbStartReview.Image"), System.Drawing.Image)
    Me.tsbStartReview.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbStartReview.Name = "tsbStartReview"
    Me.tsbStartReview.Size = New System.Drawing.Size(36, 36)
    Me.tsbStartReview.Text = "Start Review"
    '
    'tsbStopReview
    '
    Me.tsbStopReview.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsbStopReview.Image = CType(resources.GetObject("tsbStopReview.Image"), System.Drawing.Image)
    Me.tsbStopReview.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbStopReview.Name = "tsbStopReview"
    Me.tsbStopReview.Size = New System.Drawing.Size(36, 36)
    Me.tsbStopReview.Text = "Stop Review"
    '
    'ToolStripSeparator1
    '
    Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
    Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
    '
    'tsbZoom_In
    '
    Me.tsbZoom_In.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsbZoom_In.Image = CType(resources.GetObject("tsbZoom_In.Image"), System.Drawing.Image)
    Me.tsbZoom_In.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbZoom_In.Name = "tsbZoom_In"
    Me.tsbZoom_In.Size = New System.Drawing.Size(36, 36)
    Me.tsbZoom_In.Text = "Zoom In"
    '
    'tsbZoom_Out
    '
    Me.tsbZoom_Out.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsbZoom_Out.Image = CType(resources.GetObject("tsbZoom_Out.Image"), System.Drawing.Image)
    Me.tsbZoom_Out.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbZoom_Out.Name = "tsbZoom_Out"
    Me.tsbZoom_Out.Size = New System.Drawing.Size(36, 36)
    Me.tsbZoom_Out.Text = "Zoom Out"
    '
    'tsbZoom_Home
    '
    Me.tsbZoom_Home.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.tsbZoom_Home.Image = CType(resources.GetObject("tsbZoom_Home.Image"), System.Drawing.Image)
    Me.tsbZoom_Home.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tsbZoom_Home.Name = "tsbZoom_Home"
    Me.tsbZoom_Home.Size = New System.Drawing.Size(36, 36)
    Me.tsbZoom_Home.Text = "Zoom Home"
    '
    'pnlMain
    '
    Me.pnlMain.AutoScroll = True
    Me.pnlMain.Controls.Add(Me.grpCursorControl)
    Me.pnlMain.Controls.Add(Me.grpReviewSpeed)
    Me.pnlMain.Controls.Add(Me.lblTopSilkScreen)
    Me.pnlMain.Controls.Add(Me.lblTopSolderMask)
    Me.pnlMain.Controls.Add(Me.lblTopCopper)
    Me.pnlMain.Controls.Add(Me.lbl2)
    Me.pnlMain.Controls.Add(Me.lbl3)
    Me.pnlMain.Controls.Add(Me.lbl4)
    Me.pnlMain.Controls.Add(Me.lbl5)
    Me.pnlMain.Controls.Add(Me.lblBottomCopper)
    Me.pnlMain.Controls.Add(Me.lblBottomSolderMask)
    Me.pnlMain.Controls.Add(Me.lblBottomSilkScreen)
    Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
    Me.pnlMain.Location = New System.Drawing.Point(0, 0)
    Me.pnlMain.Name = "pnlMain"
    Me.pnlMain.Padding = New System.Windows.Forms.Padding(10)
    Me.pnlMain.Size = New System.Drawing.Size(276, 459)
    Me.pnlMain.TabIndex = 4
    '
    'grpCursorControl
    '
    Me.grpCursorControl.Controls.Add(Me.lblMoveCursor_Down)
    Me.grpCursorControl.Controls.Add(Me.lblMoveCursor_Left)
    Me.grpCursorControl.Controls.Add(Me.lblMoveCursor_Right)
    Me.grpCursorControl.Controls.Add(Me.lblMoveCursor_Up)
    Me.grpCursorControl.Controls.Add(Me.lblMoveCursor_Center)
    Me.grpCursorControl.Location = New System.Drawing.Point(142, 329)
    Me.grpCursorControl.Name = "grpCursorControl"
    Me.grpCursorControl.Size = New System.Drawing.Size(124, 120)
    Me.grpCursorControl.TabIndex = 33
    Me.grpCursorControl.TabStop = False
    Me.grpCursorControl.Text = "VMEZ Cursor Control"
    '
    'lblMoveCursor_Down
    '
    Me.lblMoveCursor_Down.ImageIndex = 4
    Me.lblMoveCursor_Down.ImageList = Me.imglstMoveCursor
    Me.lblMoveCursor_Down.Location = New System.Drawing.Point(45, 83)
    Me.lblMoveCursor_Down.Name = "lblMoveCursor_Down"
    Me.lblMoveCursor_Down.Size = New System.Drawing.Size(32, 32)
    Me.lblMoveCursor_Down.TabIndex = 4
    '
    'imglstMoveCursor
    '
    Me.imglstMoveCursor.ImageStream = CType(resources.GetObject("imglstMoveCursor.ImageStream"), System.Windows.Forms.ImageListStreamer)
    Me.imglstMoveCursor.TransparentColor = System.Drawing.Color.Transparent
    Me.imglstMoveCursor.Images.SetKeyName(0, "MoveUp.png")
    Me.imglstMoveCursor.Images.SetKeyName(1, "MoveUp_Down.png")
    Me.imglstMoveCursor.Images.SetKeyName(2, "MoveCenter.png")
    Me.imglstMoveCursor.Images.SetKeyName(3, "MoveCenter_Down.png")
    Me.imglstMoveCursor.Images.SetKeyName(4, "MoveDown.png")
    Me.imglstMoveCursor.Images.SetKeyName(5, "MoveDown_Down.png")
    Me.imglstMoveCursor.Images.SetKeyName(6, "MoveLeft.png")
    Me.imglstMoveCursor.Images.SetKeyName(7, "MoveLeft_Down.png")
    Me.imglstMoveCursor.Images.SetKeyName(8, "MoveRight.png")
    Me.imglstMoveCursor.Images.SetKeyName(9, "MoveRight_Down.png")
    '
    'lblMoveCursor_Left
    '
    Me.lblMoveCursor_Left.ImageIndex = 6
    Me.lblMoveCursor_Left.ImageList = Me.imglstMoveCursor
    Me.lblMoveCursor_Left.Location = New System.Drawing.Point(10, 49)
    Me.lblMoveCursor_Left.Name = "lblMoveCursor_Left"
    Me.lblMoveCursor_Left.Size = New System.Drawing.Size(32, 32)
    Me.lblMoveCursor_Left.TabIndex = 3
    '
    'lblMoveCursor_Right
    '
    Me.lblMoveCursor_Right.ImageIndex = 8
    Me.lblMoveCursor_Right.ImageList = Me.imglstMoveCursor
    Me.lblMoveCursor_Right.Location = New System.Drawing.Point(80, 49)
    Me.lblMoveCursor_Right.Name = "lblMoveCursor_Right"
    Me.lblMoveCursor_Right.Size = New System.Drawing.Size(32, 32)
    Me.lblMoveCursor_Right.TabIndex = 2
    '
    'lblMoveCursor_Up
    '
    Me.lblMoveCursor_Up.ImageIndex = 0
    Me.lblMoveCursor_Up.ImageList = Me.imglstMoveCursor
    Me.lblMoveCursor_Up.Location = New System.Drawing.Point(45, 15)
    Me.lblMoveCursor_Up.Name = "lblMoveCursor_Up"
    Me.lblMoveCursor_Up.Size = New System.Drawing.Size(32, 32)
    Me.lblMoveCursor_Up.TabIndex = 1
    '
    'lblMoveCursor_Center
    '
    Me.lblMoveCursor_Center.ImageIndex = 2
    Me.lblMoveCursor_Center.ImageList = Me.imglstMoveCursor
    Me.lblMoveCursor_Center.Location = New System.Drawing.Point(45, 49)
    Me.lblMoveCursor_Center.Name = "lblMoveCursor_Center"
    Me.lblMoveCursor_Center.Size = New System.Drawing.Size(32, 32)
    Me.lblMoveCursor_Center.TabIndex = 0
    '
    'grpReviewSpeed
    '
    Me.grpReviewSpeed.Controls.Add(Me.lblDelay)
    Me.grpReviewSpeed.Controls.Add(Me.lblReviewSpeed)
    Me.grpReviewSpeed.Controls.Add(Me.pnlReviewSpeed)
    Me.grpReviewSpeed.Controls.Add(Me.btnReviewSpeed_Slower)
    Me.grpReviewSpeed.Controls.Add(Me.btnReviewSpeed_Faster)
    Me.grpReviewSpeed.Location = New System.Drawing.Point(142, 151)
    Me.grpReviewSpeed.Name = "grpReviewSpeed"
    Me.grpReviewSpeed.Size = New System.Drawing.Size(124, 172)
    Me.grpReviewSpeed.TabIndex = 32
    Me.grpReviewSpeed.TabStop = False
    Me.grpReviewSpeed.Text = "Review Speed"
    '
    'lblDelay
    '
    Me.lblDelay.AutoSize = True
    Me.lblDelay.Location = New System.Drawing.Point(72, 16)
    Me.lblDelay.Name = "lblDelay"
    Me.lblDelay.Size = New System.Drawing.Size(34, 13)
    Me.lblDelay.TabIndex = 4
    Me.lblDelay.Text = "Delay"
    '
    'lblReviewSpeed
    '
    Me.lblReviewSpeed.BackColor = System.Drawing.SystemColors.InactiveCaption
    Me.lblReviewSpeed.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lblReviewSpeed.Location = New System.Drawing.Point(74, 33)
    Me.lblReviewSpeed.Name = "lblReviewSpeed"
    Me.lblReviewSpeed.Size = New System.Drawing.Size(32, 22)
    Me.lblReviewSpeed.TabIndex = 3
    Me.lblReviewSpeed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'pnlReviewSpeed
    '
    Me.pnlReviewSpeed.Controls.Add(Me.pnlReviewSpeed_Bottom)
    Me.pnlReviewSpeed.Controls.Add(Me.splReviewSpeed)
    Me.pnlReviewSpeed.Controls.Add(Me.pnlReviewSpeed_Top)
    Me.pnlReviewSpeed.Location = New System.Drawing.Point(74, 58)
    Me.pnlReviewSpeed.Name = "pnlReviewSpeed"
    Me.pnlReviewSpeed.Size = New System.Drawing.Size(32, 105)
    Me.pnlReviewSpeed.TabIndex = 2
    '
    'pnlReviewSpeed_Bottom
    '
    Me.pnlReviewSpeed_Bottom.BackColor = System.Drawing.Color.SteelBlue
    Me.pnlReviewSpeed_Bottom.Dock = System.Windows.Forms.DockStyle.Fill
    Me.pnlReviewSpeed_Bottom.Location = New System.Drawing.Point(0, 56)
    Me.pnlReviewSpeed_Bottom.Name = "pnlReviewSpeed_Bottom"
    Me.pnlReviewSpeed_Bottom.Size = New System.Drawing.Size(32, 49)
    Me.pnlReviewSpeed_Bottom.TabIndex = 2
    '
    'splReviewSpeed
    '
    Me.splReviewSpeed.BackColor = System.Drawing.Color.Red
    Me.splReviewSpeed.Dock = System.Windows.Forms.DockStyle.Top
    Me.splReviewSpeed.Location = New System.Drawing.Point(0, 51)
    Me.splReviewSpeed.MinExtra = 0
    Me.splReviewSpeed.MinSize = 0
    Me.splReviewSpeed.Name = "splReviewSpeed"
    Me.splReviewSpeed.Size = New System.Drawing.Size(32, 5)
    Me.splReviewSpeed.TabIndex = 1
    Me.splReviewSpeed.TabStop = False
    '
    'pnlReviewSpeed_Top
    '
    Me.pnlReviewSpeed_Top.BackColor = System.Drawing.SystemColors.ControlDark
    Me.pnlReviewSpeed_Top.Dock = System.Windows.Forms.DockStyle.Top
    Me.pnlReviewSpeed_Top.Location = New System.Drawing.Point(0, 0)
    Me.pnlReviewSpeed_Top.Name = "pnlReviewSpeed_Top"
    Me.pnlReviewSpeed_Top.Size = New System.Drawing.Size(32, 51)
    Me.pnlReviewSpeed_Top.TabIndex = 0
    '
    'btnReviewSpeed_Slower
    '
    Me.btnReviewSpeed_Slower.Location = New System.Drawing.Point(6, 142)
    Me.btnReviewSpeed_Slower.Name = "btnReviewSpeed_Slower"
    Me.btnReviewSpeed_Slower.Size = New System.Drawing.Size(62, 23)
    Me.btnReviewSpeed_Slower.TabIndex = 1
    Me.btnReviewSpeed_Slower.Text = "&Slower"
    Me.btnReviewSpeed_Slower.UseVisualStyleBackColor = True
    '
    'btnReviewSpeed_Faster
    '
    Me.btnReviewSpeed_Faster.Location = New System.Drawing.Point(6, 58)
    Me.btnReviewSpeed_Faster.Name = "btnReviewSpeed_Faster"
    Me.btnReviewSpeed_Faster.Size = New System.Drawing.Size(62, 23)
    Me.btnReviewSpeed_Faster.TabIndex = 0
    Me.btnReviewSpeed_Faster.Text = "&Faster"
    Me.btnReviewSpeed_Faster.UseVisualStyleBackColor = True
    '
    'lblTopSilkScreen
    '
    Me.lblTopSilkScreen.BackColor = System.Drawing.Color.White
    Me.lblTopSilkScreen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lblTopSilkScreen.Location = New System.Drawing.Point(13, 151)
    Me.lblTopSilkScreen.Name = "lblTopSilkScreen"
    Me.lblTopSilkScreen.Size = New System.Drawing.Size(120, 22)
    Me.lblTopSilkScreen.TabIndex = 21
    Me.lblTopSilkScreen.Text = "Top Silk Skreen"
    Me.lblTopSilkScreen.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'lblTopSolderMask
    '
    Me.lblTopSolderMask.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.lblTopSolderMask.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lblTopSolderMask.Location = New System.Drawing.Point(13, 176)
    Me.lblTopSolderMask.Name = "lblTopSolderMask"
    Me.lblTopSolderMask.Size = New System.Drawing.Size(120, 22)
    Me.lblTopSolderMask.TabIndex = 22
    Me.lblTopSolderMask.Text = "Top Solder Mask"
    Me.lblTopSolderMask.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'lblTopCopper
    '
    Me.lblTopCopper.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.lblTopCopper.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lblTopCopper.Location = New System.Drawing.Point(13, 201)
    Me.lblTopCopper.Name = "lblTopCopper"
    Me.lblTopCopper.Size = New System.Drawing.Size(120, 22)
    Me.lblTopCopper.TabIndex = 23
    Me.lblTopCopper.Text = "Top Copper"
    Me.lblTopCopper.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'lbl2
    '
    Me.lbl2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.lbl2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lbl2.Location = New System.Drawing.Point(14, 226)
    Me.lbl2.Name = "lbl2"
    Me.lbl2.Size = New System.Drawing.Size(120, 22)
    Me.lbl2.TabIndex = 24
    Me.lbl2.Text = "2"
    Me.lbl2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'lbl3
    '
    Me.lbl3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.lbl3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lbl3.Location = New System.Drawing.Point(14, 251)
    Me.lbl3.Name = "lbl3"
    Me.lbl3.Size = New System.Drawing.Size(120, 22)
    Me.lbl3.TabIndex = 25
    Me.lbl3.Text = "3"
    Me.lbl3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'lbl4
    '
    Me.lbl4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.lbl4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lbl4.Location = New System.Drawing.Point(14, 276)
    Me.lbl4.Name = "lbl4"
    Me.lbl4.Size = New System.Drawing.Size(120, 22)
    Me.lbl4.TabIndex = 26
    Me.lbl4.Text = "4"
    Me.lbl4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'lbl5
    '
    Me.lbl5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.lbl5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lbl5.Location = New System.Drawing.Point(14, 301)
    Me.lbl5.Name = "lbl5"
    Me.lbl5.Size = New System.Drawing.Size(120, 22)
    Me.lbl5.TabIndex = 27
    Me.lbl5.Text = "5"
    Me.lbl5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'lblBottomCopper
    '
    Me.lblBottomCopper.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.lblBottomCopper.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lblBottomCopper.Location = New System.Drawing.Point(14, 326)
    Me.lblBottomCopper.Name = "lblBottomCopper"
    Me.lblBottomCopper.Size = New System.Drawing.Size(120, 22)
    Me.lblBottomCopper.TabIndex = 28
    Me.lblBottomCopper.Text = "Bottom Copper"
    Me.lblBottomCopper.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'lblBottomSolderMask
    '
    Me.lblBottomSolderMask.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.lblBottomSolderMask.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lblBottomSolderMask.Location = New System.Drawing.Point(14, 351)
    Me.lblBottomSolderMask.Name = "lblBottomSolderMask"
    Me.lblBottomSolderMask.Size = New System.Drawing.Size(120, 22)
    Me.lblBottomSolderMask.TabIndex = 29
    Me.lblBottomSolderMask.Text = "Bottom Solder Mask"
    Me.lblBottomSolderMask.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'lblBottomSilkScreen
    '
    Me.lblBottomSilkScreen.BackColor = System.Drawing.Color.White
    Me.lblBottomSilkScreen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lblBottomSilkScreen.Location = New System.Drawing.Point(14, 376)
    Me.lblBottomSilkScreen.Name = "lblBottomSilkScreen"
    Me.lblBottomSilkScreen.Size = New System.Drawing.Size(120, 22)
    Me.lblBottomSilkScreen.TabIndex = 30
    Me.lblBottomSilkScreen.Text = "Bottom Silk Screen"
    Me.lblBottomSilkScreen.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'lblInstructions
    '
    Me.lblInstructions.Dock = System.Windows.Forms.DockStyle.Fill
    Me.lblInstructions.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblInstructions.ForeColor = System.Drawing.Color.DarkRed
    Me.lblInstructions.Location = New System.Drawing.Point(0, 0)
    Me.lblInstructions.Name = "lblInstructions"
    Me.lblInstructions.Padding = New System.Windows.Forms.Padding(10)
    Me.lblInstructions.Size = New System.Drawing.Size(276, 135)
    Me.lblInstructions.TabIndex = 31
    Me.lblInstructions.Text = "Click on any of the labels below" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "to review the alignment of that" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "layer against the drill layer and " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the board outline layer" & _
        "." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "You can also use the ""player""" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "buttons to auto" & _
        "mate the review."
    Me.lblInstructions.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'pnlTop
    '
    Me.pnlTop.Controls.Add(Me.lblInstructions)
    Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
    Me.pnlTop.Location = New System.Drawing.Point(0, 0)
    Me.pnlTop.Name = "pnlTop"
    Me.pnlTop.Size = New System.Drawing.Size(276, 135)
    Me.pnlTop.TabIndex = 5
    '
    'LayerReview
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(276, 498)
    Me.Controls.Add(Me.pnlTop)
    Me.Controls.Add(Me.pnlMain)
    Me.Controls.Add(Me.tsAlignment)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "LayerReview"
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
    Me.Text = "Layer Review"
    Me.tsAlignment.ResumeLayout(False)
    Me.tsAlignment.PerformLayout()
    Me.pnlMain.ResumeLayout(False)
    Me.grpCursorControl.ResumeLayout(False)
    Me.grpReviewSpeed.ResumeLayout(False)
    Me.grpReviewSpeed.PerformLayout()
    Me.pnlReviewSpeed.ResumeLayout(False)
    Me.pnlTop.ResumeLayout(False)
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents tsAlignment As System.Windows.Forms.ToolStrip
  Friend WithEvents tsbStartReview As System.Windows.Forms.ToolStripButton
  Friend WithEvents tsbStopReview As System.Windows.Forms.ToolStripButton
  Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents tsbZoom_In As System.Windows.Forms.ToolStripButton
  Friend WithEvents tsbZoom_Out As System.Windows.Forms.ToolStripButton
  Friend WithEvents tsbZoom_Home As System.Windows.Forms.ToolStripButton
  Friend WithEvents pnlMain As System.Windows.Forms.Panel
  Friend WithEvents lblTopSilkScreen As System.Windows.Forms.Label
  Friend WithEvents lblTopSolderMask As System.Windows.Forms.Label
  Friend WithEvents lblTopCopper As System.Windows.Forms.Label
  Friend WithEvents lbl2 As System.Windows.Forms.Label
  Friend WithEvents lbl3 As System.Windows.Forms.Label
  Friend WithEvents lbl4 As System.Windows.Forms.Label
  Friend WithEvents lbl5 As System.Windows.Forms.Label
  Friend WithEvents lblBottomCopper As System.Windows.Forms.Label
  Friend WithEvents lblBottomSolderMask As System.Windows.Forms.Label
  Friend WithEvents lblBottomSilkScreen As System.Windows.Forms.Label
  Friend WithEvents lblInstructions As System.Windows.Forms.Label
  Friend WithEvents grpReviewSpeed As System.Windows.Forms.GroupBox
  Friend WithEvents btnReviewSpeed_Slower As System.Windows.Forms.Button
  Friend WithEvents btnReviewSpeed_Faster As System.Windows.Forms.Button
  Friend WithEvents pnlTop As System.Windows.Forms.Panel
  Friend WithEvents pnlReviewSpeed As System.Windows.Forms.Panel
  Friend WithEvents pnlReviewSpeed_Bottom As System.Windows.Forms.Panel
  Friend WithEvents splReviewSpeed As System.Windows.Forms.Splitter
  Friend WithEvents pnlReviewSpeed_Top As System.Windows.Forms.Panel
  Friend WithEvents lblReviewSpeed As System.Windows.Forms.Label
  Friend WithEvents lblDelay As System.Windows.Forms.Label
  Friend WithEvents grpCursorControl As System.Windows.Forms.GroupBox
  Friend WithEvents lblMoveCursor_Center As System.Windows.Forms.Label
  Friend WithEvents imglstMoveCursor As System.Windows.Forms.ImageList
  Friend WithEvents lblMoveCursor_Down As System.Windows.Forms.Label
  Friend WithEvents lblMoveCursor_Left As System.Windows.Forms.Label
  Friend WithEvents lblMoveCursor_Right As System.Windows.Forms.Label
  Friend WithEvents lblMoveCursor_Up As System.Windows.Forms.Label
End Class
