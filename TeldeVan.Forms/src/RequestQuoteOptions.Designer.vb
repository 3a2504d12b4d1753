<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RequestQuoteOptions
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblBoardQty = New System.Windows.Forms.Label()
        Me.lblDelivery = New System.Windows.Forms.Label()
        Me.txtBoardQty_0 = New System.Windows.Forms.TextBox()
        Me.cboDelivery_0 = New System.Windows.Forms.ComboBox()
        Me.txtBoardQty_1 = New System.Windows.Forms.TextBox()
        Me.cboDelivery_1 = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(186, 146)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 4
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(251, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Defaults filled in for each new Request For Quote:"
        '
        'lblBoardQty
        '
        Me.lblBoardQty.AutoSize = True
        Me.lblBoardQty.Location = New System.Drawing.Point(12, 48)
        Me.lblBoardQty.Name = "lblBoardQty"
        Me.lblBoardQty.Size = New System.Drawing.Size(54, 13)
        Me.lblBoardQty.TabIndex = 6
        Me.lblBoardQty.Text = "Board Qty"
        '
        'lblDelivery
        '
        Me.lblDelivery.AutoSize = True
        Me.lblDelivery.Location = New System.Drawing.Point(88, 48)
        Me.lblDelivery.Name = "lblDelivery"
        Me.lblDelivery.Size = New System.Drawing.Size(197, 13)
        Me.lblDelivery.TabIndex = 7
        Me.lblDelivery.Text = "Date Shipment To Arrive At My Location"
        '
        'txtBoardQty_0
        '
        Me.txtBoardQty_0.Location = New System.Drawing.Point(15, 67)
        Me.txtBoardQty_0.Name = "txtBoardQty_0"
        Me.txtBoardQty_0.Size = New System.Drawing.Size(51, 20)
        Me.txtBoardQty_0.TabIndex = 0
        Me.txtBoardQty_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cboDelivery_0
        '
        Me.cboDelivery_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDelivery_0.FormattingEnabled = True
        Me.cboDelivery_0.Items.AddRange(New Object() {"Today", "Next Business Day", "2 Business Days from Today", "3 Business Days from Today", "4 Business Days from Today", "5 Business Days from Today", "1 Week from Today", "2 Weeks from Today", "3 Weeks from Today", "4 Weeks from Today"})
        Me.cboDelivery_0.Location = New System.Drawing.Point(91, 66)
        Me.cboDelivery_0.Name = "cboDelivery_0"
        Me.cboDelivery_0.Size = New System.Drawing.Size(241, 21)
        Me.cboDelivery_0.TabIndex = 1
        '
        'txtBoardQty_1
        '
        Me.txtBoardQty_1.Location = New System.Drawing.Point(15, 98)
        Me.txtBoardQty_1.Name = "txtBoardQty_1"
        Me.txtBoardQty_1.Size = New System.Drawing.Size(51, 20)
        Me.txtBoardQty_1.TabIndex = 2
        Me.txtBoardQty_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cboDelivery_1
        '
        Me.cboDelivery_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDelivery_1.FormattingEnabled = True
        Me.cboDelivery_1.Items.AddRange(New Object() {"Today", "Next Business Day", "2 Business Days from Today", "3 Business Days from Today", "4 Business Days from Today", "5 Business Days from Today", "1 Week from Today", "2 Weeks from Today", "3 Weeks from Today", "4 Weeks from Today"})
        Me.cboDelivery_1.Location = New System.Drawing.Point(91, 97)
        Me.cboDelivery_1.Name = "cboDelivery_1"
        Me.cboDelivery_1.Size = New System.Drawing.Size(241, 21)
        Me.cboDelivery_1.TabIndex = 3
        '
        'RequestQuoteOptions
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(344, 187)
        Me.Controls.Add(Me.cboDelivery_1)
        Me.Controls.Add(Me.txtBoardQty_1)
        Me.Controls.Add(Me.cboDelivery_0)
        Me.Controls.Add(Me.txtBoardQty_0)
        Me.Controls.Add(Me.lblDelivery)
        Me.Controls.Add(Me.lblBoardQty)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RequestQuoteOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Request For Quote Options"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblBoardQty As System.Windows.Forms.Label
    Friend WithEvents lblDelivery As System.Windows.Forms.Label
    Friend WithEvents txtBoardQty_0 As System.Windows.Forms.TextBox
    Friend WithEvents cboDelivery_0 As System.Windows.Forms.ComboBox
    Friend WithEvents txtBoardQty_1 As System.Windows.Forms.TextBox
    Friend WithEvents cboDelivery_1 As System.Windows.Forms.ComboBox

End Class
