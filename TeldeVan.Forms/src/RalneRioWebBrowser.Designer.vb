<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RalneRioWebBrowser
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RalneRioWebBrowser))
        Me.tsWebBrowser = New System.Windows.Forms.ToolStrip()
        Me.tsbWebBrowser_Close = New System.Windows.Forms.ToolStripButton()
        Me.tsbWebBrowser_Refresh = New System.Windows.Forms.ToolStripButton()
        Me.wbQuoteBrowser = New System.Windows.Forms.WebBrowser()
        Me.tsWebBrowser.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsWebBrowser
        '
        Me.tsWebBrowser.BackColor = System.Drawing.SystemColors.ControlDark
        Me.tsWebBrowser.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbWebBrowser_Close, Me.tsbWebBrowser_Refresh})
        Me.tsWebBrowser.Location = New System.Drawing.Point(0, 0)
        Me.tsWebBrowser.Name = "tsWebBrowser"
        Me.tsWebBrowser.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.tsWebBrowser.Size = New System.Drawing.Size(473, 25)
        Me.tsWebBrowser.TabIndex = 0
        Me.tsWebBrowser.Text = "ToolStrip1"
        '
        'tsbWebBrowser_Close
        '
        Me.tsbWebBrowser_Close.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbWebBrowser_Close.Image = CType(resources.GetObject("tsbWebBrowser_Close.Image"), System.Drawing.Image)
        Me.tsbWebBrowser_Close.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbWebBrowser_Close.Name = "tsbWebBrowser_Close"
        Me.tsbWebBrowser_Close.Size = New System.Drawing.Size(23, 22)
        Me.tsbWebBrowser_Close.Text = "Close"
        '
        'tsbWebBrowser_Refresh
        '
        Me.tsbWebBrowser_Refresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbWebBrowser_Refresh.Image = CType(resources.GetObject("tsbWebBrowser_Refresh.Image"), System.Drawing.Image)
        Me.tsbWebBrowser_Refresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbWebBrowser_Refresh.Name = "tsbWebBrowser_Refresh"
        Me.tsbWebBrowser_Refresh.Size = New System.Drawing.Size(23, 22)
        Me.tsbWebBrowser_Refresh.Text = "Refresh"
        '
        'wbQuoteBrowser
        '
        Me.wbQuoteBrowser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbQuoteBrowser.Location = New System.Drawing.Point(0, 25)
        Me.wbQuoteBrowser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbQuoteBrowser.Name = "wbQuoteBrowser"
        Me.wbQuoteBrowser.Size = New System.Drawing.Size(473, 416)
        Me.wbQuoteBrowser.TabIndex = 1
        '
        'RalneRioWebBrowser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(473, 441)
        Me.Controls.Add(Me.wbQuoteBrowser)
        Me.Controls.Add(Me.tsWebBrowser)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "RalneRioWebBrowser"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "RalneRio Quote and Order Manager"
        Me.tsWebBrowser.ResumeLayout(false)
        Me.tsWebBrowser.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents tsWebBrowser As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbWebBrowser_Close As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbWebBrowser_Refresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents wbQuoteBrowser As System.Windows.Forms.WebBrowser
End Class
