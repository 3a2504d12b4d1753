<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class PUCM_Request_Quote_2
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
        Me.lblQuoteNumber = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblEZPCBQuoteUserID = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.grpSystemAssignedJobData = New System.Windows.Forms.GroupBox()
        Me.grpSendReturnQuotationVia = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnCallMe_Edit = New System.Windows.Forms.Button()
        Me.btnFax_Edit = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.txtFaxNumber = New System.Windows.Forms.TextBox()
        Me.btnEmail_Edit = New System.Windows.Forms.Button()
        Me.cboEmailAddresses = New System.Windows.Forms.ComboBox()
        Me.chkCallMe = New System.Windows.Forms.CheckBox()
        Me.chkFax = New System.Windows.Forms.CheckBox()
        Me.chkEmail = New System.Windows.Forms.CheckBox()
        Me.btnOptions = New System.Windows.Forms.Button()
        Me.dtp_1 = New System.Windows.Forms.DateTimePicker()
        Me.txtBoardQty_1 = New System.Windows.Forms.TextBox()
        Me.dtp_0 = New System.Windows.Forms.DateTimePicker()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtBoardQty_0 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnShowQuoteFlow = New System.Windows.Forms.Button()
        Me.chkUploadJobToTeldeVan = New System.Windows.Forms.CheckBox()
        Me.txtRevision = New System.Windows.Forms.TextBox()
        Me.btnRequestQuote = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtJobName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnAddMessage = New System.Windows.Forms.Button()
        Me.grpSystemAssignedJobData.SuspendLayout()
        Me.grpSendReturnQuotationVia.SuspendLayout()
        Me.SuspendLayout()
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
        'grpSystemAssignedJobData
        '
        Me.grpSystemAssignedJobData.Controls.Add(Me.lblQuoteNumber)
        Me.grpSystemAssignedJobData.Controls.Add(Me.Label6)
        Me.grpSystemAssignedJobData.Controls.Add(Me.lblEZPCBQuoteUserID)
        Me.grpSystemAssignedJobData.Controls.Add(Me.Label8)
        Me.grpSystemAssignedJobData.Location = New System.Drawing.Point(13, 281)
        Me.grpSystemAssignedJobData.Name = "grpSystemAssignedJobData"
        Me.grpSystemAssignedJobData.Size = New System.Drawing.Size(354, 73)
        Me.grpSystemAssignedJobData.TabIndex = 65
        Me.grpSystemAssignedJobData.TabStop = False
        Me.grpSystemAssignedJobData.Text = "System Assigned Job Data"
        '
        'grpSendReturnQuotationVia
        '
        Me.grpSendReturnQuotationVia.Controls.Add(Me.Button1)
        Me.grpSendReturnQuotationVia.Controls.Add(Me.ComboBox1)
        Me.grpSendReturnQuotationVia.Controls.Add(Me.Label3)
        Me.grpSendReturnQuotationVia.Controls.Add(Me.btnCallMe_Edit)
        Me.grpSendReturnQuotationVia.Controls.Add(Me.btnFax_Edit)
        Me.grpSendReturnQuotationVia.Controls.Add(Me.TextBox1)
        Me.grpSendReturnQuotationVia.Controls.Add(Me.txtFaxNumber)
        Me.grpSendReturnQuotationVia.Controls.Add(Me.btnEmail_Edit)
        Me.grpSendReturnQuotationVia.Controls.Add(Me.cboEmailAddresses)
        Me.grpSendReturnQuotationVia.Controls.Add(Me.chkCallMe)
        Me.grpSendReturnQuotationVia.Controls.Add(Me.chkFax)
        Me.grpSendReturnQuotationVia.Controls.Add(Me.chkEmail)
        Me.grpSendReturnQuotationVia.Location = New System.Drawing.Point(12, 3)
        Me.grpSendReturnQuotationVia.Name = "grpSendReturnQuotationVia"
        Me.grpSendReturnQuotationVia.Size = New System.Drawing.Size(355, 116)
        Me.grpSendReturnQuotationVia.TabIndex = 66
        Me.grpSendReturnQuotationVia.TabStop = False
        Me.grpSendReturnQuotationVia.Text = "Send Return Quotation Via"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(293, 89)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(59, 23)
        Me.Button1.TabIndex = 84
        Me.Button1.Text = "Edit"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(73, 90)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(214, 21)
        Me.ComboBox1.TabIndex = 83
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(23, 94)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(44, 13)
        Me.Label3.TabIndex = 82
        Me.Label3.Text = "Ship To"
        '
        'btnCallMe_Edit
        '
        Me.btnCallMe_Edit.Location = New System.Drawing.Point(293, 65)
        Me.btnCallMe_Edit.Name = "btnCallMe_Edit"
        Me.btnCallMe_Edit.Size = New System.Drawing.Size(59, 23)
        Me.btnCallMe_Edit.TabIndex = 8
        Me.btnCallMe_Edit.Text = "Edit"
        Me.btnCallMe_Edit.UseVisualStyleBackColor = True
        '
        'btnFax_Edit
        '
        Me.btnFax_Edit.Location = New System.Drawing.Point(293, 41)
        Me.btnFax_Edit.Name = "btnFax_Edit"
        Me.btnFax_Edit.Size = New System.Drawing.Size(59, 23)
        Me.btnFax_Edit.TabIndex = 7
        Me.btnFax_Edit.Text = "Edit"
        Me.btnFax_Edit.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(73, 66)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(214, 20)
        Me.TextBox1.TabIndex = 6
        '
        'txtFaxNumber
        '
        Me.txtFaxNumber.Location = New System.Drawing.Point(73, 42)
        Me.txtFaxNumber.Name = "txtFaxNumber"
        Me.txtFaxNumber.ReadOnly = True
        Me.txtFaxNumber.Size = New System.Drawing.Size(214, 20)
        Me.txtFaxNumber.TabIndex = 5
        '
        'btnEmail_Edit
        '
        Me.btnEmail_Edit.Location = New System.Drawing.Point(293, 16)
        Me.btnEmail_Edit.Name = "btnEmail_Edit"
        Me.btnEmail_Edit.Size = New System.Drawing.Size(59, 23)
        Me.btnEmail_Edit.TabIndex = 4
        Me.btnEmail_Edit.Text = "Edit"
        Me.btnEmail_Edit.UseVisualStyleBackColor = True
        '
        'cboEmailAddresses
        '
        Me.cboEmailAddresses.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEmailAddresses.FormattingEnabled = True
        Me.cboEmailAddresses.Location = New System.Drawing.Point(73, 17)
        Me.cboEmailAddresses.Name = "cboEmailAddresses"
        Me.cboEmailAddresses.Size = New System.Drawing.Size(214, 21)
        Me.cboEmailAddresses.TabIndex = 3
        '
        'chkCallMe
        '
        Me.chkCallMe.AutoSize = True
        Me.chkCallMe.Location = New System.Drawing.Point(7, 68)
        Me.chkCallMe.Name = "chkCallMe"
        Me.chkCallMe.Size = New System.Drawing.Size(61, 17)
        Me.chkCallMe.TabIndex = 2
        Me.chkCallMe.Text = "Call Me"
        Me.chkCallMe.UseVisualStyleBackColor = True
        '
        'chkFax
        '
        Me.chkFax.AutoSize = True
        Me.chkFax.Location = New System.Drawing.Point(7, 44)
        Me.chkFax.Name = "chkFax"
        Me.chkFax.Size = New System.Drawing.Size(43, 17)
        Me.chkFax.TabIndex = 1
        Me.chkFax.Text = "Fax"
        Me.chkFax.UseVisualStyleBackColor = True
        '
        'chkEmail
        '
        Me.chkEmail.AutoSize = True
        Me.chkEmail.Location = New System.Drawing.Point(7, 19)
        Me.chkEmail.Name = "chkEmail"
        Me.chkEmail.Size = New System.Drawing.Size(51, 17)
        Me.chkEmail.TabIndex = 0
        Me.chkEmail.Text = "Email"
        Me.chkEmail.UseVisualStyleBackColor = True
        '
        'btnOptions
        '
        Me.btnOptions.Location = New System.Drawing.Point(276, 177)
        Me.btnOptions.Name = "btnOptions"
        Me.btnOptions.Size = New System.Drawing.Size(88, 23)
        Me.btnOptions.TabIndex = 80
        Me.btnOptions.TabStop = False
        Me.btnOptions.Text = "&Options"
        Me.btnOptions.UseVisualStyleBackColor = True
        '
        'dtp_1
        '
        Me.dtp_1.Location = New System.Drawing.Point(70, 204)
        Me.dtp_1.Name = "dtp_1"
        Me.dtp_1.Size = New System.Drawing.Size(200, 20)
        Me.dtp_1.TabIndex = 77
        '
        'txtBoardQty_1
        '
        Me.txtBoardQty_1.Location = New System.Drawing.Point(13, 204)
        Me.txtBoardQty_1.Name = "txtBoardQty_1"
        Me.txtBoardQty_1.Size = New System.Drawing.Size(51, 20)
        Me.txtBoardQty_1.TabIndex = 76
        Me.txtBoardQty_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'dtp_0
        '
        Me.dtp_0.Location = New System.Drawing.Point(70, 178)
        Me.dtp_0.Name = "dtp_0"
        Me.dtp_0.Size = New System.Drawing.Size(200, 20)
        Me.dtp_0.TabIndex = 75
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(67, 162)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(197, 13)
        Me.Label10.TabIndex = 79
        Me.Label10.Text = "Date Shipment To Arrive At My Location"
        '
        'txtBoardQty_0
        '
        Me.txtBoardQty_0.Location = New System.Drawing.Point(13, 178)
        Me.txtBoardQty_0.Name = "txtBoardQty_0"
        Me.txtBoardQty_0.Size = New System.Drawing.Size(51, 20)
        Me.txtBoardQty_0.TabIndex = 74
        Me.txtBoardQty_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 162)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 13)
        Me.Label1.TabIndex = 78
        Me.Label1.Text = "Board Qty"
        '
        'btnShowQuoteFlow
        '
        Me.btnShowQuoteFlow.Location = New System.Drawing.Point(19, 230)
        Me.btnShowQuoteFlow.Name = "btnShowQuoteFlow"
        Me.btnShowQuoteFlow.Size = New System.Drawing.Size(126, 23)
        Me.btnShowQuoteFlow.TabIndex = 73
        Me.btnShowQuoteFlow.Text = "Show Quote Flow"
        Me.btnShowQuoteFlow.UseVisualStyleBackColor = True
        '
        'chkUploadJobToTeldeVan
        '
        Me.chkUploadJobToTeldeVan.AutoSize = True
        Me.chkUploadJobToTeldeVan.Location = New System.Drawing.Point(18, 259)
        Me.chkUploadJobToTeldeVan.Name = "chkUploadJobToTeldeVan"
        Me.chkUploadJobToTeldeVan.Size = New System.Drawing.Size(152, 17)
        Me.chkUploadJobToTeldeVan.TabIndex = 72
        Me.chkUploadJobToTeldeVan.Text = "Upload Job To TeldeVan"
        Me.chkUploadJobToTeldeVan.UseVisualStyleBackColor = True
        '
        'txtRevision
        '
        Me.txtRevision.Location = New System.Drawing.Point(276, 138)
        Me.txtRevision.Name = "txtRevision"
        Me.txtRevision.Size = New System.Drawing.Size(84, 20)
        Me.txtRevision.TabIndex = 71
        '
        'btnRequestQuote
        '
        Me.btnRequestQuote.Location = New System.Drawing.Point(238, 252)
        Me.btnRequestQuote.Name = "btnRequestQuote"
        Me.btnRequestQuote.Size = New System.Drawing.Size(126, 23)
        Me.btnRequestQuote.TabIndex = 67
        Me.btnRequestQuote.Text = "Request Quote"
        Me.btnRequestQuote.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(273, 122)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 13)
        Me.Label4.TabIndex = 70
        Me.Label4.Text = "Revision"
        '
        'txtJobName
        '
        Me.txtJobName.Location = New System.Drawing.Point(13, 138)
        Me.txtJobName.Name = "txtJobName"
        Me.txtJobName.Size = New System.Drawing.Size(257, 20)
        Me.txtJobName.TabIndex = 69
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(11, 122)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 13)
        Me.Label2.TabIndex = 68
        Me.Label2.Text = "Job Name"
        '
        'btnAddMessage
        '
        Me.btnAddMessage.Location = New System.Drawing.Point(276, 203)
        Me.btnAddMessage.Name = "btnAddMessage"
        Me.btnAddMessage.Size = New System.Drawing.Size(88, 23)
        Me.btnAddMessage.TabIndex = 81
        Me.btnAddMessage.Text = "Add Message"
        Me.btnAddMessage.UseVisualStyleBackColor = True
        '
        'PUCM_Request_Quote_2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.btnAddMessage)
        Me.Controls.Add(Me.btnOptions)
        Me.Controls.Add(Me.dtp_1)
        Me.Controls.Add(Me.txtBoardQty_1)
        Me.Controls.Add(Me.dtp_0)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtBoardQty_0)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnShowQuoteFlow)
        Me.Controls.Add(Me.chkUploadJobToTeldeVan)
        Me.Controls.Add(Me.txtRevision)
        Me.Controls.Add(Me.btnRequestQuote)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtJobName)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.grpSendReturnQuotationVia)
        Me.Controls.Add(Me.grpSystemAssignedJobData)
        Me.Name = "PUCM_Request_Quote_2"
        Me.Tag = "RalneRio.Common"
        Me.grpSystemAssignedJobData.ResumeLayout(False)
        Me.grpSystemAssignedJobData.PerformLayout()
        Me.grpSendReturnQuotationVia.ResumeLayout(False)
        Me.grpSendReturnQuotationVia.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblQuoteNumber As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblEZPCBQuoteUserID As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents grpSystemAssignedJobData As System.Windows.Forms.GroupBox
    Friend WithEvents grpSendReturnQuotationVia As System.Windows.Forms.GroupBox
    Friend WithEvents btnEmail_Edit As System.Windows.Forms.Button
    Friend WithEvents cboEmailAddresses As System.Windows.Forms.ComboBox
    Friend WithEvents chkCallMe As System.Windows.Forms.CheckBox
    Friend WithEvents chkFax As System.Windows.Forms.CheckBox
    Friend WithEvents chkEmail As System.Windows.Forms.CheckBox
    Friend WithEvents btnCallMe_Edit As System.Windows.Forms.Button
    Friend WithEvents btnFax_Edit As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents txtFaxNumber As System.Windows.Forms.TextBox
    Friend WithEvents btnOptions As System.Windows.Forms.Button
    Friend WithEvents dtp_1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtBoardQty_1 As System.Windows.Forms.TextBox
    Friend WithEvents dtp_0 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtBoardQty_0 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnShowQuoteFlow As System.Windows.Forms.Button
    Friend WithEvents chkUploadJobToTeldeVan As System.Windows.Forms.CheckBox
    Friend WithEvents txtRevision As System.Windows.Forms.TextBox
    Friend WithEvents btnRequestQuote As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtJobName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnAddMessage As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label

End Class
