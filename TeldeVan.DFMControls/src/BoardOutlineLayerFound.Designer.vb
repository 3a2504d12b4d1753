<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BoardOutlineLayerFound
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
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.btnKeepOutline = New System.Windows.Forms.Button()
        Me.btnReplaceOutline = New System.Windows.Forms.Button()
        Me.btnNewOutlineLayer = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblMessage
        '
        Me.lblMessage.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.Location = New System.Drawing.Point(10, 10)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(374, 90)
        Me.lblMessage.TabIndex = 0
        Me.lblMessage.Text = "Board outline layer found."
        '
        'btnKeepOutline
        '
        Me.btnKeepOutline.DialogResult = System.Windows.Forms.DialogResult.Ignore
        Me.btnKeepOutline.Location = New System.Drawing.Point(13, 110)
        Me.btnKeepOutline.Name = "btnKeepOutline"
        Me.btnKeepOutline.Size = New System.Drawing.Size(368, 27)
        Me.btnKeepOutline.TabIndex = 1
        Me.btnKeepOutline.Text = "Yes, it is the outline and it fits: keep it"
        '
        'btnReplaceOutline
        '
        Me.btnReplaceOutline.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.btnReplaceOutline.Location = New System.Drawing.Point(13, 143)
        Me.btnReplaceOutline.Name = "btnReplaceOutline"
        Me.btnReplaceOutline.Size = New System.Drawing.Size(368, 27)
        Me.btnReplaceOutline.TabIndex = 2
        Me.btnReplaceOutline.Text = "It is the outline layer, but the outline does not fit: replace it"
        '
        'btnNewOutlineLayer
        '
        Me.btnNewOutlineLayer.DialogResult = System.Windows.Forms.DialogResult.No
        Me.btnNewOutlineLayer.Location = New System.Drawing.Point(13, 176)
        Me.btnNewOutlineLayer.Name = "btnNewOutlineLayer"
        Me.btnNewOutlineLayer.Size = New System.Drawing.Size(368, 27)
        Me.btnNewOutlineLayer.TabIndex = 3
        Me.btnNewOutlineLayer.Text = "No, it is not the outline: make a new outline layer"
        '
        'BoardOutlineLayerFound
        '
        Me.AcceptButton = Me.btnKeepOutline
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(394, 216)
        Me.Controls.Add(Me.btnNewOutlineLayer)
        Me.Controls.Add(Me.btnReplaceOutline)
        Me.Controls.Add(Me.btnKeepOutline)
        Me.Controls.Add(Me.lblMessage)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BoardOutlineLayerFound"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Board Outline Layer Found"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents btnKeepOutline As System.Windows.Forms.Button
    Friend WithEvents btnReplaceOutline As System.Windows.Forms.Button
    Friend WithEvents btnNewOutlineLayer As System.Windows.Forms.Button
End Class
