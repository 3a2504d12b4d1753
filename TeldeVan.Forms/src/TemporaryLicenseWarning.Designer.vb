<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TemporaryLicenseWarning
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TemporaryLicenseWarning))
        Me.OK_Button = New System.Windows.Forms.Button
        Me.lblBetaWarning = New System.Windows.Forms.Label
        Me.cboNumberOfDaysUntilExpiration = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtExpirationDate = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtNumberOfDaysLeft = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK_Button.Location = New System.Drawing.Point(343, 303)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'lblBetaWarning
        '
        Me.lblBetaWarning.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBetaWarning.ForeColor = System.Drawing.Color.DarkRed
        Me.lblBetaWarning.Location = New System.Drawing.Point(12, 9)
        Me.lblBetaWarning.Name = "lblBetaWarning"
        Me.lblBetaWarning.Size = New System.Drawing.Size(427, 192)
        Me.lblBetaWarning.TabIndex = 2
        Me.lblBetaWarning.Text = resources.GetString("lblBetaWarning.Text")
        '
        'cboNumberOfDaysUntilExpiration
        '
        Me.cboNumberOfDaysUntilExpiration.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cboNumberOfDaysUntilExpiration.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNumberOfDaysUntilExpiration.FormattingEnabled = True
        Me.cboNumberOfDaysUntilExpiration.Items.AddRange(New Object() {"5", "10", "30", "45", "90"})
        Me.cboNumberOfDaysUntilExpiration.Location = New System.Drawing.Point(130, 303)
        Me.cboNumberOfDaysUntilExpiration.Name = "cboNumberOfDaysUntilExpiration"
        Me.cboNumberOfDaysUntilExpiration.Size = New System.Drawing.Size(41, 21)
        Me.cboNumberOfDaysUntilExpiration.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 246)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Expiration Date"
        '
        'txtExpirationDate
        '
        Me.txtExpirationDate.Location = New System.Drawing.Point(16, 262)
        Me.txtExpirationDate.Name = "txtExpirationDate"
        Me.txtExpirationDate.ReadOnly = True
        Me.txtExpirationDate.Size = New System.Drawing.Size(189, 20)
        Me.txtExpirationDate.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 308)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(111, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Don't show again until"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(178, 308)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(137, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "days before expiration date."
        '
        'txtNumberOfDaysLeft
        '
        Me.txtNumberOfDaysLeft.Location = New System.Drawing.Point(211, 262)
        Me.txtNumberOfDaysLeft.Name = "txtNumberOfDaysLeft"
        Me.txtNumberOfDaysLeft.ReadOnly = True
        Me.txtNumberOfDaysLeft.Size = New System.Drawing.Size(104, 20)
        Me.txtNumberOfDaysLeft.TabIndex = 9
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(208, 246)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(104, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Number of Days Left"
        '
        'TemporaryLicenseWarning
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(422, 341)
        Me.Controls.Add(Me.txtNumberOfDaysLeft)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtExpirationDate)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboNumberOfDaysUntilExpiration)
        Me.Controls.Add(Me.lblBetaWarning)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TemporaryLicenseWarning"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Temporary EZPCBQuote License"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents lblBetaWarning As System.Windows.Forms.Label
    Friend WithEvents cboNumberOfDaysUntilExpiration As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtExpirationDate As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtNumberOfDaysLeft As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label

End Class
