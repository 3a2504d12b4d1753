<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DFMSummary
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
        Me.tcSummary = New System.Windows.Forms.TabControl()
        Me.tpDFMResults = New System.Windows.Forms.TabPage()
        Me.ucDFMResults = New TeldeVan.Forms.Summary_DFM_Results()
        Me.tpGeneralPCBInfo = New System.Windows.Forms.TabPage()
        Me.ucGeneralPCBInfo = New TeldeVan.Forms.Summary_General_PCB_Info()
        Me.tpLayerStackUp = New System.Windows.Forms.TabPage()
        Me.ucLayerStackUp = New TeldeVan.Forms.Summary_Layer_StackUp()
        Me.tpDrillDetails = New System.Windows.Forms.TabPage()
        Me.ucDrillDetails = New TeldeVan.Forms.Summary_Drill_Details()
        Me.pnlButtons = New System.Windows.Forms.Panel()
        Me.btnLayerReview = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.tcSummary.SuspendLayout()
        Me.tpDFMResults.SuspendLayout()
        Me.tpGeneralPCBInfo.SuspendLayout()
        Me.tpLayerStackUp.SuspendLayout()
        Me.tpDrillDetails.SuspendLayout()
        Me.pnlButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'tcSummary
        '
        Me.tcSummary.Controls.Add(Me.tpDFMResults)
        Me.tcSummary.Controls.Add(Me.tpGeneralPCBInfo)
        Me.tcSummary.Controls.Add(Me.tpLayerStackUp)
        Me.tcSummary.Controls.Add(Me.tpDrillDetails)
        Me.tcSummary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcSummary.Location = New System.Drawing.Point(0, 0)
        Me.tcSummary.Name = "tcSummary"
        Me.tcSummary.SelectedIndex = 0
        Me.tcSummary.Size = New System.Drawing.Size(600, 580)
        Me.tcSummary.TabIndex = 0
        '
        'tpDFMResults
        '
        Me.tpDFMResults.Controls.Add(Me.ucDFMResults)
        Me.tpDFMResults.Location = New System.Drawing.Point(4, 22)
        Me.tpDFMResults.Name = "tpDFMResults"
        Me.tpDFMResults.Size = New System.Drawing.Size(592, 554)
        Me.tpDFMResults.TabIndex = 0
        Me.tpDFMResults.Text = "DFM Results"
        Me.tpDFMResults.UseVisualStyleBackColor = True
        '
        'ucDFMResults
        '
        Me.ucDFMResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ucDFMResults.Location = New System.Drawing.Point(0, 0)
        Me.ucDFMResults.Name = "ucDFMResults"
        Me.ucDFMResults.Size = New System.Drawing.Size(592, 554)
        Me.ucDFMResults.TabIndex = 0
        '
        'tpGeneralPCBInfo
        '
        Me.tpGeneralPCBInfo.Controls.Add(Me.ucGeneralPCBInfo)
        Me.tpGeneralPCBInfo.Location = New System.Drawing.Point(4, 22)
        Me.tpGeneralPCBInfo.Name = "tpGeneralPCBInfo"
        Me.tpGeneralPCBInfo.Size = New System.Drawing.Size(592, 554)
        Me.tpGeneralPCBInfo.TabIndex = 1
        Me.tpGeneralPCBInfo.Text = "General PCB Info"
        Me.tpGeneralPCBInfo.UseVisualStyleBackColor = True
        '
        'ucGeneralPCBInfo
        '
        Me.ucGeneralPCBInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ucGeneralPCBInfo.Location = New System.Drawing.Point(0, 0)
        Me.ucGeneralPCBInfo.Name = "ucGeneralPCBInfo"
        Me.ucGeneralPCBInfo.Size = New System.Drawing.Size(592, 554)
        Me.ucGeneralPCBInfo.TabIndex = 0
        '
        'tpLayerStackUp
        '
        Me.tpLayerStackUp.Controls.Add(Me.ucLayerStackUp)
        Me.tpLayerStackUp.Location = New System.Drawing.Point(4, 22)
        Me.tpLayerStackUp.Name = "tpLayerStackUp"
        Me.tpLayerStackUp.Size = New System.Drawing.Size(592, 554)
        Me.tpLayerStackUp.TabIndex = 2
        Me.tpLayerStackUp.Text = "Layer StackUp"
        Me.tpLayerStackUp.UseVisualStyleBackColor = True
        '
        'ucLayerStackUp
        '
        Me.ucLayerStackUp.Location = New System.Drawing.Point(0, 0)
        Me.ucLayerStackUp.Name = "ucLayerStackUp"
        Me.ucLayerStackUp.Size = New System.Drawing.Size(560, 525)
        Me.ucLayerStackUp.TabIndex = 0
        '
        'tpDrillDetails
        '
        Me.tpDrillDetails.Controls.Add(Me.ucDrillDetails)
        Me.tpDrillDetails.Location = New System.Drawing.Point(4, 22)
        Me.tpDrillDetails.Name = "tpDrillDetails"
        Me.tpDrillDetails.Size = New System.Drawing.Size(592, 554)
        Me.tpDrillDetails.TabIndex = 3
        Me.tpDrillDetails.Text = "Drill Details"
        Me.tpDrillDetails.UseVisualStyleBackColor = True
        '
        'ucDrillDetails
        '
        Me.ucDrillDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ucDrillDetails.Location = New System.Drawing.Point(0, 0)
        Me.ucDrillDetails.Name = "ucDrillDetails"
        Me.ucDrillDetails.Size = New System.Drawing.Size(592, 554)
        Me.ucDrillDetails.TabIndex = 0
        '
        'pnlButtons
        '
        Me.pnlButtons.Controls.Add(Me.btnLayerReview)
        Me.pnlButtons.Controls.Add(Me.btnClose)
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButtons.Location = New System.Drawing.Point(0, 580)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Size = New System.Drawing.Size(600, 40)
        Me.pnlButtons.TabIndex = 1
        '
        'btnLayerReview
        '
        Me.btnLayerReview.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnLayerReview.Location = New System.Drawing.Point(12, 8)
        Me.btnLayerReview.Name = "btnLayerReview"
        Me.btnLayerReview.Size = New System.Drawing.Size(100, 23)
        Me.btnLayerReview.TabIndex = 0
        Me.btnLayerReview.Text = "&Layer Review"
        Me.btnLayerReview.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnClose.Location = New System.Drawing.Point(513, 8)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'DFMSummary
        '
        Me.AcceptButton = Me.btnClose
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(600, 620)
        Me.Controls.Add(Me.tcSummary)
        Me.Controls.Add(Me.pnlButtons)
        Me.MinimizeBox = False
        Me.Name = "DFMSummary"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "DFM Summary"
        Me.tcSummary.ResumeLayout(False)
        Me.tpDFMResults.ResumeLayout(False)
        Me.tpGeneralPCBInfo.ResumeLayout(False)
        Me.tpLayerStackUp.ResumeLayout(False)
        Me.tpDrillDetails.ResumeLayout(False)
        Me.pnlButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tcSummary As System.Windows.Forms.TabControl
    Friend WithEvents tpDFMResults As System.Windows.Forms.TabPage
    Friend WithEvents ucDFMResults As TeldeVan.Forms.Summary_DFM_Results
    Friend WithEvents tpGeneralPCBInfo As System.Windows.Forms.TabPage
    Friend WithEvents ucGeneralPCBInfo As TeldeVan.Forms.Summary_General_PCB_Info
    Friend WithEvents tpLayerStackUp As System.Windows.Forms.TabPage
    Friend WithEvents ucLayerStackUp As TeldeVan.Forms.Summary_Layer_StackUp
    Friend WithEvents tpDrillDetails As System.Windows.Forms.TabPage
    Friend WithEvents ucDrillDetails As TeldeVan.Forms.Summary_Drill_Details
    Friend WithEvents pnlButtons As System.Windows.Forms.Panel
    Friend WithEvents btnLayerReview As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button

End Class
