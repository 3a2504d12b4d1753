<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShowNextError
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmShowNextError))
        Me.tsTop = New System.Windows.Forms.ToolStrip()
        Me.tsbShowNext = New System.Windows.Forms.ToolStripButton()
        Me.tsbZoomIn = New System.Windows.Forms.ToolStripButton()
        Me.tsbZoomOut = New System.Windows.Forms.ToolStripButton()
        Me.tsbZoomHome = New System.Windows.Forms.ToolStripButton()
        Me.tsbUpdateErrors = New System.Windows.Forms.ToolStripButton()
        Me.tstbNumberOfErrors = New System.Windows.Forms.ToolStripTextBox()
        Me.tsbShowHideDetails = New System.Windows.Forms.ToolStripButton()
        Me.imglstDFMErrors = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlDetails = New System.Windows.Forms.Panel()
        Me.pnlDetails_Bottom = New System.Windows.Forms.Panel()
        Me.lblDFM_Message = New System.Windows.Forms.Label()
        Me.pnlDetails_Top = New System.Windows.Forms.Panel()
        Me.tsTop.SuspendLayout()
        Me.pnlDetails.SuspendLayout()
        Me.pnlDetails_Bottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsTop
        '
        Me.tsTop.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsTop.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.tsTop.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbShowNext, Me.tsbZoomIn, Me.tsbZoomOut, Me.tsbZoomHome, Me.tsbUpdateErrors, Me.tstbNumberOfErrors, Me.tsbShowHideDetails})
        Me.tsTop.Location = New System.Drawing.Point(0, 0)
        Me.tsTop.Name = "tsTop"
        Me.tsTop.Size = New System.Drawing.Size(361, 39)
        Me.tsTop.TabIndex = 7
        Me.tsTop.Text = "ToolStrip1"
        '
        'tsbShowNext
        '
        Me.tsbShowNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbShowNext.Image = CType(resources.GetObject("tsbShowNext.Image"), System.Drawing.Image)
        Me.tsbShowNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbShowNext.Name = "tsbShowNext"
        Me.tsbShowNext.Size = New System.Drawing.Size(36, 36)
        Me.tsbShowNext.Text = "Show Next"
        Me.tsbShowNext.ToolTipText = "Show Next"
        '
        'tsbZoomIn
        '
        Me.tsbZoomIn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbZoomIn.Image = CType(resources.GetObject("tsbZoomIn.Image"), System.Drawing.Image)
        Me.tsbZoomIn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbZoomIn.Name = "tsbZoomIn"
        Me.tsbZoomIn.Size = New System.Drawing.Size(36, 36)
        Me.tsbZoomIn.Text = "Zoom In"
        Me.tsbZoomIn.ToolTipText = "Zoom In"
        '
        'tsbZoomOut
        '
        Me.tsbZoomOut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbZoomOut.Image = CType(resources.GetObject("tsbZoomOut.Image"), System.Drawing.Image)
        Me.tsbZoomOut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbZoomOut.Name = "tsbZoomOut"
        Me.tsbZoomOut.Size = New System.Drawing.Size(36, 36)
        Me.tsbZoomOut.Text = "Zoom Out"
        '
        'tsbZoomHome
        '
        Me.tsbZoomHome.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbZoomHome.Image = CType(resources.GetObject("tsbZoomHome.Image"), System.Drawing.Image)
        Me.tsbZoomHome.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbZoomHome.Name = "tsbZoomHome"
        Me.tsbZoomHome.Size = New System.Drawing.Size(36, 36)
        Me.tsbZoomHome.Text = "Zoom Home"
        '
        'tsbUpdateErrors
        '
        Me.tsbUpdateErrors.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbUpdateErrors.Image = CType(resources.GetObject("tsbUpdateErrors.Image"), System.Drawing.Image)
        Me.tsbUpdateErrors.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbUpdateErrors.Name = "tsbUpdateErrors"
        Me.tsbUpdateErrors.Size = New System.Drawing.Size(36, 36)
        Me.tsbUpdateErrors.Text = "Update Errors"
        '
        'tstbNumberOfErrors
        '
        Me.tstbNumberOfErrors.Name = "tstbNumberOfErrors"
        Me.tstbNumberOfErrors.ReadOnly = True
        Me.tstbNumberOfErrors.Size = New System.Drawing.Size(130, 39)
        Me.tstbNumberOfErrors.Text = "1000 of 1000 errors"
        Me.tstbNumberOfErrors.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.tstbNumberOfErrors.ToolTipText = "Remaining Errors"
        '
        'tsbShowHideDetails
        '
        Me.tsbShowHideDetails.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbShowHideDetails.Image = CType(resources.GetObject("tsbShowHideDetails.Image"), System.Drawing.Image)
        Me.tsbShowHideDetails.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbShowHideDetails.Name = "tsbShowHideDetails"
        Me.tsbShowHideDetails.Size = New System.Drawing.Size(36, 36)
        Me.tsbShowHideDetails.Text = "Show Details"
        '
        'imglstDFMErrors
        '
        Me.imglstDFMErrors.ImageStream = CType(resources.GetObject("imglstDFMErrors.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglstDFMErrors.TransparentColor = System.Drawing.Color.Transparent
        Me.imglstDFMErrors.Images.SetKeyName(0, "tsbNext.png")
        Me.imglstDFMErrors.Images.SetKeyName(1, "ZoomIn.png")
        Me.imglstDFMErrors.Images.SetKeyName(2, "ZoomOut.png")
        Me.imglstDFMErrors.Images.SetKeyName(3, "Update.png")
        Me.imglstDFMErrors.Images.SetKeyName(4, "ShowDetails.png")
        Me.imglstDFMErrors.Images.SetKeyName(5, "HideDetails.png")
        '
        'pnlDetails
        '
        Me.pnlDetails.Controls.Add(Me.pnlDetails_Bottom)
        Me.pnlDetails.Controls.Add(Me.pnlDetails_Top)
        Me.pnlDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDetails.Location = New System.Drawing.Point(0, 39)
        Me.pnlDetails.Name = "pnlDetails"
        Me.pnlDetails.Size = New System.Drawing.Size(361, 338)
        Me.pnlDetails.TabIndex = 8
        '
        'pnlDetails_Bottom
        '
        Me.pnlDetails_Bottom.Controls.Add(Me.lblDFM_Message)
        Me.pnlDetails_Bottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDetails_Bottom.Location = New System.Drawing.Point(0, 242)
        Me.pnlDetails_Bottom.Name = "pnlDetails_Bottom"
        Me.pnlDetails_Bottom.Size = New System.Drawing.Size(361, 96)
        Me.pnlDetails_Bottom.TabIndex = 4
        '
        'lblDFM_Message
        '
        Me.lblDFM_Message.BackColor = System.Drawing.SystemColors.Control
        Me.lblDFM_Message.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDFM_Message.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDFM_Message.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDFM_Message.Location = New System.Drawing.Point(0, 0)
        Me.lblDFM_Message.Name = "lblDFM_Message"
        Me.lblDFM_Message.Size = New System.Drawing.Size(361, 96)
        Me.lblDFM_Message.TabIndex = 0
        Me.lblDFM_Message.Text = "DFM Message"
        Me.lblDFM_Message.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlDetails_Top
        '
        Me.pnlDetails_Top.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDetails_Top.Location = New System.Drawing.Point(0, 0)
        Me.pnlDetails_Top.Name = "pnlDetails_Top"
        Me.pnlDetails_Top.Size = New System.Drawing.Size(361, 242)
        Me.pnlDetails_Top.TabIndex = 3
        '
        'frmShowNextError
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(361, 377)
        Me.Controls.Add(Me.pnlDetails)
        Me.Controls.Add(Me.tsTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmShowNextError"
        Me.ShowIcon = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "DFM Errors - Close this control to return to Smart DFM"
        Me.TopMost = True
        Me.tsTop.ResumeLayout(False)
        Me.tsTop.PerformLayout()
        Me.pnlDetails.ResumeLayout(False)
        Me.pnlDetails_Bottom.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsTop As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbShowNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbZoomIn As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbZoomOut As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbUpdateErrors As System.Windows.Forms.ToolStripButton
    Friend WithEvents imglstDFMErrors As System.Windows.Forms.ImageList
    Friend WithEvents tstbNumberOfErrors As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tsbShowHideDetails As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnlDetails As System.Windows.Forms.Panel
    Friend WithEvents pnlDetails_Bottom As System.Windows.Forms.Panel
    Friend WithEvents pnlDetails_Top As System.Windows.Forms.Panel
    Friend WithEvents lblDFM_Message As System.Windows.Forms.Label
    Friend WithEvents tsbZoomHome As System.Windows.Forms.ToolStripButton
End Class
