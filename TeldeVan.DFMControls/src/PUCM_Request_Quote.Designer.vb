<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PUCM_Request_Quote
    Inherits DFMUserControl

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PUCM_Request_Quote))
        Me.btnShowQuoteFlow = New System.Windows.Forms.Button()
        Me.chkUploadJobToTeldeVan = New System.Windows.Forms.CheckBox()
        Me.btnRequestQuote = New System.Windows.Forms.Button()
        Me.grpSystemAssignedJobData = New System.Windows.Forms.GroupBox()
        Me.lblQuoteNumber = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblEZPCBQuoteUserID = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.grpSelectElitePartner = New System.Windows.Forms.GroupBox()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.lnkMoreInfo_RalneRio = New System.Windows.Forms.LinkLabel()
        Me.optChooseBralaRel = New System.Windows.Forms.RadioButton()
        Me.optChooseRalneRio = New System.Windows.Forms.RadioButton()
        Me.pboxBralaRel = New System.Windows.Forms.PictureBox()
        Me.pboxRalneRio = New System.Windows.Forms.PictureBox()
        Me.txtRevision = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtJobName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.grpModifyJobNameAndJobRevision = New System.Windows.Forms.GroupBox()
        Me.grpSystemAssignedJobData.SuspendLayout()
        Me.grpSelectElitePartner.SuspendLayout()
        CType(Me.pboxBralaRel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pboxRalneRio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpModifyJobNameAndJobRevision.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnShowQuoteFlow
        '
        Me.btnShowQuoteFlow.Location = New System.Drawing.Point(232, 255)
        Me.btnShowQuoteFlow.Name = "btnShowQuoteFlow"
        Me.btnShowQuoteFlow.Size = New System.Drawing.Size(126, 23)
        Me.btnShowQuoteFlow.TabIndex = 77
        Me.btnShowQuoteFlow.Text = "Show Quote Flow"
        Me.btnShowQuoteFlow.UseVisualStyleBackColor = True
        '
        'chkUploadJobToTeldeVan
        '
        Me.chkUploadJobToTeldeVan.AutoSize = True
        Me.chkUploadJobToTeldeVan.Location = New System.Drawing.Point(16, 258)
        Me.chkUploadJobToTeldeVan.Name = "chkUploadJobToTeldeVan"
        Me.chkUploadJobToTeldeVan.Size = New System.Drawing.Size(152, 17)
        Me.chkUploadJobToTeldeVan.TabIndex = 76
        Me.chkUploadJobToTeldeVan.Text = "Upload Job To TeldeVan"
        Me.chkUploadJobToTeldeVan.UseVisualStyleBackColor = True
        '
        'btnRequestQuote
        '
        Me.btnRequestQuote.Location = New System.Drawing.Point(232, 215)
        Me.btnRequestQuote.Name = "btnRequestQuote"
        Me.btnRequestQuote.Size = New System.Drawing.Size(126, 23)
        Me.btnRequestQuote.TabIndex = 75
        Me.btnRequestQuote.Text = "Request Quote"
        Me.btnRequestQuote.UseVisualStyleBackColor = True
        '
        'grpSystemAssignedJobData
        '
        Me.grpSystemAssignedJobData.Controls.Add(Me.lblQuoteNumber)
        Me.grpSystemAssignedJobData.Controls.Add(Me.Label6)
        Me.grpSystemAssignedJobData.Controls.Add(Me.lblEZPCBQuoteUserID)
        Me.grpSystemAssignedJobData.Controls.Add(Me.Label8)
        Me.grpSystemAssignedJobData.Location = New System.Drawing.Point(10, 281)
        Me.grpSystemAssignedJobData.Name = "grpSystemAssignedJobData"
        Me.grpSystemAssignedJobData.Size = New System.Drawing.Size(354, 73)
        Me.grpSystemAssignedJobData.TabIndex = 74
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
        'grpSelectElitePartner
        '
        Me.grpSelectElitePartner.Controls.Add(Me.LinkLabel1)
        Me.grpSelectElitePartner.Controls.Add(Me.lnkMoreInfo_RalneRio)
        Me.grpSelectElitePartner.Controls.Add(Me.optChooseBralaRel)
        Me.grpSelectElitePartner.Controls.Add(Me.optChooseRalneRio)
        Me.grpSelectElitePartner.Controls.Add(Me.pboxBralaRel)
        Me.grpSelectElitePartner.Controls.Add(Me.pboxRalneRio)
        Me.grpSelectElitePartner.Location = New System.Drawing.Point(10, 78)
        Me.grpSelectElitePartner.Name = "grpSelectElitePartner"
        Me.grpSelectElitePartner.Size = New System.Drawing.Size(354, 131)
        Me.grpSelectElitePartner.TabIndex = 78
        Me.grpSelectElitePartner.TabStop = False
        Me.grpSelectElitePartner.Text = "Select Elite Partner"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(244, 105)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(52, 13)
        Me.LinkLabel1.TabIndex = 5
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "More Info"
        '
        'lnkMoreInfo_RalneRio
        '
        Me.lnkMoreInfo_RalneRio.AutoSize = True
        Me.lnkMoreInfo_RalneRio.Location = New System.Drawing.Point(45, 105)
        Me.lnkMoreInfo_RalneRio.Name = "lnkMoreInfo_RalneRio"
        Me.lnkMoreInfo_RalneRio.Size = New System.Drawing.Size(52, 13)
        Me.lnkMoreInfo_RalneRio.TabIndex = 4
        Me.lnkMoreInfo_RalneRio.TabStop = True
        Me.lnkMoreInfo_RalneRio.Text = "More Info"
        '
        'optChooseBralaRel
        '
        Me.optChooseBralaRel.AutoSize = True
        Me.optChooseBralaRel.Location = New System.Drawing.Point(228, 85)
        Me.optChooseBralaRel.Name = "optChooseBralaRel"
        Me.optChooseBralaRel.Size = New System.Drawing.Size(95, 17)
        Me.optChooseBralaRel.TabIndex = 3
        Me.optChooseBralaRel.TabStop = True
        Me.optChooseBralaRel.Text = "Choose BralaRel"
        Me.optChooseBralaRel.UseVisualStyleBackColor = True
        '
        'optChooseRalneRio
        '
        Me.optChooseRalneRio.AutoSize = True
        Me.optChooseRalneRio.Location = New System.Drawing.Point(29, 85)
        Me.optChooseRalneRio.Name = "optChooseRalneRio"
        Me.optChooseRalneRio.Size = New System.Drawing.Size(131, 17)
        Me.optChooseRalneRio.TabIndex = 2
        Me.optChooseRalneRio.TabStop = True
        Me.optChooseRalneRio.Text = "Choose RalneRio"
        Me.optChooseRalneRio.UseVisualStyleBackColor = True
        '
        'pboxBralaRel
        '
        Me.pboxBralaRel.Image = CType(resources.GetObject("pboxBralaRel.Image"), System.Drawing.Image)
        Me.pboxBralaRel.Location = New System.Drawing.Point(228, 19)
        Me.pboxBralaRel.Name = "pboxBralaRel"
        Me.pboxBralaRel.Size = New System.Drawing.Size(120, 60)
        Me.pboxBralaRel.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pboxBralaRel.TabIndex = 1
        Me.pboxBralaRel.TabStop = False
        '
        'pboxRalneRio
        '
        Me.pboxRalneRio.Image = CType(resources.GetObject("pboxRalneRio.Image"), System.Drawing.Image)
        Me.pboxRalneRio.Location = New System.Drawing.Point(29, 19)
        Me.pboxRalneRio.Name = "pboxRalneRio"
        Me.pboxRalneRio.Size = New System.Drawing.Size(120, 60)
        Me.pboxRalneRio.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pboxRalneRio.TabIndex = 0
        Me.pboxRalneRio.TabStop = False
        '
        'txtRevision
        '
        Me.txtRevision.Location = New System.Drawing.Point(269, 34)
        Me.txtRevision.Name = "txtRevision"
        Me.txtRevision.Size = New System.Drawing.Size(78, 20)
        Me.txtRevision.TabIndex = 82
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(266, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 13)
        Me.Label4.TabIndex = 81
        Me.Label4.Text = "Revision"
        '
        'txtJobName
        '
        Me.txtJobName.Location = New System.Drawing.Point(6, 34)
        Me.txtJobName.Name = "txtJobName"
        Me.txtJobName.Size = New System.Drawing.Size(257, 20)
        Me.txtJobName.TabIndex = 80
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(4, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 13)
        Me.Label2.TabIndex = 79
        Me.Label2.Text = "Job Name"
        '
        'grpModifyJobNameAndJobRevision
        '
        Me.grpModifyJobNameAndJobRevision.Controls.Add(Me.txtJobName)
        Me.grpModifyJobNameAndJobRevision.Controls.Add(Me.txtRevision)
        Me.grpModifyJobNameAndJobRevision.Controls.Add(Me.Label2)
        Me.grpModifyJobNameAndJobRevision.Controls.Add(Me.Label4)
        Me.grpModifyJobNameAndJobRevision.Location = New System.Drawing.Point(10, 3)
        Me.grpModifyJobNameAndJobRevision.Name = "grpModifyJobNameAndJobRevision"
        Me.grpModifyJobNameAndJobRevision.Size = New System.Drawing.Size(353, 69)
        Me.grpModifyJobNameAndJobRevision.TabIndex = 83
        Me.grpModifyJobNameAndJobRevision.TabStop = False
        Me.grpModifyJobNameAndJobRevision.Text = "Enter Job Name and Job Revision"
        '
        'PUCM_Request_Quote
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.grpModifyJobNameAndJobRevision)
        Me.Controls.Add(Me.grpSelectElitePartner)
        Me.Controls.Add(Me.btnShowQuoteFlow)
        Me.Controls.Add(Me.chkUploadJobToTeldeVan)
        Me.Controls.Add(Me.btnRequestQuote)
        Me.Controls.Add(Me.grpSystemAssignedJobData)
        Me.Name = "PUCM_Request_Quote"
        Me.Tag = "RalneRio.Common"
        Me.grpSystemAssignedJobData.ResumeLayout(False)
        Me.grpSystemAssignedJobData.PerformLayout()
        Me.grpSelectElitePartner.ResumeLayout(False)
        Me.grpSelectElitePartner.PerformLayout()
        CType(Me.pboxBralaRel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pboxRalneRio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpModifyJobNameAndJobRevision.ResumeLayout(False)
        Me.grpModifyJobNameAndJobRevision.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnShowQuoteFlow As System.Windows.Forms.Button
    Friend WithEvents chkUploadJobToTeldeVan As System.Windows.Forms.CheckBox
    Friend WithEvents btnRequestQuote As System.Windows.Forms.Button
    Friend WithEvents grpSystemAssignedJobData As System.Windows.Forms.GroupBox
    Friend WithEvents lblQuoteNumber As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblEZPCBQuoteUserID As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents grpSelectElitePartner As System.Windows.Forms.GroupBox
    Friend WithEvents pboxBralaRel As System.Windows.Forms.PictureBox
    Friend WithEvents pboxRalneRio As System.Windows.Forms.PictureBox
    Friend WithEvents txtRevision As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtJobName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents optChooseBralaRel As System.Windows.Forms.RadioButton
    Friend WithEvents optChooseRalneRio As System.Windows.Forms.RadioButton
    Friend WithEvents grpModifyJobNameAndJobRevision As System.Windows.Forms.GroupBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkMoreInfo_RalneRio As System.Windows.Forms.LinkLabel

End Class
