<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DFMReviewCompleted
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
        Me.lblMessage = New System.Windows.Forms.Label
        Me.chkOKToUploadFilesToTeldeVan = New System.Windows.Forms.CheckBox
        Me.lnkWhatsThis = New System.Windows.Forms.LinkLabel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblMessage
        '
        Me.lblMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.Location = New System.Drawing.Point(12, 9)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(380, 60)
        Me.lblMessage.TabIndex = 0
        Me.lblMessage.Text = "Congratulations!  The DFM Review process has completed." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Would you like to get an instant quote now?"
        '
        'chkOKToUploadFilesToTeldeVan
        '
        Me.chkOKToUploadFilesToTeldeVan.AutoSize = True
        Me.chkOKToUploadFilesToTeldeVan.Location = New System.Drawing.Point(15, 80)
        Me.chkOKToUploadFilesToTeldeVan.Name = "chkOKToUploadFilesToTeldeVan"
        Me.chkOKToUploadFilesToTeldeVan.Size = New System.Drawing.Size(230, 17)
        Me.chkOKToUploadFilesToTeldeVan.TabIndex = 1
        Me.chkOKToUploadFilesToTeldeVan.Text = "OK to upload my files to TeldeVan"
        Me.chkOKToUploadFilesToTeldeVan.UseVisualStyleBackColor = True
        '
        'lnkWhatsThis
        '
        Me.lnkWhatsThis.AutoSize = True
        Me.lnkWhatsThis.Location = New System.Drawing.Point(300, 81)
        Me.lnkWhatsThis.Name = "lnkWhatsThis"
        Me.lnkWhatsThis.Size = New System.Drawing.Size(70, 13)
        Me.lnkWhatsThis.TabIndex = 2
        Me.lnkWhatsThis.TabStop = True
        Me.lnkWhatsThis.Text = "What's this?"
        '
        'OK_Button
        '
        Me.OK_Button.Location = New System.Drawing.Point(160, 112)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(130, 23)
        Me.OK_Button.TabIndex = 3
        Me.OK_Button.Text = "Get An Instant Quote"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(296, 112)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(96, 23)
        Me.Cancel_Button.TabIndex = 4
        Me.Cancel_Button.Text = "Not Now"
        '
        'DFMReviewCompleted
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(404, 147)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.chkOKToUploadFilesToTeldeVan)
        Me.Controls.Add(Me.lnkWhatsThis)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.Cancel_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DFMReviewCompleted"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "DFM Review Completed"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents chkOKToUploadFilesToTeldeVan As System.Windows.Forms.CheckBox
    Friend WithEvents lnkWhatsThis As System.Windows.Forms.LinkLabel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button

End Class
