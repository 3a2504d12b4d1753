<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RequestQuoteFromFavoritePCBManufacturers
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RequestQuoteFromFavoritePCBManufacturers))
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.grpMyFavoriteCompanies = New System.Windows.Forms.GroupBox()
        Me.btnEditMyFavorites = New System.Windows.Forms.Button()
        Me.btnEditEmailList = New System.Windows.Forms.Button()
        Me.lstEmailAddresses = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnRequestQuotes = New System.Windows.Forms.Button()
        Me.pnlMyFavoritePCBManufacturers = New System.Windows.Forms.Panel()
        Me.ctsmsMyFavoritePCBManufacturers = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiShowDetails = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiReplaceFromList = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiMyFavoritePCBManufacturers_Remove = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiMyFavoritePCBManufacturers_AddNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.grpInstructions = New System.Windows.Forms.GroupBox()
        Me.lblInstructions = New System.Windows.Forms.Label()
        Me.ctsMSEmailAddresses = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiEmailAddresses_AddNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiEmailAddresses_Remove = New System.Windows.Forms.ToolStripMenuItem()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblPBOX2 = New System.Windows.Forms.Label()
        Me.lblPBOX1 = New System.Windows.Forms.Label()
        Me.lblPBOX0 = New System.Windows.Forms.Label()
        Me.pboxMyFavoritePCBManufacturer_2 = New System.Windows.Forms.PictureBox()
        Me.pboxMyFavoritePCBManufacturer_1 = New System.Windows.Forms.PictureBox()
        Me.pboxMyFavoritePCBManufacturer_0 = New System.Windows.Forms.PictureBox()
        Me.pnlTop.SuspendLayout()
        Me.grpMyFavoriteCompanies.SuspendLayout()
        Me.pnlMyFavoritePCBManufacturers.SuspendLayout()
        Me.ctsmsMyFavoritePCBManufacturers.SuspendLayout()
        Me.grpInstructions.SuspendLayout()
        Me.ctsMSEmailAddresses.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.pboxMyFavoritePCBManufacturer_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pboxMyFavoritePCBManufacturer_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pboxMyFavoritePCBManufacturer_0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.grpMyFavoriteCompanies)
        Me.pnlTop.Controls.Add(Me.grpInstructions)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Padding = New System.Windows.Forms.Padding(10, 10, 10, 0)
        Me.pnlTop.Size = New System.Drawing.Size(476, 398)
        Me.pnlTop.TabIndex = 0
        '
        'grpMyFavoriteCompanies
        '
        Me.grpMyFavoriteCompanies.Controls.Add(Me.btnEditMyFavorites)
        Me.grpMyFavoriteCompanies.Controls.Add(Me.btnEditEmailList)
        Me.grpMyFavoriteCompanies.Controls.Add(Me.lstEmailAddresses)
        Me.grpMyFavoriteCompanies.Controls.Add(Me.Label1)
        Me.grpMyFavoriteCompanies.Controls.Add(Me.btnRequestQuotes)
        Me.grpMyFavoriteCompanies.Controls.Add(Me.pnlMyFavoritePCBManufacturers)
        Me.grpMyFavoriteCompanies.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpMyFavoriteCompanies.Location = New System.Drawing.Point(10, 149)
        Me.grpMyFavoriteCompanies.Name = "grpMyFavoriteCompanies"
        Me.grpMyFavoriteCompanies.Padding = New System.Windows.Forms.Padding(10)
        Me.grpMyFavoriteCompanies.Size = New System.Drawing.Size(456, 249)
        Me.grpMyFavoriteCompanies.TabIndex = 0
        Me.grpMyFavoriteCompanies.TabStop = False
        Me.grpMyFavoriteCompanies.Text = "My Favorite PCB Manufacturers"
        '
        'btnEditMyFavorites
        '
        Me.btnEditMyFavorites.Location = New System.Drawing.Point(155, 114)
        Me.btnEditMyFavorites.Name = "btnEditMyFavorites"
        Me.btnEditMyFavorites.Size = New System.Drawing.Size(120, 23)
        Me.btnEditMyFavorites.TabIndex = 5
        Me.btnEditMyFavorites.Text = "Edit My &Favorites"
        Me.btnEditMyFavorites.UseVisualStyleBackColor = True
        '
        'btnEditEmailList
        '
        Me.btnEditEmailList.Location = New System.Drawing.Point(294, 171)
        Me.btnEditEmailList.Name = "btnEditEmailList"
        Me.btnEditEmailList.Size = New System.Drawing.Size(120, 23)
        Me.btnEditEmailList.TabIndex = 4
        Me.btnEditEmailList.Text = "&Edit Email List"
        Me.btnEditEmailList.UseVisualStyleBackColor = True
        '
        'lstEmailAddresses
        '
        Me.lstEmailAddresses.FormattingEnabled = True
        Me.lstEmailAddresses.Location = New System.Drawing.Point(16, 171)
        Me.lstEmailAddresses.Name = "lstEmailAddresses"
        Me.lstEmailAddresses.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstEmailAddresses.Size = New System.Drawing.Size(259, 56)
        Me.lstEmailAddresses.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 157)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(218, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Return My Quotes to These Email Addresses"
        '
        'btnRequestQuotes
        '
        Me.btnRequestQuotes.Location = New System.Drawing.Point(294, 204)
        Me.btnRequestQuotes.Name = "btnRequestQuotes"
        Me.btnRequestQuotes.Size = New System.Drawing.Size(120, 23)
        Me.btnRequestQuotes.TabIndex = 1
        Me.btnRequestQuotes.Text = "Request &Quotes"
        Me.btnRequestQuotes.UseVisualStyleBackColor = True
        '
        'pnlMyFavoritePCBManufacturers
        '
        Me.pnlMyFavoritePCBManufacturers.Controls.Add(Me.lblPBOX2)
        Me.pnlMyFavoritePCBManufacturers.Controls.Add(Me.lblPBOX1)
        Me.pnlMyFavoritePCBManufacturers.Controls.Add(Me.lblPBOX0)
        Me.pnlMyFavoritePCBManufacturers.Controls.Add(Me.pboxMyFavoritePCBManufacturer_2)
        Me.pnlMyFavoritePCBManufacturers.Controls.Add(Me.pboxMyFavoritePCBManufacturer_1)
        Me.pnlMyFavoritePCBManufacturers.Controls.Add(Me.pboxMyFavoritePCBManufacturer_0)
        Me.pnlMyFavoritePCBManufacturers.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMyFavoritePCBManufacturers.Location = New System.Drawing.Point(10, 23)
        Me.pnlMyFavoritePCBManufacturers.Name = "pnlMyFavoritePCBManufacturers"
        Me.pnlMyFavoritePCBManufacturers.Padding = New System.Windows.Forms.Padding(3)
        Me.pnlMyFavoritePCBManufacturers.Size = New System.Drawing.Size(436, 85)
        Me.pnlMyFavoritePCBManufacturers.TabIndex = 0
        '
        'ctsmsMyFavoritePCBManufacturers
        '
        Me.ctsmsMyFavoritePCBManufacturers.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiShowDetails, Me.ToolStripSeparator3, Me.tsmiReplaceFromList, Me.ToolStripSeparator1, Me.tsmiMyFavoritePCBManufacturers_Remove, Me.ToolStripSeparator2, Me.tsmiMyFavoritePCBManufacturers_AddNew})
        Me.ctsmsMyFavoritePCBManufacturers.Name = "ctsmsMyFavoritePCBManufacturers"
        Me.ctsmsMyFavoritePCBManufacturers.Size = New System.Drawing.Size(168, 110)
        '
        'tsmiShowDetails
        '
        Me.tsmiShowDetails.Name = "tsmiShowDetails"
        Me.tsmiShowDetails.Size = New System.Drawing.Size(167, 22)
        Me.tsmiShowDetails.Text = "&Show Details"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(164, 6)
        '
        'tsmiReplaceFromList
        '
        Me.tsmiReplaceFromList.Name = "tsmiReplaceFromList"
        Me.tsmiReplaceFromList.Size = New System.Drawing.Size(167, 22)
        Me.tsmiReplaceFromList.Text = "Replace From &List"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(164, 6)
        '
        'tsmiMyFavoritePCBManufacturers_Remove
        '
        Me.tsmiMyFavoritePCBManufacturers_Remove.Name = "tsmiMyFavoritePCBManufacturers_Remove"
        Me.tsmiMyFavoritePCBManufacturers_Remove.Size = New System.Drawing.Size(167, 22)
        Me.tsmiMyFavoritePCBManufacturers_Remove.Text = "&Remove"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(164, 6)
        '
        'tsmiMyFavoritePCBManufacturers_AddNew
        '
        Me.tsmiMyFavoritePCBManufacturers_AddNew.Name = "tsmiMyFavoritePCBManufacturers_AddNew"
        Me.tsmiMyFavoritePCBManufacturers_AddNew.Size = New System.Drawing.Size(167, 22)
        Me.tsmiMyFavoritePCBManufacturers_AddNew.Text = "Add &New"
        '
        'grpInstructions
        '
        Me.grpInstructions.Controls.Add(Me.lblInstructions)
        Me.grpInstructions.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpInstructions.Location = New System.Drawing.Point(10, 10)
        Me.grpInstructions.Name = "grpInstructions"
        Me.grpInstructions.Padding = New System.Windows.Forms.Padding(10)
        Me.grpInstructions.Size = New System.Drawing.Size(456, 139)
        Me.grpInstructions.TabIndex = 1
        Me.grpInstructions.TabStop = False
        Me.grpInstructions.Text = "Instructions"
        '
        'lblInstructions
        '
        Me.lblInstructions.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblInstructions.ForeColor = System.Drawing.Color.DarkRed
        Me.lblInstructions.Location = New System.Drawing.Point(10, 23)
        Me.lblInstructions.Name = "lblInstructions"
        Me.lblInstructions.Size = New System.Drawing.Size(404, 106)
        Me.lblInstructions.TabIndex = 0
        Me.lblInstructions.Text = resources.GetString("lblInstructions.Text")
        Me.lblInstructions.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ctsMSEmailAddresses
        '
        Me.ctsMSEmailAddresses.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiEmailAddresses_AddNew, Me.tsmiEmailAddresses_Remove})
        Me.ctsMSEmailAddresses.Name = "ContextMenuStrip1"
        Me.ctsMSEmailAddresses.Size = New System.Drawing.Size(124, 48)
        '
        'tsmiEmailAddresses_AddNew
        '
        Me.tsmiEmailAddresses_AddNew.Name = "tsmiEmailAddresses_AddNew"
        Me.tsmiEmailAddresses_AddNew.Size = New System.Drawing.Size(123, 22)
        Me.tsmiEmailAddresses_AddNew.Text = "Add &New"
        '
        'tsmiEmailAddresses_Remove
        '
        Me.tsmiEmailAddresses_Remove.Name = "tsmiEmailAddresses_Remove"
        Me.tsmiEmailAddresses_Remove.Size = New System.Drawing.Size(123, 22)
        Me.tsmiEmailAddresses_Remove.Text = "&Remove"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnOK, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(320, 414)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 2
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
        'lblPBOX2
        '
        Me.lblPBOX2.BackColor = System.Drawing.Color.Transparent
        Me.lblPBOX2.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblPBOX2.Location = New System.Drawing.Point(291, 55)
        Me.lblPBOX2.Name = "lblPBOX2"
        Me.lblPBOX2.Size = New System.Drawing.Size(130, 22)
        Me.lblPBOX2.TabIndex = 9
        Me.lblPBOX2.Text = "Label7"
        Me.lblPBOX2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblPBOX1
        '
        Me.lblPBOX1.BackColor = System.Drawing.Color.Transparent
        Me.lblPBOX1.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblPBOX1.Location = New System.Drawing.Point(153, 54)
        Me.lblPBOX1.Name = "lblPBOX1"
        Me.lblPBOX1.Size = New System.Drawing.Size(130, 23)
        Me.lblPBOX1.TabIndex = 10
        Me.lblPBOX1.Text = "Label7"
        Me.lblPBOX1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblPBOX0
        '
        Me.lblPBOX0.BackColor = System.Drawing.Color.Transparent
        Me.lblPBOX0.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblPBOX0.Location = New System.Drawing.Point(14, 54)
        Me.lblPBOX0.Name = "lblPBOX0"
        Me.lblPBOX0.Size = New System.Drawing.Size(130, 23)
        Me.lblPBOX0.TabIndex = 11
        Me.lblPBOX0.Text = "Label7"
        Me.lblPBOX0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pboxMyFavoritePCBManufacturer_2
        '
        Me.pboxMyFavoritePCBManufacturer_2.Image = CType(resources.GetObject("pboxMyFavoritePCBManufacturer_2.Image"), System.Drawing.Image)
        Me.pboxMyFavoritePCBManufacturer_2.Location = New System.Drawing.Point(292, 7)
        Me.pboxMyFavoritePCBManufacturer_2.Name = "pboxMyFavoritePCBManufacturer_2"
        Me.pboxMyFavoritePCBManufacturer_2.Size = New System.Drawing.Size(130, 70)
        Me.pboxMyFavoritePCBManufacturer_2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pboxMyFavoritePCBManufacturer_2.TabIndex = 8
        Me.pboxMyFavoritePCBManufacturer_2.TabStop = False
        '
        'pboxMyFavoritePCBManufacturer_1
        '
        Me.pboxMyFavoritePCBManufacturer_1.Image = CType(resources.GetObject("pboxMyFavoritePCBManufacturer_1.Image"), System.Drawing.Image)
        Me.pboxMyFavoritePCBManufacturer_1.Location = New System.Drawing.Point(153, 7)
        Me.pboxMyFavoritePCBManufacturer_1.Name = "pboxMyFavoritePCBManufacturer_1"
        Me.pboxMyFavoritePCBManufacturer_1.Size = New System.Drawing.Size(130, 70)
        Me.pboxMyFavoritePCBManufacturer_1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pboxMyFavoritePCBManufacturer_1.TabIndex = 7
        Me.pboxMyFavoritePCBManufacturer_1.TabStop = False
        '
        'pboxMyFavoritePCBManufacturer_0
        '
        Me.pboxMyFavoritePCBManufacturer_0.BackColor = System.Drawing.SystemColors.Control
        Me.pboxMyFavoritePCBManufacturer_0.Image = CType(resources.GetObject("pboxMyFavoritePCBManufacturer_0.Image"), System.Drawing.Image)
        Me.pboxMyFavoritePCBManufacturer_0.Location = New System.Drawing.Point(14, 7)
        Me.pboxMyFavoritePCBManufacturer_0.Name = "pboxMyFavoritePCBManufacturer_0"
        Me.pboxMyFavoritePCBManufacturer_0.Size = New System.Drawing.Size(130, 70)
        Me.pboxMyFavoritePCBManufacturer_0.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pboxMyFavoritePCBManufacturer_0.TabIndex = 6
        Me.pboxMyFavoritePCBManufacturer_0.TabStop = False
        '
        'RequestQuoteFromFavoritePCBManufacturers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(476, 455)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.pnlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "RequestQuoteFromFavoritePCBManufacturers"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Request Quote From Favorite PCB Manufacturers"
        Me.pnlTop.ResumeLayout(False)
        Me.grpMyFavoriteCompanies.ResumeLayout(False)
        Me.grpMyFavoriteCompanies.PerformLayout()
        Me.pnlMyFavoritePCBManufacturers.ResumeLayout(False)
        Me.ctsmsMyFavoritePCBManufacturers.ResumeLayout(False)
        Me.grpInstructions.ResumeLayout(False)
        Me.ctsMSEmailAddresses.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.pboxMyFavoritePCBManufacturer_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pboxMyFavoritePCBManufacturer_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pboxMyFavoritePCBManufacturer_0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents grpMyFavoriteCompanies As System.Windows.Forms.GroupBox
    Friend WithEvents grpInstructions As System.Windows.Forms.GroupBox
    Friend WithEvents lblInstructions As System.Windows.Forms.Label
    Friend WithEvents pnlMyFavoritePCBManufacturers As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnRequestQuotes As System.Windows.Forms.Button
    Friend WithEvents ctsmsMyFavoritePCBManufacturers As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiMyFavoritePCBManufacturers_AddNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiMyFavoritePCBManufacturers_Remove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctsMSEmailAddresses As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiEmailAddresses_AddNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiEmailAddresses_Remove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiReplaceFromList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnEditEmailList As System.Windows.Forms.Button
    Friend WithEvents lstEmailAddresses As System.Windows.Forms.ListBox
    Friend WithEvents tsmiShowDetails As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnEditMyFavorites As System.Windows.Forms.Button
    Friend WithEvents lblPBOX2 As System.Windows.Forms.Label
    Friend WithEvents lblPBOX1 As System.Windows.Forms.Label
    Friend WithEvents lblPBOX0 As System.Windows.Forms.Label
    Friend WithEvents pboxMyFavoritePCBManufacturer_2 As System.Windows.Forms.PictureBox
    Friend WithEvents pboxMyFavoritePCBManufacturer_1 As System.Windows.Forms.PictureBox
    Friend WithEvents pboxMyFavoritePCBManufacturer_0 As System.Windows.Forms.PictureBox
End Class
