Partial Class PrepareRequestForQuote
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PrepareRequestForQuote))
        Me.grpSystemAssignedJobData = New System.Windows.Forms.GroupBox()
        Me.lblQuoteNumber = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblEZPCBQuoteUserID = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.pnlMyContactInfo_Germany = New System.Windows.Forms.Panel()
        Me.grpMyContactInfo_Germany = New System.Windows.Forms.GroupBox()
        Me.cboCountry_Germany = New System.Windows.Forms.ComboBox()
        Me.lblCountry_Germany = New System.Windows.Forms.Label()
        Me.txtCity_Germany = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtCompanyName_Germany = New System.Windows.Forms.TextBox()
        Me.txtZipPostalCode_Germany = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtStreetAddress_Germany = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.txtTelephoneNumber_Germany = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtTelephoneAreaCode_Germany = New System.Windows.Forms.TextBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.txtFaxNumber_Germany = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txtFaxAreaCode_Germany = New System.Windows.Forms.TextBox()
        Me.txtLastName_Germany = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtFirstName_Germany = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.pnlMyContactInfo_USA = New System.Windows.Forms.Panel()
        Me.grpMyContactInfo_USA = New System.Windows.Forms.GroupBox()
        Me.cboCountry_USA = New System.Windows.Forms.ComboBox()
        Me.cboState_USA = New System.Windows.Forms.ComboBox()
        Me.lblState_USA = New System.Windows.Forms.Label()
        Me.lblCountry_USA = New System.Windows.Forms.Label()
        Me.txtZipPostalCode_USA = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtCompanyName_USA = New System.Windows.Forms.TextBox()
        Me.txtCity_USA = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtAddress2_USA = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtAddress1_USA = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtTelephoneNumber_USA = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtTelephoneAreaCode_USA = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtFaxNumber_USA = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtFaxAreaCode_USA = New System.Windows.Forms.TextBox()
        Me.txtLastName_USA = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtFirstName_USA = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chkPleaseCallToDiscuss = New System.Windows.Forms.CheckBox()
        Me.chkFax = New System.Windows.Forms.CheckBox()
        Me.chkEmail = New System.Windows.Forms.CheckBox()
        Me.btnEditHideInfo = New System.Windows.Forms.Button()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tsslMain = New System.Windows.Forms.ToolStripStatusLabel()
        Me.btnStartNewJob = New System.Windows.Forms.Button()
        Me.chkPreviewFirst = New System.Windows.Forms.CheckBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSendQuoteRequest = New System.Windows.Forms.Button()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.pnlNotes = New System.Windows.Forms.Panel()
        Me.grpNotes = New System.Windows.Forms.GroupBox()
        Me.txtNotes = New System.Windows.Forms.TextBox()
        Me.pnlQuantityDeliveryDate = New System.Windows.Forms.Panel()
        Me.txtMyJobRevision = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtMyJobName = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.btnOptions = New System.Windows.Forms.Button()
        Me.dtp_1 = New System.Windows.Forms.DateTimePicker()
        Me.txtBoardQty_1 = New System.Windows.Forms.TextBox()
        Me.dtp_0 = New System.Windows.Forms.DateTimePicker()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtBoardQty_0 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grpSystemAssignedJobData.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.pnlMyContactInfo_Germany.SuspendLayout()
        Me.grpMyContactInfo_Germany.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.pnlMyContactInfo_USA.SuspendLayout()
        Me.grpMyContactInfo_USA.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Me.pnlNotes.SuspendLayout()
        Me.grpNotes.SuspendLayout()
        Me.pnlQuantityDeliveryDate.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpSystemAssignedJobData
        '
        Me.grpSystemAssignedJobData.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grpSystemAssignedJobData.Controls.Add(Me.lblQuoteNumber)
        Me.grpSystemAssignedJobData.Controls.Add(Me.Label6)
        Me.grpSystemAssignedJobData.Controls.Add(Me.lblEZPCBQuoteUserID)
        Me.grpSystemAssignedJobData.Controls.Add(Me.Label8)
        Me.grpSystemAssignedJobData.Location = New System.Drawing.Point(19, 35)
        Me.grpSystemAssignedJobData.Name = "grpSystemAssignedJobData"
        Me.grpSystemAssignedJobData.Size = New System.Drawing.Size(356, 73)
        Me.grpSystemAssignedJobData.TabIndex = 63
        Me.grpSystemAssignedJobData.TabStop = False
        Me.grpSystemAssignedJobData.Text = "System Assigned Job Data"
        '
        'lblQuoteNumber
        '
        Me.lblQuoteNumber.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblQuoteNumber.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblQuoteNumber.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblQuoteNumber.Location = New System.Drawing.Point(138, 39)
        Me.lblQuoteNumber.Name = "lblQuoteNumber"
        Me.lblQuoteNumber.Size = New System.Drawing.Size(210, 23)
        Me.lblQuoteNumber.TabIndex = 53
        Me.lblQuoteNumber.Text = "TBD"
        Me.lblQuoteNumber.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(135, 21)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 13)
        Me.Label6.TabIndex = 52
        Me.Label6.Text = "Job Number"
        '
        'lblEZPCBQuoteUserID
        '
        Me.lblEZPCBQuoteUserID.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblEZPCBQuoteUserID.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblEZPCBQuoteUserID.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEZPCBQuoteUserID.Location = New System.Drawing.Point(6, 39)
        Me.lblEZPCBQuoteUserID.Name = "lblEZPCBQuoteUserID"
        Me.lblEZPCBQuoteUserID.Size = New System.Drawing.Size(112, 23)
        Me.lblEZPCBQuoteUserID.TabIndex = 51
        Me.lblEZPCBQuoteUserID.Text = "TBD"
        Me.lblEZPCBQuoteUserID.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(3, 21)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(110, 13)
        Me.Label8.TabIndex = 50
        Me.Label8.Text = "EZPCBQuote User ID"
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.pnlMyContactInfo_Germany)
        Me.pnlTop.Controls.Add(Me.pnlMyContactInfo_USA)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlTop.Size = New System.Drawing.Size(389, 261)
        Me.pnlTop.TabIndex = 0
        '
        'pnlMyContactInfo_Germany
        '
        Me.pnlMyContactInfo_Germany.Controls.Add(Me.grpMyContactInfo_Germany)
        Me.pnlMyContactInfo_Germany.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMyContactInfo_Germany.Location = New System.Drawing.Point(10, 268)
        Me.pnlMyContactInfo_Germany.Name = "pnlMyContactInfo_Germany"
        Me.pnlMyContactInfo_Germany.Size = New System.Drawing.Size(369, 259)
        Me.pnlMyContactInfo_Germany.TabIndex = 2
        '
        'grpMyContactInfo_Germany
        '
        Me.grpMyContactInfo_Germany.Controls.Add(Me.cboCountry_Germany)
        Me.grpMyContactInfo_Germany.Controls.Add(Me.lblCountry_Germany)
        Me.grpMyContactInfo_Germany.Controls.Add(Me.txtCity_Germany)
        Me.grpMyContactInfo_Germany.Controls.Add(Me.Label22)
        Me.grpMyContactInfo_Germany.Controls.Add(Me.txtCompanyName_Germany)
        Me.grpMyContactInfo_Germany.Controls.Add(Me.txtZipPostalCode_Germany)
        Me.grpMyContactInfo_Germany.Controls.Add(Me.Label23)
        Me.grpMyContactInfo_Germany.Controls.Add(Me.Label24)
        Me.grpMyContactInfo_Germany.Controls.Add(Me.txtStreetAddress_Germany)
        Me.grpMyContactInfo_Germany.Controls.Add(Me.Label26)
        Me.grpMyContactInfo_Germany.Controls.Add(Me.GroupBox6)
        Me.grpMyContactInfo_Germany.Controls.Add(Me.GroupBox7)
        Me.grpMyContactInfo_Germany.Controls.Add(Me.txtLastName_Germany)
        Me.grpMyContactInfo_Germany.Controls.Add(Me.Label31)
        Me.grpMyContactInfo_Germany.Controls.Add(Me.txtFirstName_Germany)
        Me.grpMyContactInfo_Germany.Controls.Add(Me.Label32)
        Me.grpMyContactInfo_Germany.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpMyContactInfo_Germany.Location = New System.Drawing.Point(0, 0)
        Me.grpMyContactInfo_Germany.Name = "grpMyContactInfo_Germany"
        Me.grpMyContactInfo_Germany.Size = New System.Drawing.Size(369, 249)
        Me.grpMyContactInfo_Germany.TabIndex = 0
        Me.grpMyContactInfo_Germany.TabStop = False
        Me.grpMyContactInfo_Germany.Text = "My Contact Info"
        '
        'cboCountry_Germany
        '
        Me.cboCountry_Germany.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCountry_Germany.FormattingEnabled = True
        Me.cboCountry_Germany.Location = New System.Drawing.Point(189, 156)
        Me.cboCountry_Germany.Name = "cboCountry_Germany"
        Me.cboCountry_Germany.Size = New System.Drawing.Size(155, 21)
        Me.cboCountry_Germany.TabIndex = 16
        '
        'lblCountry_Germany
        '
        Me.lblCountry_Germany.AutoSize = True
        Me.lblCountry_Germany.Location = New System.Drawing.Point(184, 141)
        Me.lblCountry_Germany.Name = "lblCountry_Germany"
        Me.lblCountry_Germany.Size = New System.Drawing.Size(43, 13)
        Me.lblCountry_Germany.TabIndex = 12
        Me.lblCountry_Germany.Text = "Country"
        '
        'txtCity_Germany
        '
        Me.txtCity_Germany.Location = New System.Drawing.Point(103, 113)
        Me.txtCity_Germany.Name = "txtCity_Germany"
        Me.txtCity_Germany.Size = New System.Drawing.Size(242, 20)
        Me.txtCity_Germany.TabIndex = 9
        Me.txtCity_Germany.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(103, 97)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(24, 13)
        Me.Label22.TabIndex = 8
        Me.Label22.Text = "City"
        '
        'txtCompanyName_Germany
        '
        Me.txtCompanyName_Germany.Location = New System.Drawing.Point(9, 157)
        Me.txtCompanyName_Germany.Name = "txtCompanyName_Germany"
        Me.txtCompanyName_Germany.Size = New System.Drawing.Size(161, 20)
        Me.txtCompanyName_Germany.TabIndex = 11
        '
        'txtZipPostalCode_Germany
        '
        Me.txtZipPostalCode_Germany.Location = New System.Drawing.Point(9, 113)
        Me.txtZipPostalCode_Germany.Name = "txtZipPostalCode_Germany"
        Me.txtZipPostalCode_Germany.Size = New System.Drawing.Size(88, 20)
        Me.txtZipPostalCode_Germany.TabIndex = 7
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(7, 97)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(90, 13)
        Me.Label23.TabIndex = 6
        Me.Label23.Text = "Zip / Postal Code"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(10, 141)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(128, 26)
        Me.Label24.TabIndex = 10
        Me.Label24.Text = "Company Name (optional)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & ")"
        '
        'txtStreetAddress_Germany
        '
        Me.txtStreetAddress_Germany.Location = New System.Drawing.Point(9, 76)
        Me.txtStreetAddress_Germany.Name = "txtStreetAddress_Germany"
        Me.txtStreetAddress_Germany.Size = New System.Drawing.Size(332, 20)
        Me.txtStreetAddress_Germany.TabIndex = 5
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(7, 60)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(76, 13)
        Me.Label26.TabIndex = 4
        Me.Label26.Text = "Street Address"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.txtTelephoneNumber_Germany)
        Me.GroupBox6.Controls.Add(Me.Label27)
        Me.GroupBox6.Controls.Add(Me.Label28)
        Me.GroupBox6.Controls.Add(Me.txtTelephoneAreaCode_Germany)
        Me.GroupBox6.Location = New System.Drawing.Point(9, 183)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(167, 57)
        Me.GroupBox6.TabIndex = 14
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Telephone"
        '
        'txtTelephoneNumber_Germany
        '
        Me.txtTelephoneNumber_Germany.Location = New System.Drawing.Point(75, 32)
        Me.txtTelephoneNumber_Germany.Name = "txtTelephoneNumber_Germany"
        Me.txtTelephoneNumber_Germany.Size = New System.Drawing.Size(86, 20)
        Me.txtTelephoneNumber_Germany.TabIndex = 3
        Me.txtTelephoneNumber_Germany.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(72, 16)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(44, 13)
        Me.Label27.TabIndex = 2
        Me.Label27.Text = "Number"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(8, 16)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(57, 13)
        Me.Label28.TabIndex = 0
        Me.Label28.Text = "Area Code"
        '
        'txtTelephoneAreaCode_Germany
        '
        Me.txtTelephoneAreaCode_Germany.Location = New System.Drawing.Point(6, 32)
        Me.txtTelephoneAreaCode_Germany.Name = "txtTelephoneAreaCode_Germany"
        Me.txtTelephoneAreaCode_Germany.Size = New System.Drawing.Size(59, 20)
        Me.txtTelephoneAreaCode_Germany.TabIndex = 1
        Me.txtTelephoneAreaCode_Germany.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.txtFaxNumber_Germany)
        Me.GroupBox7.Controls.Add(Me.Label29)
        Me.GroupBox7.Controls.Add(Me.Label30)
        Me.GroupBox7.Controls.Add(Me.txtFaxAreaCode_Germany)
        Me.GroupBox7.Location = New System.Drawing.Point(183, 183)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(167, 57)
        Me.GroupBox7.TabIndex = 15
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Fax"
        '
        'txtFaxNumber_Germany
        '
        Me.txtFaxNumber_Germany.Location = New System.Drawing.Point(75, 32)
        Me.txtFaxNumber_Germany.Name = "txtFaxNumber_Germany"
        Me.txtFaxNumber_Germany.Size = New System.Drawing.Size(86, 20)
        Me.txtFaxNumber_Germany.TabIndex = 3
        Me.txtFaxNumber_Germany.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(72, 16)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(44, 13)
        Me.Label29.TabIndex = 2
        Me.Label29.Text = "Number"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(8, 16)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(57, 13)
        Me.Label30.TabIndex = 0
        Me.Label30.Text = "Area Code"
        '
        'txtFaxAreaCode_Germany
        '
        Me.txtFaxAreaCode_Germany.Location = New System.Drawing.Point(6, 32)
        Me.txtFaxAreaCode_Germany.Name = "txtFaxAreaCode_Germany"
        Me.txtFaxAreaCode_Germany.Size = New System.Drawing.Size(59, 20)
        Me.txtFaxAreaCode_Germany.TabIndex = 1
        Me.txtFaxAreaCode_Germany.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtLastName_Germany
        '
        Me.txtLastName_Germany.Location = New System.Drawing.Point(183, 33)
        Me.txtLastName_Germany.Name = "txtLastName_Germany"
        Me.txtLastName_Germany.Size = New System.Drawing.Size(161, 20)
        Me.txtLastName_Germany.TabIndex = 3
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(180, 17)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(58, 13)
        Me.Label31.TabIndex = 2
        Me.Label31.Text = "Last Name"
        '
        'txtFirstName_Germany
        '
        Me.txtFirstName_Germany.Location = New System.Drawing.Point(9, 33)
        Me.txtFirstName_Germany.Name = "txtFirstName_Germany"
        Me.txtFirstName_Germany.Size = New System.Drawing.Size(161, 20)
        Me.txtFirstName_Germany.TabIndex = 1
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(6, 17)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(57, 13)
        Me.Label32.TabIndex = 0
        Me.Label32.Text = "First Name"
        '
        'pnlMyContactInfo_USA
        '
        Me.pnlMyContactInfo_USA.Controls.Add(Me.grpMyContactInfo_USA)
        Me.pnlMyContactInfo_USA.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMyContactInfo_USA.Location = New System.Drawing.Point(10, 10)
        Me.pnlMyContactInfo_USA.Name = "pnlMyContactInfo_USA"
        Me.pnlMyContactInfo_USA.Size = New System.Drawing.Size(369, 258)
        Me.pnlMyContactInfo_USA.TabIndex = 1
        '
        'grpMyContactInfo_USA
        '
        Me.grpMyContactInfo_USA.Controls.Add(Me.cboCountry_USA)
        Me.grpMyContactInfo_USA.Controls.Add(Me.cboState_USA)
        Me.grpMyContactInfo_USA.Controls.Add(Me.lblState_USA)
        Me.grpMyContactInfo_USA.Controls.Add(Me.lblCountry_USA)
        Me.grpMyContactInfo_USA.Controls.Add(Me.txtZipPostalCode_USA)
        Me.grpMyContactInfo_USA.Controls.Add(Me.Label13)
        Me.grpMyContactInfo_USA.Controls.Add(Me.txtCompanyName_USA)
        Me.grpMyContactInfo_USA.Controls.Add(Me.txtCity_USA)
        Me.grpMyContactInfo_USA.Controls.Add(Me.Label14)
        Me.grpMyContactInfo_USA.Controls.Add(Me.Label17)
        Me.grpMyContactInfo_USA.Controls.Add(Me.txtAddress2_USA)
        Me.grpMyContactInfo_USA.Controls.Add(Me.Label11)
        Me.grpMyContactInfo_USA.Controls.Add(Me.txtAddress1_USA)
        Me.grpMyContactInfo_USA.Controls.Add(Me.Label12)
        Me.grpMyContactInfo_USA.Controls.Add(Me.GroupBox1)
        Me.grpMyContactInfo_USA.Controls.Add(Me.GroupBox2)
        Me.grpMyContactInfo_USA.Controls.Add(Me.txtLastName_USA)
        Me.grpMyContactInfo_USA.Controls.Add(Me.Label9)
        Me.grpMyContactInfo_USA.Controls.Add(Me.txtFirstName_USA)
        Me.grpMyContactInfo_USA.Controls.Add(Me.Label2)
        Me.grpMyContactInfo_USA.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpMyContactInfo_USA.Location = New System.Drawing.Point(0, 0)
        Me.grpMyContactInfo_USA.Name = "grpMyContactInfo_USA"
        Me.grpMyContactInfo_USA.Size = New System.Drawing.Size(369, 249)
        Me.grpMyContactInfo_USA.TabIndex = 0
        Me.grpMyContactInfo_USA.TabStop = False
        Me.grpMyContactInfo_USA.Text = "My Contact Info"
        '
        'cboCountry_USA
        '
        Me.cboCountry_USA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCountry_USA.FormattingEnabled = True
        Me.cboCountry_USA.Location = New System.Drawing.Point(184, 157)
        Me.cboCountry_USA.Name = "cboCountry_USA"
        Me.cboCountry_USA.Size = New System.Drawing.Size(160, 21)
        Me.cboCountry_USA.TabIndex = 17
        '
        'cboState_USA
        '
        Me.cboState_USA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboState_USA.FormattingEnabled = True
        Me.cboState_USA.Location = New System.Drawing.Point(183, 112)
        Me.cboState_USA.Name = "cboState_USA"
        Me.cboState_USA.Size = New System.Drawing.Size(68, 21)
        Me.cboState_USA.TabIndex = 11
        '
        'lblState_USA
        '
        Me.lblState_USA.AutoSize = True
        Me.lblState_USA.Location = New System.Drawing.Point(180, 97)
        Me.lblState_USA.Name = "lblState_USA"
        Me.lblState_USA.Size = New System.Drawing.Size(32, 13)
        Me.lblState_USA.TabIndex = 10
        Me.lblState_USA.Text = "State"
        '
        'lblCountry_USA
        '
        Me.lblCountry_USA.AutoSize = True
        Me.lblCountry_USA.Location = New System.Drawing.Point(184, 141)
        Me.lblCountry_USA.Name = "lblCountry_USA"
        Me.lblCountry_USA.Size = New System.Drawing.Size(43, 13)
        Me.lblCountry_USA.TabIndex = 16
        Me.lblCountry_USA.Text = "Country"
        '
        'txtZipPostalCode_USA
        '
        Me.txtZipPostalCode_USA.Location = New System.Drawing.Point(257, 113)
        Me.txtZipPostalCode_USA.Name = "txtZipPostalCode_USA"
        Me.txtZipPostalCode_USA.Size = New System.Drawing.Size(88, 20)
        Me.txtZipPostalCode_USA.TabIndex = 13
        Me.txtZipPostalCode_USA.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(254, 97)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(92, 13)
        Me.Label13.TabIndex = 12
        Me.Label13.Text = "ZIP / Postal Code"
        '
        'txtCompanyName_USA
        '
        Me.txtCompanyName_USA.Location = New System.Drawing.Point(9, 157)
        Me.txtCompanyName_USA.Name = "txtCompanyName_USA"
        Me.txtCompanyName_USA.Size = New System.Drawing.Size(161, 20)
        Me.txtCompanyName_USA.TabIndex = 15
        '
        'txtCity_USA
        '
        Me.txtCity_USA.Location = New System.Drawing.Point(9, 113)
        Me.txtCity_USA.Name = "txtCity_USA"
        Me.txtCity_USA.Size = New System.Drawing.Size(160, 20)
        Me.txtCity_USA.TabIndex = 9
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(7, 97)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(24, 13)
        Me.Label14.TabIndex = 8
        Me.Label14.Text = "City"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(10, 141)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(128, 26)
        Me.Label17.TabIndex = 14
        Me.Label17.Text = "Company Name (optional)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & ")"
        '
        'txtAddress2_USA
        '
        Me.txtAddress2_USA.Location = New System.Drawing.Point(183, 76)
        Me.txtAddress2_USA.Name = "txtAddress2_USA"
        Me.txtAddress2_USA.Size = New System.Drawing.Size(161, 20)
        Me.txtAddress2_USA.TabIndex = 7
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(181, 60)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(102, 13)
        Me.Label11.TabIndex = 6
        Me.Label11.Text = "Address 2 (Optional)"
        '
        'txtAddress1_USA
        '
        Me.txtAddress1_USA.Location = New System.Drawing.Point(9, 76)
        Me.txtAddress1_USA.Name = "txtAddress1_USA"
        Me.txtAddress1_USA.Size = New System.Drawing.Size(161, 20)
        Me.txtAddress1_USA.TabIndex = 5
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(7, 60)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(54, 13)
        Me.Label12.TabIndex = 4
        Me.Label12.Text = "Address 1"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtTelephoneNumber_USA)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtTelephoneAreaCode_USA)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 183)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(167, 63)
        Me.GroupBox1.TabIndex = 18
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Telephone"
        '
        'txtTelephoneNumber_USA
        '
        Me.txtTelephoneNumber_USA.Location = New System.Drawing.Point(75, 37)
        Me.txtTelephoneNumber_USA.Name = "txtTelephoneNumber_USA"
        Me.txtTelephoneNumber_USA.Size = New System.Drawing.Size(86, 20)
        Me.txtTelephoneNumber_USA.TabIndex = 3
        Me.txtTelephoneNumber_USA.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(72, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(44, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Number"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 19)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Area Code"
        '
        'txtTelephoneAreaCode_USA
        '
        Me.txtTelephoneAreaCode_USA.Location = New System.Drawing.Point(6, 37)
        Me.txtTelephoneAreaCode_USA.Name = "txtTelephoneAreaCode_USA"
        Me.txtTelephoneAreaCode_USA.Size = New System.Drawing.Size(59, 20)
        Me.txtTelephoneAreaCode_USA.TabIndex = 1
        Me.txtTelephoneAreaCode_USA.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtFaxNumber_USA)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.txtFaxAreaCode_USA)
        Me.GroupBox2.Location = New System.Drawing.Point(183, 183)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(167, 63)
        Me.GroupBox2.TabIndex = 19
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Fax (Optional)"
        '
        'txtFaxNumber_USA
        '
        Me.txtFaxNumber_USA.Location = New System.Drawing.Point(75, 37)
        Me.txtFaxNumber_USA.Name = "txtFaxNumber_USA"
        Me.txtFaxNumber_USA.Size = New System.Drawing.Size(86, 20)
        Me.txtFaxNumber_USA.TabIndex = 3
        Me.txtFaxNumber_USA.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(72, 19)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(44, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Number"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 19)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(57, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Area Code"
        '
        'txtFaxAreaCode_USA
        '
        Me.txtFaxAreaCode_USA.Location = New System.Drawing.Point(6, 37)
        Me.txtFaxAreaCode_USA.Name = "txtFaxAreaCode_USA"
        Me.txtFaxAreaCode_USA.Size = New System.Drawing.Size(59, 20)
        Me.txtFaxAreaCode_USA.TabIndex = 1
        Me.txtFaxAreaCode_USA.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtLastName_USA
        '
        Me.txtLastName_USA.Location = New System.Drawing.Point(183, 33)
        Me.txtLastName_USA.Name = "txtLastName_USA"
        Me.txtLastName_USA.Size = New System.Drawing.Size(161, 20)
        Me.txtLastName_USA.TabIndex = 3
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(180, 17)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(58, 13)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "Last Name"
        '
        'txtFirstName_USA
        '
        Me.txtFirstName_USA.Location = New System.Drawing.Point(9, 33)
        Me.txtFirstName_USA.Name = "txtFirstName_USA"
        Me.txtFirstName_USA.Size = New System.Drawing.Size(161, 20)
        Me.txtFirstName_USA.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "First Name"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkPleaseCallToDiscuss)
        Me.GroupBox3.Controls.Add(Me.chkFax)
        Me.GroupBox3.Controls.Add(Me.chkEmail)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(256, 40)
        Me.GroupBox3.TabIndex = 20
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Send Return Quotation Via"
        '
        'chkPleaseCallToDiscuss
        '
        Me.chkPleaseCallToDiscuss.AutoSize = True
        Me.chkPleaseCallToDiscuss.Location = New System.Drawing.Point(122, 18)
        Me.chkPleaseCallToDiscuss.Name = "chkPleaseCallToDiscuss"
        Me.chkPleaseCallToDiscuss.Size = New System.Drawing.Size(134, 17)
        Me.chkPleaseCallToDiscuss.TabIndex = 8
        Me.chkPleaseCallToDiscuss.TabStop = False
        Me.chkPleaseCallToDiscuss.Text = "Please Call To Discuss"
        Me.chkPleaseCallToDiscuss.UseVisualStyleBackColor = True
        '
        'chkFax
        '
        Me.chkFax.AutoSize = True
        Me.chkFax.Location = New System.Drawing.Point(72, 18)
        Me.chkFax.Name = "chkFax"
        Me.chkFax.Size = New System.Drawing.Size(43, 17)
        Me.chkFax.TabIndex = 7
        Me.chkFax.TabStop = False
        Me.chkFax.Text = "Fax"
        Me.chkFax.UseVisualStyleBackColor = True
        '
        'chkEmail
        '
        Me.chkEmail.AutoSize = True
        Me.chkEmail.Location = New System.Drawing.Point(14, 18)
        Me.chkEmail.Name = "chkEmail"
        Me.chkEmail.Size = New System.Drawing.Size(51, 17)
        Me.chkEmail.TabIndex = 6
        Me.chkEmail.TabStop = False
        Me.chkEmail.Text = "Email"
        Me.chkEmail.UseVisualStyleBackColor = True
        '
        'btnEditHideInfo
        '
        Me.btnEditHideInfo.Location = New System.Drawing.Point(277, 17)
        Me.btnEditHideInfo.Name = "btnEditHideInfo"
        Me.btnEditHideInfo.Size = New System.Drawing.Size(83, 23)
        Me.btnEditHideInfo.TabIndex = 1
        Me.btnEditHideInfo.TabStop = False
        Me.btnEditHideInfo.Text = "&Hide Info"
        Me.btnEditHideInfo.UseVisualStyleBackColor = True
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.StatusStrip1)
        Me.pnlBottom.Controls.Add(Me.btnStartNewJob)
        Me.pnlBottom.Controls.Add(Me.chkPreviewFirst)
        Me.pnlBottom.Controls.Add(Me.btnCancel)
        Me.pnlBottom.Controls.Add(Me.grpSystemAssignedJobData)
        Me.pnlBottom.Controls.Add(Me.btnSendQuoteRequest)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 557)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(389, 178)
        Me.pnlBottom.TabIndex = 2
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsslMain})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 156)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(389, 22)
        Me.StatusStrip1.TabIndex = 66
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tsslMain
        '
        Me.tsslMain.Name = "tsslMain"
        Me.tsslMain.Size = New System.Drawing.Size(121, 17)
        Me.tsslMain.Text = "ToolStripStatusLabel1"
        '
        'btnStartNewJob
        '
        Me.btnStartNewJob.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnStartNewJob.Location = New System.Drawing.Point(20, 114)
        Me.btnStartNewJob.Name = "btnStartNewJob"
        Me.btnStartNewJob.Size = New System.Drawing.Size(152, 23)
        Me.btnStartNewJob.TabIndex = 65
        Me.btnStartNewJob.Text = "Start &New Job"
        Me.btnStartNewJob.UseVisualStyleBackColor = True
        '
        'chkPreviewFirst
        '
        Me.chkPreviewFirst.AutoSize = True
        Me.chkPreviewFirst.Location = New System.Drawing.Point(192, 10)
        Me.chkPreviewFirst.Name = "chkPreviewFirst"
        Me.chkPreviewFirst.Size = New System.Drawing.Size(86, 17)
        Me.chkPreviewFirst.TabIndex = 64
        Me.chkPreviewFirst.Text = "&Preview First"
        Me.chkPreviewFirst.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(285, 114)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSendQuoteRequest
        '
        Me.btnSendQuoteRequest.Location = New System.Drawing.Point(16, 6)
        Me.btnSendQuoteRequest.Name = "btnSendQuoteRequest"
        Me.btnSendQuoteRequest.Size = New System.Drawing.Size(152, 23)
        Me.btnSendQuoteRequest.TabIndex = 0
        Me.btnSendQuoteRequest.Text = "Send &Quote Request"
        Me.btnSendQuoteRequest.UseVisualStyleBackColor = True
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.pnlNotes)
        Me.pnlMain.Controls.Add(Me.pnlQuantityDeliveryDate)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 261)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlMain.Size = New System.Drawing.Size(389, 296)
        Me.pnlMain.TabIndex = 1
        '
        'pnlNotes
        '
        Me.pnlNotes.Controls.Add(Me.grpNotes)
        Me.pnlNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlNotes.Location = New System.Drawing.Point(10, 171)
        Me.pnlNotes.Name = "pnlNotes"
        Me.pnlNotes.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlNotes.Size = New System.Drawing.Size(369, 115)
        Me.pnlNotes.TabIndex = 2
        '
        'grpNotes
        '
        Me.grpNotes.Controls.Add(Me.txtNotes)
        Me.grpNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpNotes.Location = New System.Drawing.Point(10, 10)
        Me.grpNotes.Name = "grpNotes"
        Me.grpNotes.Padding = New System.Windows.Forms.Padding(7)
        Me.grpNotes.Size = New System.Drawing.Size(349, 95)
        Me.grpNotes.TabIndex = 5
        Me.grpNotes.TabStop = False
        Me.grpNotes.Text = "Notes"
        '
        'txtNotes
        '
        Me.txtNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtNotes.Location = New System.Drawing.Point(7, 20)
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtNotes.Size = New System.Drawing.Size(335, 68)
        Me.txtNotes.TabIndex = 0
        '
        'pnlQuantityDeliveryDate
        '
        Me.pnlQuantityDeliveryDate.Controls.Add(Me.GroupBox3)
        Me.pnlQuantityDeliveryDate.Controls.Add(Me.btnEditHideInfo)
        Me.pnlQuantityDeliveryDate.Controls.Add(Me.txtMyJobRevision)
        Me.pnlQuantityDeliveryDate.Controls.Add(Me.Label19)
        Me.pnlQuantityDeliveryDate.Controls.Add(Me.txtMyJobName)
        Me.pnlQuantityDeliveryDate.Controls.Add(Me.Label18)
        Me.pnlQuantityDeliveryDate.Controls.Add(Me.btnOptions)
        Me.pnlQuantityDeliveryDate.Controls.Add(Me.dtp_1)
        Me.pnlQuantityDeliveryDate.Controls.Add(Me.txtBoardQty_1)
        Me.pnlQuantityDeliveryDate.Controls.Add(Me.dtp_0)
        Me.pnlQuantityDeliveryDate.Controls.Add(Me.Label10)
        Me.pnlQuantityDeliveryDate.Controls.Add(Me.txtBoardQty_0)
        Me.pnlQuantityDeliveryDate.Controls.Add(Me.Label1)
        Me.pnlQuantityDeliveryDate.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlQuantityDeliveryDate.Location = New System.Drawing.Point(10, 10)
        Me.pnlQuantityDeliveryDate.Name = "pnlQuantityDeliveryDate"
        Me.pnlQuantityDeliveryDate.Size = New System.Drawing.Size(369, 161)
        Me.pnlQuantityDeliveryDate.TabIndex = 1
        '
        'txtMyJobRevision
        '
        Me.txtMyJobRevision.Location = New System.Drawing.Point(201, 64)
        Me.txtMyJobRevision.Name = "txtMyJobRevision"
        Me.txtMyJobRevision.Size = New System.Drawing.Size(160, 20)
        Me.txtMyJobRevision.TabIndex = 1
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(198, 48)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(85, 13)
        Me.Label19.TabIndex = 4
        Me.Label19.Text = "My Job Revision"
        '
        'txtMyJobName
        '
        Me.txtMyJobName.Location = New System.Drawing.Point(14, 64)
        Me.txtMyJobName.Name = "txtMyJobName"
        Me.txtMyJobName.Size = New System.Drawing.Size(176, 20)
        Me.txtMyJobName.TabIndex = 0
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(11, 48)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(72, 13)
        Me.Label18.TabIndex = 2
        Me.Label18.Text = "My Job Name"
        '
        'btnOptions
        '
        Me.btnOptions.Location = New System.Drawing.Point(277, 104)
        Me.btnOptions.Name = "btnOptions"
        Me.btnOptions.Size = New System.Drawing.Size(84, 23)
        Me.btnOptions.TabIndex = 10
        Me.btnOptions.TabStop = False
        Me.btnOptions.Text = "&Options"
        Me.btnOptions.UseVisualStyleBackColor = True
        '
        'dtp_1
        '
        Me.dtp_1.Location = New System.Drawing.Point(71, 129)
        Me.dtp_1.Name = "dtp_1"
        Me.dtp_1.Size = New System.Drawing.Size(200, 20)
        Me.dtp_1.TabIndex = 5
        '
        'txtBoardQty_1
        '
        Me.txtBoardQty_1.Location = New System.Drawing.Point(14, 129)
        Me.txtBoardQty_1.Name = "txtBoardQty_1"
        Me.txtBoardQty_1.Size = New System.Drawing.Size(51, 20)
        Me.txtBoardQty_1.TabIndex = 4
        Me.txtBoardQty_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'dtp_0
        '
        Me.dtp_0.Location = New System.Drawing.Point(71, 103)
        Me.dtp_0.Name = "dtp_0"
        Me.dtp_0.Size = New System.Drawing.Size(200, 20)
        Me.dtp_0.TabIndex = 3
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(68, 87)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(197, 13)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "Date Shipment To Arrive At My Location"
        '
        'txtBoardQty_0
        '
        Me.txtBoardQty_0.Location = New System.Drawing.Point(14, 103)
        Me.txtBoardQty_0.Name = "txtBoardQty_0"
        Me.txtBoardQty_0.Size = New System.Drawing.Size(51, 20)
        Me.txtBoardQty_0.TabIndex = 2
        Me.txtBoardQty_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 87)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Board Qty"
        '
        'PrepareRequestForQuote
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(389, 735)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "PrepareRequestForQuote"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Prepare Request For Quote"
        Me.grpSystemAssignedJobData.ResumeLayout(False)
        Me.grpSystemAssignedJobData.PerformLayout()
        Me.pnlTop.ResumeLayout(False)
        Me.pnlMyContactInfo_Germany.ResumeLayout(False)
        Me.grpMyContactInfo_Germany.ResumeLayout(False)
        Me.grpMyContactInfo_Germany.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.pnlMyContactInfo_USA.ResumeLayout(False)
        Me.grpMyContactInfo_USA.ResumeLayout(False)
        Me.grpMyContactInfo_USA.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlBottom.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.pnlMain.ResumeLayout(False)
        Me.pnlNotes.ResumeLayout(False)
        Me.grpNotes.ResumeLayout(False)
        Me.grpNotes.PerformLayout()
        Me.pnlQuantityDeliveryDate.ResumeLayout(False)
        Me.pnlQuantityDeliveryDate.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
