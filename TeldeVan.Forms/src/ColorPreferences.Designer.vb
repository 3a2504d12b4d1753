<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ColorPreferences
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.pnlLayers = New System.Windows.Forms.Panel
        Me.Label14 = New System.Windows.Forms.Label
        Me.pnlLayerColors = New System.Windows.Forms.Panel
        Me.lblColor_InternalRouts = New System.Windows.Forms.Label
        Me.lblColor_NonPlatedDrills = New System.Windows.Forms.Label
        Me.lblColor_BoardOutline = New System.Windows.Forms.Label
        Me.lblColor_BottomSilkScreen = New System.Windows.Forms.Label
        Me.lblColor_BottomCopper = New System.Windows.Forms.Label
        Me.lblColor_PlatedDrills = New System.Windows.Forms.Label
        Me.lblColor_TopCopper = New System.Windows.Forms.Label
        Me.lblColor_4 = New System.Windows.Forms.Label
        Me.lblColor_TopSilkScreen = New System.Windows.Forms.Label
        Me.lblColor_3 = New System.Windows.Forms.Label
        Me.lblColor_TopSolderMask = New System.Windows.Forms.Label
        Me.lblColor_2 = New System.Windows.Forms.Label
        Me.lblColor_BottomSolderMask = New System.Windows.Forms.Label
        Me.lblColor_5 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.pnlLayerNames = New System.Windows.Forms.Panel
        Me.lblInternalRouts = New System.Windows.Forms.Label
        Me.lblNonPlatedDrills = New System.Windows.Forms.Label
        Me.lblBoardOutline = New System.Windows.Forms.Label
        Me.lblBottomSilkScreen = New System.Windows.Forms.Label
        Me.lblBottomCopper = New System.Windows.Forms.Label
        Me.lblPlatedDrills = New System.Windows.Forms.Label
        Me.lblTopCopper = New System.Windows.Forms.Label
        Me.lbl4 = New System.Windows.Forms.Label
        Me.lblTopSilkScreen = New System.Windows.Forms.Label
        Me.lbl3 = New System.Windows.Forms.Label
        Me.lblTopSolderMask = New System.Windows.Forms.Label
        Me.lbl2 = New System.Windows.Forms.Label
        Me.lblBottomSolderMask = New System.Windows.Forms.Label
        Me.lbl5 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtRed = New System.Windows.Forms.TextBox
        Me.txtGreen = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtBlue = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.grpSelectedColorDetails = New System.Windows.Forms.GroupBox
        Me.lblRecentColor_13 = New System.Windows.Forms.Label
        Me.lblRecentColor_12 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.lblRecentColor_11 = New System.Windows.Forms.Label
        Me.lblRecentColor_10 = New System.Windows.Forms.Label
        Me.lblRecentColor_9 = New System.Windows.Forms.Label
        Me.lblRecentColor_8 = New System.Windows.Forms.Label
        Me.lblRecentColor_7 = New System.Windows.Forms.Label
        Me.lblRecentColor_6 = New System.Windows.Forms.Label
        Me.lblRecentColor_5 = New System.Windows.Forms.Label
        Me.lblRecentColor_4 = New System.Windows.Forms.Label
        Me.lblRecentColor_3 = New System.Windows.Forms.Label
        Me.lblRecentColor_2 = New System.Windows.Forms.Label
        Me.lblRecentColor_1 = New System.Windows.Forms.Label
        Me.lblRecentColor_0 = New System.Windows.Forms.Label
        Me.lblSelectedColor = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.btnSelectNewColor = New System.Windows.Forms.Button
        Me.grpActions = New System.Windows.Forms.GroupBox
        Me.btnMapSelectedColorToSelectedLayer = New System.Windows.Forms.Button
        Me.btnUseColorsFromOriginalData = New System.Windows.Forms.Button
        Me.TableLayoutPanel1.SuspendLayout()
        Me.pnlLayers.SuspendLayout()
        Me.pnlLayerColors.SuspendLayout()
        Me.pnlLayerNames.SuspendLayout()
        Me.grpSelectedColorDetails.SuspendLayout()
        Me.grpActions.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnOK, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(327, 345)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnOK.Location = New System.Drawing.Point(3, 3)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(67, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(76, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(67, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        '
        'pnlLayers
        '
        Me.pnlLayers.Controls.Add(Me.Label14)
        Me.pnlLayers.Controls.Add(Me.pnlLayerColors)
        Me.pnlLayers.Controls.Add(Me.Label1)
        Me.pnlLayers.Controls.Add(Me.pnlLayerNames)
        Me.pnlLayers.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLayers.Location = New System.Drawing.Point(0, 0)
        Me.pnlLayers.Name = "pnlLayers"
        Me.pnlLayers.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlLayers.Size = New System.Drawing.Size(300, 386)
        Me.pnlLayers.TabIndex = 1
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Label14.Location = New System.Drawing.Point(155, 3)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(127, 25)
        Me.Label14.TabIndex = 3
        Me.Label14.Text = "Layer Colors"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlLayerColors
        '
        Me.pnlLayerColors.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlLayerColors.Controls.Add(Me.lblColor_InternalRouts)
        Me.pnlLayerColors.Controls.Add(Me.lblColor_NonPlatedDrills)
        Me.pnlLayerColors.Controls.Add(Me.lblColor_BoardOutline)
        Me.pnlLayerColors.Controls.Add(Me.lblColor_BottomSilkScreen)
        Me.pnlLayerColors.Controls.Add(Me.lblColor_BottomCopper)
        Me.pnlLayerColors.Controls.Add(Me.lblColor_PlatedDrills)
        Me.pnlLayerColors.Controls.Add(Me.lblColor_TopCopper)
        Me.pnlLayerColors.Controls.Add(Me.lblColor_4)
        Me.pnlLayerColors.Controls.Add(Me.lblColor_TopSilkScreen)
        Me.pnlLayerColors.Controls.Add(Me.lblColor_3)
        Me.pnlLayerColors.Controls.Add(Me.lblColor_TopSolderMask)
        Me.pnlLayerColors.Controls.Add(Me.lblColor_2)
        Me.pnlLayerColors.Controls.Add(Me.lblColor_BottomSolderMask)
        Me.pnlLayerColors.Controls.Add(Me.lblColor_5)
        Me.pnlLayerColors.Location = New System.Drawing.Point(156, 31)
        Me.pnlLayerColors.Name = "pnlLayerColors"
        Me.pnlLayerColors.Size = New System.Drawing.Size(127, 353)
        Me.pnlLayerColors.TabIndex = 2
        '
        'lblColor_InternalRouts
        '
        Me.lblColor_InternalRouts.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblColor_InternalRouts.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblColor_InternalRouts.Location = New System.Drawing.Point(2, 60)
        Me.lblColor_InternalRouts.Name = "lblColor_InternalRouts"
        Me.lblColor_InternalRouts.Size = New System.Drawing.Size(121, 22)
        Me.lblColor_InternalRouts.TabIndex = 24
        Me.lblColor_InternalRouts.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColor_NonPlatedDrills
        '
        Me.lblColor_NonPlatedDrills.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblColor_NonPlatedDrills.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblColor_NonPlatedDrills.Location = New System.Drawing.Point(2, 32)
        Me.lblColor_NonPlatedDrills.Name = "lblColor_NonPlatedDrills"
        Me.lblColor_NonPlatedDrills.Size = New System.Drawing.Size(121, 22)
        Me.lblColor_NonPlatedDrills.TabIndex = 23
        Me.lblColor_NonPlatedDrills.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColor_BoardOutline
        '
        Me.lblColor_BoardOutline.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblColor_BoardOutline.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblColor_BoardOutline.Location = New System.Drawing.Point(2, 88)
        Me.lblColor_BoardOutline.Name = "lblColor_BoardOutline"
        Me.lblColor_BoardOutline.Size = New System.Drawing.Size(121, 22)
        Me.lblColor_BoardOutline.TabIndex = 22
        Me.lblColor_BoardOutline.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColor_BottomSilkScreen
        '
        Me.lblColor_BottomSilkScreen.BackColor = System.Drawing.Color.White
        Me.lblColor_BottomSilkScreen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblColor_BottomSilkScreen.Location = New System.Drawing.Point(3, 328)
        Me.lblColor_BottomSilkScreen.Name = "lblColor_BottomSilkScreen"
        Me.lblColor_BottomSilkScreen.Size = New System.Drawing.Size(121, 22)
        Me.lblColor_BottomSilkScreen.TabIndex = 20
        Me.lblColor_BottomSilkScreen.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColor_BottomCopper
        '
        Me.lblColor_BottomCopper.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblColor_BottomCopper.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblColor_BottomCopper.Location = New System.Drawing.Point(3, 282)
        Me.lblColor_BottomCopper.Name = "lblColor_BottomCopper"
        Me.lblColor_BottomCopper.Size = New System.Drawing.Size(121, 22)
        Me.lblColor_BottomCopper.TabIndex = 18
        Me.lblColor_BottomCopper.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColor_PlatedDrills
        '
        Me.lblColor_PlatedDrills.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblColor_PlatedDrills.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblColor_PlatedDrills.Location = New System.Drawing.Point(2, 4)
        Me.lblColor_PlatedDrills.Name = "lblColor_PlatedDrills"
        Me.lblColor_PlatedDrills.Size = New System.Drawing.Size(121, 22)
        Me.lblColor_PlatedDrills.TabIndex = 21
        Me.lblColor_PlatedDrills.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColor_TopCopper
        '
        Me.lblColor_TopCopper.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblColor_TopCopper.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblColor_TopCopper.Location = New System.Drawing.Point(2, 167)
        Me.lblColor_TopCopper.Name = "lblColor_TopCopper"
        Me.lblColor_TopCopper.Size = New System.Drawing.Size(121, 22)
        Me.lblColor_TopCopper.TabIndex = 13
        Me.lblColor_TopCopper.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColor_4
        '
        Me.lblColor_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblColor_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblColor_4.Location = New System.Drawing.Point(3, 236)
        Me.lblColor_4.Name = "lblColor_4"
        Me.lblColor_4.Size = New System.Drawing.Size(121, 22)
        Me.lblColor_4.TabIndex = 16
        Me.lblColor_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColor_TopSilkScreen
        '
        Me.lblColor_TopSilkScreen.BackColor = System.Drawing.Color.White
        Me.lblColor_TopSilkScreen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblColor_TopSilkScreen.Location = New System.Drawing.Point(2, 121)
        Me.lblColor_TopSilkScreen.Name = "lblColor_TopSilkScreen"
        Me.lblColor_TopSilkScreen.Size = New System.Drawing.Size(121, 22)
        Me.lblColor_TopSilkScreen.TabIndex = 11
        Me.lblColor_TopSilkScreen.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColor_3
        '
        Me.lblColor_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblColor_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblColor_3.Location = New System.Drawing.Point(3, 213)
        Me.lblColor_3.Name = "lblColor_3"
        Me.lblColor_3.Size = New System.Drawing.Size(121, 22)
        Me.lblColor_3.TabIndex = 15
        Me.lblColor_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColor_TopSolderMask
        '
        Me.lblColor_TopSolderMask.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblColor_TopSolderMask.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblColor_TopSolderMask.Location = New System.Drawing.Point(2, 144)
        Me.lblColor_TopSolderMask.Name = "lblColor_TopSolderMask"
        Me.lblColor_TopSolderMask.Size = New System.Drawing.Size(121, 22)
        Me.lblColor_TopSolderMask.TabIndex = 12
        Me.lblColor_TopSolderMask.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColor_2
        '
        Me.lblColor_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblColor_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblColor_2.Location = New System.Drawing.Point(3, 190)
        Me.lblColor_2.Name = "lblColor_2"
        Me.lblColor_2.Size = New System.Drawing.Size(121, 22)
        Me.lblColor_2.TabIndex = 14
        Me.lblColor_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColor_BottomSolderMask
        '
        Me.lblColor_BottomSolderMask.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblColor_BottomSolderMask.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblColor_BottomSolderMask.Location = New System.Drawing.Point(3, 305)
        Me.lblColor_BottomSolderMask.Name = "lblColor_BottomSolderMask"
        Me.lblColor_BottomSolderMask.Size = New System.Drawing.Size(121, 22)
        Me.lblColor_BottomSolderMask.TabIndex = 19
        Me.lblColor_BottomSolderMask.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColor_5
        '
        Me.lblColor_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblColor_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblColor_5.Location = New System.Drawing.Point(3, 259)
        Me.lblColor_5.Name = "lblColor_5"
        Me.lblColor_5.Size = New System.Drawing.Size(121, 22)
        Me.lblColor_5.TabIndex = 17
        Me.lblColor_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Label1.Location = New System.Drawing.Point(21, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(132, 25)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Layer Names"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlLayerNames
        '
        Me.pnlLayerNames.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlLayerNames.Controls.Add(Me.lblInternalRouts)
        Me.pnlLayerNames.Controls.Add(Me.lblNonPlatedDrills)
        Me.pnlLayerNames.Controls.Add(Me.lblBoardOutline)
        Me.pnlLayerNames.Controls.Add(Me.lblBottomSilkScreen)
        Me.pnlLayerNames.Controls.Add(Me.lblBottomCopper)
        Me.pnlLayerNames.Controls.Add(Me.lblPlatedDrills)
        Me.pnlLayerNames.Controls.Add(Me.lblTopCopper)
        Me.pnlLayerNames.Controls.Add(Me.lbl4)
        Me.pnlLayerNames.Controls.Add(Me.lblTopSilkScreen)
        Me.pnlLayerNames.Controls.Add(Me.lbl3)
        Me.pnlLayerNames.Controls.Add(Me.lblTopSolderMask)
        Me.pnlLayerNames.Controls.Add(Me.lbl2)
        Me.pnlLayerNames.Controls.Add(Me.lblBottomSolderMask)
        Me.pnlLayerNames.Controls.Add(Me.lbl5)
        Me.pnlLayerNames.Location = New System.Drawing.Point(21, 31)
        Me.pnlLayerNames.Name = "pnlLayerNames"
        Me.pnlLayerNames.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.pnlLayerNames.Size = New System.Drawing.Size(132, 353)
        Me.pnlLayerNames.TabIndex = 0
        '
        'lblInternalRouts
        '
        Me.lblInternalRouts.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lblInternalRouts.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInternalRouts.Location = New System.Drawing.Point(4, 60)
        Me.lblInternalRouts.Name = "lblInternalRouts"
        Me.lblInternalRouts.Size = New System.Drawing.Size(124, 22)
        Me.lblInternalRouts.TabIndex = 24
        Me.lblInternalRouts.Text = "Internal Routs"
        Me.lblInternalRouts.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNonPlatedDrills
        '
        Me.lblNonPlatedDrills.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lblNonPlatedDrills.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNonPlatedDrills.Location = New System.Drawing.Point(3, 32)
        Me.lblNonPlatedDrills.Name = "lblNonPlatedDrills"
        Me.lblNonPlatedDrills.Size = New System.Drawing.Size(124, 22)
        Me.lblNonPlatedDrills.TabIndex = 23
        Me.lblNonPlatedDrills.Text = "NonPlated Drills"
        Me.lblNonPlatedDrills.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBoardOutline
        '
        Me.lblBoardOutline.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lblBoardOutline.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBoardOutline.Location = New System.Drawing.Point(3, 88)
        Me.lblBoardOutline.Name = "lblBoardOutline"
        Me.lblBoardOutline.Size = New System.Drawing.Size(124, 22)
        Me.lblBoardOutline.TabIndex = 22
        Me.lblBoardOutline.Text = "Board Outline"
        Me.lblBoardOutline.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBottomSilkScreen
        '
        Me.lblBottomSilkScreen.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lblBottomSilkScreen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBottomSilkScreen.Location = New System.Drawing.Point(5, 328)
        Me.lblBottomSilkScreen.Name = "lblBottomSilkScreen"
        Me.lblBottomSilkScreen.Size = New System.Drawing.Size(124, 22)
        Me.lblBottomSilkScreen.TabIndex = 20
        Me.lblBottomSilkScreen.Text = "Bottom Silk Screen"
        Me.lblBottomSilkScreen.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBottomCopper
        '
        Me.lblBottomCopper.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lblBottomCopper.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBottomCopper.Location = New System.Drawing.Point(5, 282)
        Me.lblBottomCopper.Name = "lblBottomCopper"
        Me.lblBottomCopper.Size = New System.Drawing.Size(124, 22)
        Me.lblBottomCopper.TabIndex = 18
        Me.lblBottomCopper.Text = "Bottom Copper"
        Me.lblBottomCopper.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPlatedDrills
        '
        Me.lblPlatedDrills.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lblPlatedDrills.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPlatedDrills.Location = New System.Drawing.Point(3, 4)
        Me.lblPlatedDrills.Name = "lblPlatedDrills"
        Me.lblPlatedDrills.Size = New System.Drawing.Size(124, 22)
        Me.lblPlatedDrills.TabIndex = 21
        Me.lblPlatedDrills.Text = "Plated Drills"
        Me.lblPlatedDrills.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTopCopper
        '
        Me.lblTopCopper.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lblTopCopper.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTopCopper.Location = New System.Drawing.Point(4, 167)
        Me.lblTopCopper.Name = "lblTopCopper"
        Me.lblTopCopper.Size = New System.Drawing.Size(124, 22)
        Me.lblTopCopper.TabIndex = 13
        Me.lblTopCopper.Text = "Top Copper"
        Me.lblTopCopper.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl4
        '
        Me.lbl4.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lbl4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl4.Location = New System.Drawing.Point(5, 236)
        Me.lbl4.Name = "lbl4"
        Me.lbl4.Size = New System.Drawing.Size(124, 22)
        Me.lbl4.TabIndex = 16
        Me.lbl4.Text = "4"
        Me.lbl4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTopSilkScreen
        '
        Me.lblTopSilkScreen.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lblTopSilkScreen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTopSilkScreen.Location = New System.Drawing.Point(4, 121)
        Me.lblTopSilkScreen.Name = "lblTopSilkScreen"
        Me.lblTopSilkScreen.Size = New System.Drawing.Size(124, 22)
        Me.lblTopSilkScreen.TabIndex = 11
        Me.lblTopSilkScreen.Text = "Top Silk Screen"
        Me.lblTopSilkScreen.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl3
        '
        Me.lbl3.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lbl3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl3.Location = New System.Drawing.Point(5, 213)
        Me.lbl3.Name = "lbl3"
        Me.lbl3.Size = New System.Drawing.Size(124, 22)
        Me.lbl3.TabIndex = 15
        Me.lbl3.Text = "3"
        Me.lbl3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTopSolderMask
        '
        Me.lblTopSolderMask.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lblTopSolderMask.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTopSolderMask.Location = New System.Drawing.Point(4, 144)
        Me.lblTopSolderMask.Name = "lblTopSolderMask"
        Me.lblTopSolderMask.Size = New System.Drawing.Size(124, 22)
        Me.lblTopSolderMask.TabIndex = 12
        Me.lblTopSolderMask.Text = "Top Solder Mask"
        Me.lblTopSolderMask.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl2
        '
        Me.lbl2.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lbl2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl2.Location = New System.Drawing.Point(5, 190)
        Me.lbl2.Name = "lbl2"
        Me.lbl2.Size = New System.Drawing.Size(124, 22)
        Me.lbl2.TabIndex = 14
        Me.lbl2.Text = "2"
        Me.lbl2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBottomSolderMask
        '
        Me.lblBottomSolderMask.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lblBottomSolderMask.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBottomSolderMask.Location = New System.Drawing.Point(5, 305)
        Me.lblBottomSolderMask.Name = "lblBottomSolderMask"
        Me.lblBottomSolderMask.Size = New System.Drawing.Size(124, 22)
        Me.lblBottomSolderMask.TabIndex = 19
        Me.lblBottomSolderMask.Text = "Bottom Solder Mask"
        Me.lblBottomSolderMask.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl5
        '
        Me.lbl5.BackColor = System.Drawing.SystemColors.ControlLight
        Me.lbl5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl5.Location = New System.Drawing.Point(5, 259)
        Me.lbl5.Name = "lbl5"
        Me.lbl5.Size = New System.Drawing.Size(124, 22)
        Me.lbl5.TabIndex = 17
        Me.lbl5.Text = "5"
        Me.lbl5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Label2.Location = New System.Drawing.Point(11, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 25)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Red"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtRed
        '
        Me.txtRed.Location = New System.Drawing.Point(11, 47)
        Me.txtRed.Name = "txtRed"
        Me.txtRed.Size = New System.Drawing.Size(48, 20)
        Me.txtRed.TabIndex = 3
        Me.txtRed.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtGreen
        '
        Me.txtGreen.Location = New System.Drawing.Point(65, 47)
        Me.txtGreen.Name = "txtGreen"
        Me.txtGreen.Size = New System.Drawing.Size(48, 20)
        Me.txtGreen.TabIndex = 5
        Me.txtGreen.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Label3.Location = New System.Drawing.Point(65, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 25)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Green"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtBlue
        '
        Me.txtBlue.Location = New System.Drawing.Point(119, 47)
        Me.txtBlue.Name = "txtBlue"
        Me.txtBlue.Size = New System.Drawing.Size(48, 20)
        Me.txtBlue.TabIndex = 7
        Me.txtBlue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Label4.Location = New System.Drawing.Point(119, 19)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 25)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Blue"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpSelectedColorDetails
        '
        Me.grpSelectedColorDetails.Controls.Add(Me.lblRecentColor_13)
        Me.grpSelectedColorDetails.Controls.Add(Me.lblRecentColor_12)
        Me.grpSelectedColorDetails.Controls.Add(Me.Label18)
        Me.grpSelectedColorDetails.Controls.Add(Me.lblRecentColor_11)
        Me.grpSelectedColorDetails.Controls.Add(Me.lblRecentColor_10)
        Me.grpSelectedColorDetails.Controls.Add(Me.lblRecentColor_9)
        Me.grpSelectedColorDetails.Controls.Add(Me.lblRecentColor_8)
        Me.grpSelectedColorDetails.Controls.Add(Me.lblRecentColor_7)
        Me.grpSelectedColorDetails.Controls.Add(Me.lblRecentColor_6)
        Me.grpSelectedColorDetails.Controls.Add(Me.lblRecentColor_5)
        Me.grpSelectedColorDetails.Controls.Add(Me.lblRecentColor_4)
        Me.grpSelectedColorDetails.Controls.Add(Me.lblRecentColor_3)
        Me.grpSelectedColorDetails.Controls.Add(Me.lblRecentColor_2)
        Me.grpSelectedColorDetails.Controls.Add(Me.lblRecentColor_1)
        Me.grpSelectedColorDetails.Controls.Add(Me.lblRecentColor_0)
        Me.grpSelectedColorDetails.Controls.Add(Me.lblSelectedColor)
        Me.grpSelectedColorDetails.Controls.Add(Me.Label5)
        Me.grpSelectedColorDetails.Controls.Add(Me.txtGreen)
        Me.grpSelectedColorDetails.Controls.Add(Me.txtBlue)
        Me.grpSelectedColorDetails.Controls.Add(Me.Label2)
        Me.grpSelectedColorDetails.Controls.Add(Me.Label4)
        Me.grpSelectedColorDetails.Controls.Add(Me.txtRed)
        Me.grpSelectedColorDetails.Controls.Add(Me.Label3)
        Me.grpSelectedColorDetails.Location = New System.Drawing.Point(302, 3)
        Me.grpSelectedColorDetails.Name = "grpSelectedColorDetails"
        Me.grpSelectedColorDetails.Size = New System.Drawing.Size(178, 198)
        Me.grpSelectedColorDetails.TabIndex = 8
        Me.grpSelectedColorDetails.TabStop = False
        Me.grpSelectedColorDetails.Text = "Selected Color Details"
        '
        'lblRecentColor_13
        '
        Me.lblRecentColor_13.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblRecentColor_13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRecentColor_13.Location = New System.Drawing.Point(150, 170)
        Me.lblRecentColor_13.Name = "lblRecentColor_13"
        Me.lblRecentColor_13.Size = New System.Drawing.Size(22, 22)
        Me.lblRecentColor_13.TabIndex = 24
        '
        'lblRecentColor_12
        '
        Me.lblRecentColor_12.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblRecentColor_12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRecentColor_12.Location = New System.Drawing.Point(126, 170)
        Me.lblRecentColor_12.Name = "lblRecentColor_12"
        Me.lblRecentColor_12.Size = New System.Drawing.Size(22, 22)
        Me.lblRecentColor_12.TabIndex = 23
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(10, 122)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(121, 13)
        Me.Label18.TabIndex = 22
        Me.Label18.Text = "Recent Color Selections"
        '
        'lblRecentColor_11
        '
        Me.lblRecentColor_11.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblRecentColor_11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRecentColor_11.Location = New System.Drawing.Point(102, 170)
        Me.lblRecentColor_11.Name = "lblRecentColor_11"
        Me.lblRecentColor_11.Size = New System.Drawing.Size(22, 22)
        Me.lblRecentColor_11.TabIndex = 21
        '
        'lblRecentColor_10
        '
        Me.lblRecentColor_10.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblRecentColor_10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRecentColor_10.Location = New System.Drawing.Point(78, 170)
        Me.lblRecentColor_10.Name = "lblRecentColor_10"
        Me.lblRecentColor_10.Size = New System.Drawing.Size(22, 22)
        Me.lblRecentColor_10.TabIndex = 20
        '
        'lblRecentColor_9
        '
        Me.lblRecentColor_9.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblRecentColor_9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRecentColor_9.Location = New System.Drawing.Point(54, 170)
        Me.lblRecentColor_9.Name = "lblRecentColor_9"
        Me.lblRecentColor_9.Size = New System.Drawing.Size(22, 22)
        Me.lblRecentColor_9.TabIndex = 19
        '
        'lblRecentColor_8
        '
        Me.lblRecentColor_8.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblRecentColor_8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRecentColor_8.Location = New System.Drawing.Point(30, 170)
        Me.lblRecentColor_8.Name = "lblRecentColor_8"
        Me.lblRecentColor_8.Size = New System.Drawing.Size(22, 22)
        Me.lblRecentColor_8.TabIndex = 18
        '
        'lblRecentColor_7
        '
        Me.lblRecentColor_7.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblRecentColor_7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRecentColor_7.Location = New System.Drawing.Point(6, 170)
        Me.lblRecentColor_7.Name = "lblRecentColor_7"
        Me.lblRecentColor_7.Size = New System.Drawing.Size(22, 22)
        Me.lblRecentColor_7.TabIndex = 17
        '
        'lblRecentColor_6
        '
        Me.lblRecentColor_6.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblRecentColor_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRecentColor_6.Location = New System.Drawing.Point(150, 144)
        Me.lblRecentColor_6.Name = "lblRecentColor_6"
        Me.lblRecentColor_6.Size = New System.Drawing.Size(22, 22)
        Me.lblRecentColor_6.TabIndex = 16
        '
        'lblRecentColor_5
        '
        Me.lblRecentColor_5.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblRecentColor_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRecentColor_5.Location = New System.Drawing.Point(126, 144)
        Me.lblRecentColor_5.Name = "lblRecentColor_5"
        Me.lblRecentColor_5.Size = New System.Drawing.Size(22, 22)
        Me.lblRecentColor_5.TabIndex = 15
        '
        'lblRecentColor_4
        '
        Me.lblRecentColor_4.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblRecentColor_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRecentColor_4.Location = New System.Drawing.Point(102, 144)
        Me.lblRecentColor_4.Name = "lblRecentColor_4"
        Me.lblRecentColor_4.Size = New System.Drawing.Size(22, 22)
        Me.lblRecentColor_4.TabIndex = 14
        '
        'lblRecentColor_3
        '
        Me.lblRecentColor_3.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblRecentColor_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRecentColor_3.Location = New System.Drawing.Point(78, 144)
        Me.lblRecentColor_3.Name = "lblRecentColor_3"
        Me.lblRecentColor_3.Size = New System.Drawing.Size(22, 22)
        Me.lblRecentColor_3.TabIndex = 13
        '
        'lblRecentColor_2
        '
        Me.lblRecentColor_2.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblRecentColor_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRecentColor_2.Location = New System.Drawing.Point(54, 144)
        Me.lblRecentColor_2.Name = "lblRecentColor_2"
        Me.lblRecentColor_2.Size = New System.Drawing.Size(22, 22)
        Me.lblRecentColor_2.TabIndex = 12
        '
        'lblRecentColor_1
        '
        Me.lblRecentColor_1.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblRecentColor_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRecentColor_1.Location = New System.Drawing.Point(30, 144)
        Me.lblRecentColor_1.Name = "lblRecentColor_1"
        Me.lblRecentColor_1.Size = New System.Drawing.Size(22, 22)
        Me.lblRecentColor_1.TabIndex = 11
        '
        'lblRecentColor_0
        '
        Me.lblRecentColor_0.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblRecentColor_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRecentColor_0.Location = New System.Drawing.Point(6, 144)
        Me.lblRecentColor_0.Name = "lblRecentColor_0"
        Me.lblRecentColor_0.Size = New System.Drawing.Size(22, 22)
        Me.lblRecentColor_0.TabIndex = 10
        '
        'lblSelectedColor
        '
        Me.lblSelectedColor.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblSelectedColor.Location = New System.Drawing.Point(13, 89)
        Me.lblSelectedColor.Name = "lblSelectedColor"
        Me.lblSelectedColor.Size = New System.Drawing.Size(156, 28)
        Me.lblSelectedColor.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(11, 72)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(76, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Selected Color"
        '
        'btnSelectNewColor
        '
        Me.btnSelectNewColor.Location = New System.Drawing.Point(25, 19)
        Me.btnSelectNewColor.Name = "btnSelectNewColor"
        Me.btnSelectNewColor.Size = New System.Drawing.Size(146, 23)
        Me.btnSelectNewColor.TabIndex = 10
        Me.btnSelectNewColor.Text = "&Select New Color"
        Me.btnSelectNewColor.UseVisualStyleBackColor = True
        '
        'grpActions
        '
        Me.grpActions.Controls.Add(Me.btnMapSelectedColorToSelectedLayer)
        Me.grpActions.Controls.Add(Me.btnUseColorsFromOriginalData)
        Me.grpActions.Controls.Add(Me.btnSelectNewColor)
        Me.grpActions.Location = New System.Drawing.Point(302, 207)
        Me.grpActions.Name = "grpActions"
        Me.grpActions.Size = New System.Drawing.Size(178, 132)
        Me.grpActions.TabIndex = 9
        Me.grpActions.TabStop = False
        Me.grpActions.Text = "Actions"
        '
        'btnMapSelectedColorToSelectedLayer
        '
        Me.btnMapSelectedColorToSelectedLayer.Location = New System.Drawing.Point(25, 48)
        Me.btnMapSelectedColorToSelectedLayer.Name = "btnMapSelectedColorToSelectedLayer"
        Me.btnMapSelectedColorToSelectedLayer.Size = New System.Drawing.Size(146, 35)
        Me.btnMapSelectedColorToSelectedLayer.TabIndex = 12
        Me.btnMapSelectedColorToSelectedLayer.Text = "&Map Selected Color" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To Selected Layer"
        Me.btnMapSelectedColorToSelectedLayer.UseVisualStyleBackColor = True
        '
        'btnUseColorsFromOriginalData
        '
        Me.btnUseColorsFromOriginalData.Location = New System.Drawing.Point(26, 89)
        Me.btnUseColorsFromOriginalData.Name = "btnUseColorsFromOriginalData"
        Me.btnUseColorsFromOriginalData.Size = New System.Drawing.Size(146, 35)
        Me.btnUseColorsFromOriginalData.TabIndex = 11
        Me.btnUseColorsFromOriginalData.Text = "&Use Colors From" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Original Data File"
        Me.btnUseColorsFromOriginalData.UseVisualStyleBackColor = True
        '
        'ColorPreferences
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(485, 386)
        Me.Controls.Add(Me.grpActions)
        Me.Controls.Add(Me.grpSelectedColorDetails)
        Me.Controls.Add(Me.pnlLayers)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ColorPreferences"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Setup Color Preferences"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.pnlLayers.ResumeLayout(False)
        Me.pnlLayerColors.ResumeLayout(False)
        Me.pnlLayerNames.ResumeLayout(False)
        Me.grpSelectedColorDetails.ResumeLayout(False)
        Me.grpSelectedColorDetails.PerformLayout()
        Me.grpActions.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents pnlLayers As System.Windows.Forms.Panel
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
    Friend WithEvents lblBoardOutline As System.Windows.Forms.Label
    Friend WithEvents lblPlatedDrills As System.Windows.Forms.Label
    Friend WithEvents pnlLayerColors As System.Windows.Forms.Panel
    Friend WithEvents lblColor_BoardOutline As System.Windows.Forms.Label
    Friend WithEvents lblColor_BottomSilkScreen As System.Windows.Forms.Label
    Friend WithEvents lblColor_BottomCopper As System.Windows.Forms.Label
    Friend WithEvents lblColor_PlatedDrills As System.Windows.Forms.Label
    Friend WithEvents lblColor_TopCopper As System.Windows.Forms.Label
    Friend WithEvents lblColor_4 As System.Windows.Forms.Label
    Friend WithEvents lblColor_TopSilkScreen As System.Windows.Forms.Label
    Friend WithEvents lblColor_3 As System.Windows.Forms.Label
    Friend WithEvents lblColor_TopSolderMask As System.Windows.Forms.Label
    Friend WithEvents lblColor_2 As System.Windows.Forms.Label
    Friend WithEvents lblColor_BottomSolderMask As System.Windows.Forms.Label
    Friend WithEvents lblColor_5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlLayerNames As System.Windows.Forms.Panel
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtRed As System.Windows.Forms.TextBox
    Friend WithEvents txtGreen As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtBlue As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents grpSelectedColorDetails As System.Windows.Forms.GroupBox
    Friend WithEvents btnSelectNewColor As System.Windows.Forms.Button
    Friend WithEvents lblSelectedColor As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents grpActions As System.Windows.Forms.GroupBox
    Friend WithEvents btnMapSelectedColorToSelectedLayer As System.Windows.Forms.Button
    Friend WithEvents btnUseColorsFromOriginalData As System.Windows.Forms.Button
    Friend WithEvents lblRecentColor_4 As System.Windows.Forms.Label
    Friend WithEvents lblRecentColor_3 As System.Windows.Forms.Label
    Friend WithEvents lblRecentColor_2 As System.Windows.Forms.Label
    Friend WithEvents lblRecentColor_1 As System.Windows.Forms.Label
    Friend WithEvents lblRecentColor_0 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lblRecentColor_11 As System.Windows.Forms.Label
    Friend WithEvents lblRecentColor_10 As System.Windows.Forms.Label
    Friend WithEvents lblRecentColor_9 As System.Windows.Forms.Label
    Friend WithEvents lblRecentColor_8 As System.Windows.Forms.Label
    Friend WithEvents lblRecentColor_7 As System.Windows.Forms.Label
    Friend WithEvents lblRecentColor_6 As System.Windows.Forms.Label
    Friend WithEvents lblRecentColor_5 As System.Windows.Forms.Label
    Friend WithEvents lblNonPlatedDrills As System.Windows.Forms.Label
    Friend WithEvents lblInternalRouts As System.Windows.Forms.Label
    Friend WithEvents lblColor_InternalRouts As System.Windows.Forms.Label
    Friend WithEvents lblColor_NonPlatedDrills As System.Windows.Forms.Label
    Friend WithEvents lblRecentColor_13 As System.Windows.Forms.Label
    Friend WithEvents lblRecentColor_12 As System.Windows.Forms.Label
End Class
