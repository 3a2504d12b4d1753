<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LOCM_Request_Quote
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LOCM_Request_Quote))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtRevision = New System.Windows.Forms.TextBox()
        Me.btnRequestQuote = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.grpPleaseSpecify = New System.Windows.Forms.GroupBox()
        Me.txtJobName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblQuoteNumber = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblEZPCBQuoteUserID = New System.Windows.Forms.Label()
        Me.grpSystemAssignedJobData = New System.Windows.Forms.GroupBox()
        Me.Panel1.SuspendLayout
        Me.grpPleaseSpecify.SuspendLayout
        Me.grpSystemAssignedJobData.SuspendLayout
        Me.SuspendLayout
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel1.Controls.Add(Me.Label27)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(380, 163)
        Me.Panel1.TabIndex = 60
        '
        'Label27
        '
        Me.Label27.AutoSize = true
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label27.ForeColor = System.Drawing.Color.DarkRed
        Me.Label27.Location = New System.Drawing.Point(27, 33)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(337, 112)
        Me.Label27.TabIndex = 6
        Me.Label27.Text = resources.GetString("Label27.Text")
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0,Byte),Integer), CType(CType(0,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(380, 33)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Please specify the items requested below."
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtRevision
        '
        Me.txtRevision.Location = New System.Drawing.Point(243, 32)
        Me.txtRevision.Name = "txtRevision"
        Me.txtRevision.Size = New System.Drawing.Size(105, 20)
        Me.txtRevision.TabIndex = 53
        '
        'btnRequestQuote
        '
        Me.btnRequestQuote.Location = New System.Drawing.Point(243, 58)
        Me.btnRequestQuote.Name = "btnRequestQuote"
        Me.btnRequestQuote.Size = New System.Drawing.Size(105, 23)
        Me.btnRequestQuote.TabIndex = 42
        Me.btnRequestQuote.Text = "Request Quote"
        Me.btnRequestQuote.UseVisualStyleBackColor = true
        '
        'Label8
        '
        Me.Label8.AutoSize = true
        Me.Label8.Location = New System.Drawing.Point(3, 21)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(99, 13)
        Me.Label8.TabIndex = 50
        Me.Label8.Text = "Smart DFM User ID"
        '
        'Label4
        '
        Me.Label4.AutoSize = true
        Me.Label4.Location = New System.Drawing.Point(240, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 13)
        Me.Label4.TabIndex = 52
        Me.Label4.Text = "Revision"
        '
        'grpPleaseSpecify
        '
        Me.grpPleaseSpecify.Controls.Add(Me.txtRevision)
        Me.grpPleaseSpecify.Controls.Add(Me.btnRequestQuote)
        Me.grpPleaseSpecify.Controls.Add(Me.Label4)
        Me.grpPleaseSpecify.Controls.Add(Me.txtJobName)
        Me.grpPleaseSpecify.Controls.Add(Me.Label2)
        Me.grpPleaseSpecify.Location = New System.Drawing.Point(13, 181)
        Me.grpPleaseSpecify.Name = "grpPleaseSpecify"
        Me.grpPleaseSpecify.Size = New System.Drawing.Size(354, 91)
        Me.grpPleaseSpecify.TabIndex = 61
        Me.grpPleaseSpecify.TabStop = false
        Me.grpPleaseSpecify.Text = "Please Specify"
        '
        'txtJobName
        '
        Me.txtJobName.Location = New System.Drawing.Point(6, 32)
        Me.txtJobName.Name = "txtJobName"
        Me.txtJobName.Size = New System.Drawing.Size(224, 20)
        Me.txtJobName.TabIndex = 51
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Location = New System.Drawing.Point(3, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 13)
        Me.Label2.TabIndex = 50
        Me.Label2.Text = "Job Name"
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
        Me.Label6.AutoSize = true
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
        'grpSystemAssignedJobData
        '
        Me.grpSystemAssignedJobData.Controls.Add(Me.lblQuoteNumber)
        Me.grpSystemAssignedJobData.Controls.Add(Me.Label6)
        Me.grpSystemAssignedJobData.Controls.Add(Me.lblEZPCBQuoteUserID)
        Me.grpSystemAssignedJobData.Controls.Add(Me.Label8)
        Me.grpSystemAssignedJobData.Location = New System.Drawing.Point(13, 278)
        Me.grpSystemAssignedJobData.Name = "grpSystemAssignedJobData"
        Me.grpSystemAssignedJobData.Size = New System.Drawing.Size(354, 73)
        Me.grpSystemAssignedJobData.TabIndex = 62
        Me.grpSystemAssignedJobData.TabStop = false
        Me.grpSystemAssignedJobData.Text = "System Assigned Job Data"
        '
        'LOCM_Request_Quote
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.grpPleaseSpecify)
        Me.Controls.Add(Me.grpSystemAssignedJobData)
        Me.Name = "LOCM_Request_Quote"
        Me.Tag = "BralaRel GmbH.Common"
        Me.Panel1.ResumeLayout(false)
        Me.Panel1.PerformLayout
        Me.grpPleaseSpecify.ResumeLayout(false)
        Me.grpPleaseSpecify.PerformLayout
        Me.grpSystemAssignedJobData.ResumeLayout(false)
        Me.grpSystemAssignedJobData.PerformLayout
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtRevision As System.Windows.Forms.TextBox
    Friend WithEvents btnRequestQuote As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents grpPleaseSpecify As System.Windows.Forms.GroupBox
    Friend WithEvents txtJobName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblQuoteNumber As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblEZPCBQuoteUserID As System.Windows.Forms.Label
    Friend WithEvents grpSystemAssignedJobData As System.Windows.Forms.GroupBox

End Class
