<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BudgetaryQuoteOnly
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BudgetaryQuoteOnly))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnSendToTeldeVan = New System.Windows.Forms.Button()
        Me.btnQuoteOnly = New System.Windows.Forms.Button()
        Me.chkDontShowAgain = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 61.11111!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 38.88889!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnSendToTeldeVan, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnQuoteOnly, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(121, 324)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(252, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'btnSendToTeldeVan
        '
        Me.btnSendToTeldeVan.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnSendToTeldeVan.Location = New System.Drawing.Point(3, 3)
        Me.btnSendToTeldeVan.Name = "btnSendToTeldeVan"
        Me.btnSendToTeldeVan.Size = New System.Drawing.Size(147, 23)
        Me.btnSendToTeldeVan.TabIndex = 0
        Me.btnSendToTeldeVan.Text = "Send To TeldeVan"
        '
        'btnQuoteOnly
        '
        Me.btnQuoteOnly.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnQuoteOnly.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuoteOnly.Location = New System.Drawing.Point(156, 3)
        Me.btnQuoteOnly.Name = "btnQuoteOnly"
        Me.btnQuoteOnly.Size = New System.Drawing.Size(93, 23)
        Me.btnQuoteOnly.TabIndex = 1
        Me.btnQuoteOnly.Text = "Quote Only"
        '
        'chkDontShowAgain
        '
        Me.chkDontShowAgain.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkDontShowAgain.AutoSize = True
        Me.chkDontShowAgain.Location = New System.Drawing.Point(5, 331)
        Me.chkDontShowAgain.Name = "chkDontShowAgain"
        Me.chkDontShowAgain.Size = New System.Drawing.Size(111, 17)
        Me.chkDontShowAgain.TabIndex = 1
        Me.chkDontShowAgain.Text = "Don't Show Again"
        Me.chkDontShowAgain.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(12, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(297, 270)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'BudgetaryQuoteOnly
        '
        Me.AcceptButton = Me.btnSendToTeldeVan
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnQuoteOnly
        Me.ClientSize = New System.Drawing.Size(385, 365)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkDontShowAgain)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BudgetaryQuoteOnly"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Budgetary Quote Only"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnSendToTeldeVan As System.Windows.Forms.Button
    Friend WithEvents btnQuoteOnly As System.Windows.Forms.Button
    Friend WithEvents chkDontShowAgain As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
