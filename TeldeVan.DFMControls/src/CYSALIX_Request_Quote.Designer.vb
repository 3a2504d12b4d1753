<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CYSALIX_Request_Quote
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CYSALIX_Request_Quote))
        Me.lblQuoteNumber = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtJobName = New System.Windows.Forms.TextBox()
        Me.lblEZPCBQuoteUserID = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.grpSystemAssignedJobData = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.grpPleaseSpecify = New System.Windows.Forms.GroupBox()
        Me.txtRevision = New System.Windows.Forms.TextBox()
        Me.btnRequestQuote = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout
        Me.grpSystemAssignedJobData.SuspendLayout
        Me.grpPleaseSpecify.SuspendLayout
        Me.SuspendLayout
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
        'Label4
        '
        Me.Label4.AutoSize = true
        Me.Label4.Location = New System.Drawing.Point(240, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 13)
        Me.Label4.TabIndex = 52
        Me.Label4.Text = "Revision"
        '
        'txtJobName
        '
        Me.txtJobName.Location = New System.Drawing.Point(6, 32)
        Me.txtJobName.Name = "txtJobName"
        Me.txtJobName.Size = New System.Drawing.Size(224, 20)
        Me.txtJobName.TabIndex = 51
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
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Location = New System.Drawing.Point(3, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 13)
        Me.Label2.TabIndex = 50
        Me.Label2.Text = "Job Name"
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
        Me.Panel1.TabIndex = 63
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
        'grpSystemAssignedJobData
        '
        Me.grpSystemAssignedJobData.Controls.Add(Me.lblQuoteNumber)
        Me.grpSystemAssignedJobData.Controls.Add(Me.Label6)
        Me.grpSystemAssignedJobData.Controls.Add(Me.lblEZPCBQuoteUserID)
        Me.grpSystemAssignedJobData.Controls.Add(Me.Label8)
        Me.grpSystemAssignedJobData.Location = New System.Drawing.Point(13, 288)
        Me.grpSystemAssignedJobData.Name = "grpSystemAssignedJobData"
        Me.grpSystemAssignedJobData.Size = New System.Drawing.Size(354, 73)
        Me.grpSystemAssignedJobData.TabIndex = 65
        Me.grpSystemAssignedJobData.TabStop = false
        Me.grpSystemAssignedJobData.Text = "System Assigned Job Data"
        '
        'Label8
        '
        Me.Label8.AutoSize = true
        Me.Label8.Location = New System.Drawing.Point(3, 21)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(110, 13)
        Me.Label8.TabIndex = 50
        Me.Label8.Text = "EZPCBQuote User ID"
        '
        'grpPleaseSpecify
        '
        Me.grpPleaseSpecify.Controls.Add(Me.txtRevision)
        Me.grpPleaseSpecify.Controls.Add(Me.btnRequestQuote)
        Me.grpPleaseSpecify.Controls.Add(Me.Label4)
        Me.grpPleaseSpecify.Controls.Add(Me.txtJobName)
        Me.grpPleaseSpecify.Controls.Add(Me.Label2)
        Me.grpPleaseSpecify.Location = New System.Drawing.Point(13, 191)
        Me.grpPleaseSpecify.Name = "grpPleaseSpecify"
        Me.grpPleaseSpecify.Size = New System.Drawing.Size(354, 91)
        Me.grpPleaseSpecify.TabIndex = 64
        Me.grpPleaseSpecify.TabStop = false
        Me.grpPleaseSpecify.Text = "Please Specify"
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
        'CYSALIX_Request_Quote
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.grpSystemAssignedJobData)
        Me.Controls.Add(Me.grpPleaseSpecify)
        Me.Name = "CYSALIX_Request_Quote"
        Me.Tag = "Teldavel.Common"
        Me.Panel1.ResumeLayout(false)
        Me.Panel1.PerformLayout
        Me.grpSystemAssignedJobData.ResumeLayout(false)
        Me.grpSystemAssignedJobData.PerformLayout
        Me.grpPleaseSpecify.ResumeLayout(false)
        Me.grpPleaseSpecify.PerformLayout
        Me.ResumeLayout(false)

    End Sub
    Friend WithEvents lblQuoteNumber As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents txtJobName As TextBox
    Friend WithEvents lblEZPCBQuoteUserID As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label27 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents grpSystemAssignedJobData As GroupBox
    Friend WithEvents Label8 As Label
    Friend WithEvents grpPleaseSpecify As GroupBox
    Friend WithEvents txtRevision As TextBox
    Friend WithEvents btnRequestQuote As Button
End Class
