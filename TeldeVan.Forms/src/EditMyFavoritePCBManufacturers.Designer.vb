<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditMyFavoritePCBManufacturers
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EditMyFavoritePCBManufacturers))
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.txtReplaceFavoriteWithThis = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtMySelectedFavorite = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grpMyCurrentFavorites = New System.Windows.Forms.GroupBox()
        Me.pnlMyFavoritePCBManufacturers = New System.Windows.Forms.Panel()
        Me.btnRemoveFavorite = New System.Windows.Forms.Button()
        Me.btnAddNewFavorite = New System.Windows.Forms.Button()
        Me.btnReplaceFavoriteFromList = New System.Windows.Forms.Button()
        Me.lblPBOX2 = New System.Windows.Forms.Label()
        Me.lblPBOX1 = New System.Windows.Forms.Label()
        Me.lblPBOX0 = New System.Windows.Forms.Label()
        Me.pboxMyFavoritePCBManufacturer_2 = New System.Windows.Forms.PictureBox()
        Me.pboxMyFavoritePCBManufacturer_1 = New System.Windows.Forms.PictureBox()
        Me.pboxMyFavoritePCBManufacturer_0 = New System.Windows.Forms.PictureBox()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.grpEZPCBQuotePartners = New System.Windows.Forms.GroupBox()
        Me.pnlTreeViews = New System.Windows.Forms.Panel()
        Me.pnlFavoriteVendors_Unlisted = New System.Windows.Forms.Panel()
        Me.pnlUnlistedPartners = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.pnlFavoriteVendors_Classic = New System.Windows.Forms.Panel()
        Me.pnlClassicPartners = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pnlFavoriteVendors_Elite = New System.Windows.Forms.Panel()
        Me.pnlElitePartners = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnDeleteSelectedUnlistedMFG = New System.Windows.Forms.Button()
        Me.pnlTop.SuspendLayout()
        Me.grpMyCurrentFavorites.SuspendLayout()
        Me.pnlMyFavoritePCBManufacturers.SuspendLayout()
        CType(Me.pboxMyFavoritePCBManufacturer_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pboxMyFavoritePCBManufacturer_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pboxMyFavoritePCBManufacturer_0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBottom.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Me.grpEZPCBQuotePartners.SuspendLayout()
        Me.pnlTreeViews.SuspendLayout()
        Me.pnlFavoriteVendors_Unlisted.SuspendLayout()
        Me.pnlFavoriteVendors_Classic.SuspendLayout()
        Me.pnlFavoriteVendors_Elite.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.txtReplaceFavoriteWithThis)
        Me.pnlTop.Controls.Add(Me.Label6)
        Me.pnlTop.Controls.Add(Me.txtMySelectedFavorite)
        Me.pnlTop.Controls.Add(Me.Label5)
        Me.pnlTop.Controls.Add(Me.Label1)
        Me.pnlTop.Controls.Add(Me.grpMyCurrentFavorites)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlTop.Size = New System.Drawing.Size(714, 350)
        Me.pnlTop.TabIndex = 0
        '
        'txtReplaceFavoriteWithThis
        '
        Me.txtReplaceFavoriteWithThis.BackColor = System.Drawing.Color.LightBlue
        Me.txtReplaceFavoriteWithThis.ForeColor = System.Drawing.Color.DarkRed
        Me.txtReplaceFavoriteWithThis.Location = New System.Drawing.Point(483, 181)
        Me.txtReplaceFavoriteWithThis.Name = "txtReplaceFavoriteWithThis"
        Me.txtReplaceFavoriteWithThis.ReadOnly = True
        Me.txtReplaceFavoriteWithThis.Size = New System.Drawing.Size(215, 20)
        Me.txtReplaceFavoriteWithThis.TabIndex = 6
        Me.txtReplaceFavoriteWithThis.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(481, 165)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(181, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Replace Selected Favorite With This"
        '
        'txtMySelectedFavorite
        '
        Me.txtMySelectedFavorite.BackColor = System.Drawing.Color.LightBlue
        Me.txtMySelectedFavorite.ForeColor = System.Drawing.Color.DarkRed
        Me.txtMySelectedFavorite.Location = New System.Drawing.Point(483, 141)
        Me.txtMySelectedFavorite.Name = "txtMySelectedFavorite"
        Me.txtMySelectedFavorite.ReadOnly = True
        Me.txtMySelectedFavorite.Size = New System.Drawing.Size(215, 20)
        Me.txtMySelectedFavorite.TabIndex = 4
        Me.txtMySelectedFavorite.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(481, 125)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(107, 13)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "My Selected Favorite"
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label1.ForeColor = System.Drawing.Color.DarkRed
        Me.Label1.Location = New System.Drawing.Point(10, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(467, 197)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = resources.GetString("Label1.Text")
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpMyCurrentFavorites
        '
        Me.grpMyCurrentFavorites.Controls.Add(Me.pnlMyFavoritePCBManufacturers)
        Me.grpMyCurrentFavorites.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.grpMyCurrentFavorites.Location = New System.Drawing.Point(10, 207)
        Me.grpMyCurrentFavorites.Name = "grpMyCurrentFavorites"
        Me.grpMyCurrentFavorites.Size = New System.Drawing.Size(694, 133)
        Me.grpMyCurrentFavorites.TabIndex = 0
        Me.grpMyCurrentFavorites.TabStop = False
        Me.grpMyCurrentFavorites.Text = "My Current Favorites"
        '
        'pnlMyFavoritePCBManufacturers
        '
        Me.pnlMyFavoritePCBManufacturers.Controls.Add(Me.btnDeleteSelectedUnlistedMFG)
        Me.pnlMyFavoritePCBManufacturers.Controls.Add(Me.btnRemoveFavorite)
        Me.pnlMyFavoritePCBManufacturers.Controls.Add(Me.btnAddNewFavorite)
        Me.pnlMyFavoritePCBManufacturers.Controls.Add(Me.btnReplaceFavoriteFromList)
        Me.pnlMyFavoritePCBManufacturers.Controls.Add(Me.lblPBOX2)
        Me.pnlMyFavoritePCBManufacturers.Controls.Add(Me.lblPBOX1)
        Me.pnlMyFavoritePCBManufacturers.Controls.Add(Me.lblPBOX0)
        Me.pnlMyFavoritePCBManufacturers.Controls.Add(Me.pboxMyFavoritePCBManufacturer_2)
        Me.pnlMyFavoritePCBManufacturers.Controls.Add(Me.pboxMyFavoritePCBManufacturer_1)
        Me.pnlMyFavoritePCBManufacturers.Controls.Add(Me.pboxMyFavoritePCBManufacturer_0)
        Me.pnlMyFavoritePCBManufacturers.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMyFavoritePCBManufacturers.Location = New System.Drawing.Point(3, 16)
        Me.pnlMyFavoritePCBManufacturers.Name = "pnlMyFavoritePCBManufacturers"
        Me.pnlMyFavoritePCBManufacturers.Padding = New System.Windows.Forms.Padding(3)
        Me.pnlMyFavoritePCBManufacturers.Size = New System.Drawing.Size(688, 114)
        Me.pnlMyFavoritePCBManufacturers.TabIndex = 1
        '
        'btnRemoveFavorite
        '
        Me.btnRemoveFavorite.Location = New System.Drawing.Point(470, 58)
        Me.btnRemoveFavorite.Name = "btnRemoveFavorite"
        Me.btnRemoveFavorite.Size = New System.Drawing.Size(199, 23)
        Me.btnRemoveFavorite.TabIndex = 0
        Me.btnRemoveFavorite.Text = "&Remove Favorite"
        Me.btnRemoveFavorite.UseVisualStyleBackColor = True
        '
        'btnAddNewFavorite
        '
        Me.btnAddNewFavorite.Location = New System.Drawing.Point(470, 31)
        Me.btnAddNewFavorite.Name = "btnAddNewFavorite"
        Me.btnAddNewFavorite.Size = New System.Drawing.Size(199, 23)
        Me.btnAddNewFavorite.TabIndex = 2
        Me.btnAddNewFavorite.Text = "Add &New Favorite"
        Me.btnAddNewFavorite.UseVisualStyleBackColor = True
        '
        'btnReplaceFavoriteFromList
        '
        Me.btnReplaceFavoriteFromList.Location = New System.Drawing.Point(470, 4)
        Me.btnReplaceFavoriteFromList.Name = "btnReplaceFavoriteFromList"
        Me.btnReplaceFavoriteFromList.Size = New System.Drawing.Size(199, 23)
        Me.btnReplaceFavoriteFromList.TabIndex = 1
        Me.btnReplaceFavoriteFromList.Text = "Replace Favorite From &List"
        Me.btnReplaceFavoriteFromList.UseVisualStyleBackColor = True
        '
        'lblPBOX2
        '
        Me.lblPBOX2.BackColor = System.Drawing.Color.Transparent
        Me.lblPBOX2.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblPBOX2.Location = New System.Drawing.Point(283, 51)
        Me.lblPBOX2.Name = "lblPBOX2"
        Me.lblPBOX2.Size = New System.Drawing.Size(130, 22)
        Me.lblPBOX2.TabIndex = 3
        Me.lblPBOX2.Text = "Label7"
        Me.lblPBOX2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblPBOX1
        '
        Me.lblPBOX1.BackColor = System.Drawing.Color.Transparent
        Me.lblPBOX1.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblPBOX1.Location = New System.Drawing.Point(145, 50)
        Me.lblPBOX1.Name = "lblPBOX1"
        Me.lblPBOX1.Size = New System.Drawing.Size(130, 23)
        Me.lblPBOX1.TabIndex = 4
        Me.lblPBOX1.Text = "Label7"
        Me.lblPBOX1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblPBOX0
        '
        Me.lblPBOX0.BackColor = System.Drawing.Color.Transparent
        Me.lblPBOX0.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblPBOX0.Location = New System.Drawing.Point(6, 50)
        Me.lblPBOX0.Name = "lblPBOX0"
        Me.lblPBOX0.Size = New System.Drawing.Size(130, 23)
        Me.lblPBOX0.TabIndex = 5
        Me.lblPBOX0.Text = "Label7"
        Me.lblPBOX0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pboxMyFavoritePCBManufacturer_2
        '
        Me.pboxMyFavoritePCBManufacturer_2.Image = CType(resources.GetObject("pboxMyFavoritePCBManufacturer_2.Image"), System.Drawing.Image)
        Me.pboxMyFavoritePCBManufacturer_2.Location = New System.Drawing.Point(284, 3)
        Me.pboxMyFavoritePCBManufacturer_2.Name = "pboxMyFavoritePCBManufacturer_2"
        Me.pboxMyFavoritePCBManufacturer_2.Size = New System.Drawing.Size(130, 70)
        Me.pboxMyFavoritePCBManufacturer_2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pboxMyFavoritePCBManufacturer_2.TabIndex = 2
        Me.pboxMyFavoritePCBManufacturer_2.TabStop = False
        '
        'pboxMyFavoritePCBManufacturer_1
        '
        Me.pboxMyFavoritePCBManufacturer_1.Image = CType(resources.GetObject("pboxMyFavoritePCBManufacturer_1.Image"), System.Drawing.Image)
        Me.pboxMyFavoritePCBManufacturer_1.Location = New System.Drawing.Point(145, 3)
        Me.pboxMyFavoritePCBManufacturer_1.Name = "pboxMyFavoritePCBManufacturer_1"
        Me.pboxMyFavoritePCBManufacturer_1.Size = New System.Drawing.Size(130, 70)
        Me.pboxMyFavoritePCBManufacturer_1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pboxMyFavoritePCBManufacturer_1.TabIndex = 1
        Me.pboxMyFavoritePCBManufacturer_1.TabStop = False
        '
        'pboxMyFavoritePCBManufacturer_0
        '
        Me.pboxMyFavoritePCBManufacturer_0.BackColor = System.Drawing.SystemColors.Control
        Me.pboxMyFavoritePCBManufacturer_0.Image = CType(resources.GetObject("pboxMyFavoritePCBManufacturer_0.Image"), System.Drawing.Image)
        Me.pboxMyFavoritePCBManufacturer_0.Location = New System.Drawing.Point(6, 3)
        Me.pboxMyFavoritePCBManufacturer_0.Name = "pboxMyFavoritePCBManufacturer_0"
        Me.pboxMyFavoritePCBManufacturer_0.Size = New System.Drawing.Size(130, 70)
        Me.pboxMyFavoritePCBManufacturer_0.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pboxMyFavoritePCBManufacturer_0.TabIndex = 0
        Me.pboxMyFavoritePCBManufacturer_0.TabStop = False
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.btnCancel)
        Me.pnlBottom.Controls.Add(Me.btnOK)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 681)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(714, 33)
        Me.pnlBottom.TabIndex = 1
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(626, 7)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(545, 7)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.grpEZPCBQuotePartners)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 350)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Padding = New System.Windows.Forms.Padding(10, 0, 10, 10)
        Me.pnlMain.Size = New System.Drawing.Size(714, 331)
        Me.pnlMain.TabIndex = 2
        '
        'grpEZPCBQuotePartners
        '
        Me.grpEZPCBQuotePartners.Controls.Add(Me.pnlTreeViews)
        Me.grpEZPCBQuotePartners.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpEZPCBQuotePartners.Location = New System.Drawing.Point(10, 0)
        Me.grpEZPCBQuotePartners.Name = "grpEZPCBQuotePartners"
        Me.grpEZPCBQuotePartners.Padding = New System.Windows.Forms.Padding(7)
        Me.grpEZPCBQuotePartners.Size = New System.Drawing.Size(694, 321)
        Me.grpEZPCBQuotePartners.TabIndex = 0
        Me.grpEZPCBQuotePartners.TabStop = False
        Me.grpEZPCBQuotePartners.Text = "EZPCBQuote Partners"
        '
        'pnlTreeViews
        '
        Me.pnlTreeViews.Controls.Add(Me.pnlFavoriteVendors_Unlisted)
        Me.pnlTreeViews.Controls.Add(Me.pnlFavoriteVendors_Classic)
        Me.pnlTreeViews.Controls.Add(Me.pnlFavoriteVendors_Elite)
        Me.pnlTreeViews.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTreeViews.Location = New System.Drawing.Point(7, 20)
        Me.pnlTreeViews.Name = "pnlTreeViews"
        Me.pnlTreeViews.Size = New System.Drawing.Size(680, 294)
        Me.pnlTreeViews.TabIndex = 0
        '
        'pnlFavoriteVendors_Unlisted
        '
        Me.pnlFavoriteVendors_Unlisted.AutoScroll = True
        Me.pnlFavoriteVendors_Unlisted.BackColor = System.Drawing.SystemColors.Control
        Me.pnlFavoriteVendors_Unlisted.Controls.Add(Me.pnlUnlistedPartners)
        Me.pnlFavoriteVendors_Unlisted.Controls.Add(Me.Label4)
        Me.pnlFavoriteVendors_Unlisted.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlFavoriteVendors_Unlisted.Location = New System.Drawing.Point(460, 0)
        Me.pnlFavoriteVendors_Unlisted.Name = "pnlFavoriteVendors_Unlisted"
        Me.pnlFavoriteVendors_Unlisted.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlFavoriteVendors_Unlisted.Size = New System.Drawing.Size(230, 294)
        Me.pnlFavoriteVendors_Unlisted.TabIndex = 2
        '
        'pnlUnlistedPartners
        '
        Me.pnlUnlistedPartners.AutoScroll = True
        Me.pnlUnlistedPartners.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlUnlistedPartners.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlUnlistedPartners.Location = New System.Drawing.Point(5, 48)
        Me.pnlUnlistedPartners.Name = "pnlUnlistedPartners"
        Me.pnlUnlistedPartners.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlUnlistedPartners.Size = New System.Drawing.Size(220, 241)
        Me.pnlUnlistedPartners.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Highlight
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label4.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.Label4.Location = New System.Drawing.Point(5, 5)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(220, 43)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Your Unlisted" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "PCB Manufacturers"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlFavoriteVendors_Classic
        '
        Me.pnlFavoriteVendors_Classic.AutoScroll = True
        Me.pnlFavoriteVendors_Classic.BackColor = System.Drawing.SystemColors.Control
        Me.pnlFavoriteVendors_Classic.Controls.Add(Me.pnlClassicPartners)
        Me.pnlFavoriteVendors_Classic.Controls.Add(Me.Label3)
        Me.pnlFavoriteVendors_Classic.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlFavoriteVendors_Classic.Location = New System.Drawing.Point(230, 0)
        Me.pnlFavoriteVendors_Classic.Name = "pnlFavoriteVendors_Classic"
        Me.pnlFavoriteVendors_Classic.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlFavoriteVendors_Classic.Size = New System.Drawing.Size(230, 294)
        Me.pnlFavoriteVendors_Classic.TabIndex = 1
        '
        'pnlClassicPartners
        '
        Me.pnlClassicPartners.AutoScroll = True
        Me.pnlClassicPartners.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlClassicPartners.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlClassicPartners.Location = New System.Drawing.Point(5, 48)
        Me.pnlClassicPartners.Name = "pnlClassicPartners"
        Me.pnlClassicPartners.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlClassicPartners.Size = New System.Drawing.Size(220, 241)
        Me.pnlClassicPartners.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Highlight
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label3.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.Label3.Location = New System.Drawing.Point(5, 5)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(220, 43)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Classic" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Partners"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlFavoriteVendors_Elite
        '
        Me.pnlFavoriteVendors_Elite.AutoScroll = True
        Me.pnlFavoriteVendors_Elite.BackColor = System.Drawing.SystemColors.Control
        Me.pnlFavoriteVendors_Elite.Controls.Add(Me.pnlElitePartners)
        Me.pnlFavoriteVendors_Elite.Controls.Add(Me.Label2)
        Me.pnlFavoriteVendors_Elite.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlFavoriteVendors_Elite.Location = New System.Drawing.Point(0, 0)
        Me.pnlFavoriteVendors_Elite.Name = "pnlFavoriteVendors_Elite"
        Me.pnlFavoriteVendors_Elite.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlFavoriteVendors_Elite.Size = New System.Drawing.Size(230, 294)
        Me.pnlFavoriteVendors_Elite.TabIndex = 0
        '
        'pnlElitePartners
        '
        Me.pnlElitePartners.AutoScroll = True
        Me.pnlElitePartners.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlElitePartners.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlElitePartners.Location = New System.Drawing.Point(5, 48)
        Me.pnlElitePartners.Name = "pnlElitePartners"
        Me.pnlElitePartners.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlElitePartners.Size = New System.Drawing.Size(220, 241)
        Me.pnlElitePartners.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Highlight
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label2.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.Label2.Location = New System.Drawing.Point(5, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(220, 43)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Elite" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Partners"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnDeleteSelectedUnlistedMFG
        '
        Me.btnDeleteSelectedUnlistedMFG.Location = New System.Drawing.Point(470, 85)
        Me.btnDeleteSelectedUnlistedMFG.Name = "btnDeleteSelectedUnlistedMFG"
        Me.btnDeleteSelectedUnlistedMFG.Size = New System.Drawing.Size(199, 23)
        Me.btnDeleteSelectedUnlistedMFG.TabIndex = 6
        Me.btnDeleteSelectedUnlistedMFG.Text = "&Delete Selected Unlisted MFG"
        Me.btnDeleteSelectedUnlistedMFG.UseVisualStyleBackColor = True
        '
        'EditMyFavoritePCBManufacturers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(714, 714)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(672, 500)
        Me.Name = "EditMyFavoritePCBManufacturers"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select My Favorite PCB Manufacturers"
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.grpMyCurrentFavorites.ResumeLayout(False)
        Me.pnlMyFavoritePCBManufacturers.ResumeLayout(False)
        CType(Me.pboxMyFavoritePCBManufacturer_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pboxMyFavoritePCBManufacturer_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pboxMyFavoritePCBManufacturer_0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        Me.grpEZPCBQuotePartners.ResumeLayout(False)
        Me.pnlTreeViews.ResumeLayout(False)
        Me.pnlFavoriteVendors_Unlisted.ResumeLayout(False)
        Me.pnlFavoriteVendors_Classic.ResumeLayout(False)
        Me.pnlFavoriteVendors_Elite.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents grpMyCurrentFavorites As System.Windows.Forms.GroupBox
    Friend WithEvents pnlMyFavoritePCBManufacturers As System.Windows.Forms.Panel
    Friend WithEvents pboxMyFavoritePCBManufacturer_0 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnAddNewFavorite As System.Windows.Forms.Button
    Friend WithEvents btnReplaceFavoriteFromList As System.Windows.Forms.Button
    Friend WithEvents btnRemoveFavorite As System.Windows.Forms.Button
    Friend WithEvents grpEZPCBQuotePartners As System.Windows.Forms.GroupBox
    Friend WithEvents pnlTreeViews As System.Windows.Forms.Panel
    Friend WithEvents pnlFavoriteVendors_Elite As System.Windows.Forms.Panel
    Friend WithEvents pnlFavoriteVendors_Unlisted As System.Windows.Forms.Panel
    Friend WithEvents pnlFavoriteVendors_Classic As System.Windows.Forms.Panel
    Friend WithEvents pboxMyFavoritePCBManufacturer_2 As System.Windows.Forms.PictureBox
    Friend WithEvents pboxMyFavoritePCBManufacturer_1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents pnlElitePartners As System.Windows.Forms.Panel
    Friend WithEvents pnlUnlistedPartners As System.Windows.Forms.Panel
    Friend WithEvents pnlClassicPartners As System.Windows.Forms.Panel
    Friend WithEvents txtMySelectedFavorite As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtReplaceFavoriteWithThis As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblPBOX2 As System.Windows.Forms.Label
    Friend WithEvents lblPBOX1 As System.Windows.Forms.Label
    Friend WithEvents lblPBOX0 As System.Windows.Forms.Label
    Friend WithEvents btnDeleteSelectedUnlistedMFG As System.Windows.Forms.Button
End Class
