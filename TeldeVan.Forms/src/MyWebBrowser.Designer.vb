<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MyWebBrowser
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MyWebBrowser))
        Me.tsWebBrowser = New System.Windows.Forms.ToolStrip
        Me.tsbWebBrowser_Close = New System.Windows.Forms.ToolStripButton
        Me.wbQuoteBrowser = New System.Windows.Forms.WebBrowser
        Me.tslInformation = New System.Windows.Forms.ToolStripLabel
        Me.tsWebBrowser.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsWebBrowser
        '
        Me.tsWebBrowser.BackColor = System.Drawing.SystemColors.ControlDark
        Me.tsWebBrowser.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsWebBrowser.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tsWebBrowser.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbWebBrowser_Close, Me.tslInformation})
        Me.tsWebBrowser.Location = New System.Drawing.Point(0, 0)
        Me.tsWebBrowser.Name = "tsWebBrowser"
        Me.tsWebBrowser.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.tsWebBrowser.Size = New System.Drawing.Size(306, 31)
        Me.tsWebBrowser.TabIndex = 0
        Me.tsWebBrowser.Text = "ToolStrip1"
        '
        'tsbWebBrowser_Close
        '
        Me.tsbWebBrowser_Close.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbWebBrowser_Close.Image = CType(resources.GetObject("tsbWebBrowser_Close.Image"), System.Drawing.Image)
        Me.tsbWebBrowser_Close.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbWebBrowser_Close.Name = "tsbWebBrowser_Close"
        Me.tsbWebBrowser_Close.Size = New System.Drawing.Size(28, 28)
        Me.tsbWebBrowser_Close.Text = "Close"
        '
        'wbQuoteBrowser
        '
        Me.wbQuoteBrowser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbQuoteBrowser.Location = New System.Drawing.Point(0, 31)
        Me.wbQuoteBrowser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbQuoteBrowser.Name = "wbQuoteBrowser"
        Me.wbQuoteBrowser.Size = New System.Drawing.Size(306, 325)
        Me.wbQuoteBrowser.TabIndex = 1
        '
        'tslInformation
        '
        Me.tslInformation.ForeColor = System.Drawing.Color.DarkRed
        Me.tslInformation.Name = "tslInformation"
        Me.tslInformation.Size = New System.Drawing.Size(312, 15)
        Me.tslInformation.Text = "When You've Finished, Click Here to Return to Smart DFM"
        Me.tslInformation.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.tslInformation.ToolTipText = "Click ""X"" When Finished"
        '
        'MyWebBrowser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.wbQuoteBrowser)
        Me.Controls.Add(Me.tsWebBrowser)
        Me.Name = "MyWebBrowser"
        Me.Size = New System.Drawing.Size(306, 356)
        Me.tsWebBrowser.ResumeLayout(False)
        Me.tsWebBrowser.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsWebBrowser As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbWebBrowser_Close As System.Windows.Forms.ToolStripButton
    Friend WithEvents wbQuoteBrowser As System.Windows.Forms.WebBrowser
    Friend WithEvents tslInformation As System.Windows.Forms.ToolStripLabel

End Class
