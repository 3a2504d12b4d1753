<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LOST_Identify_Layers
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
        Me.btnAutoLoadByLayerType = New System.Windows.Forms.Button
        Me.optLayerName = New System.Windows.Forms.RadioButton
        Me.grpIdentifyBy = New System.Windows.Forms.GroupBox
        Me.optVisibleInVMEZ = New System.Windows.Forms.RadioButton
        Me.pnlBottom = New System.Windows.Forms.Panel
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.grpAutoGenerateBoardOutline = New System.Windows.Forms.GroupBox
        Me.btnByUsingJobDataWithMargin = New System.Windows.Forms.Button
        Me.btnByUsingExistingFrame = New System.Windows.Forms.Button
        Me.grpIdentifyBy.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.grpAutoGenerateBoardOutline.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnAutoLoadByLayerType
        '
        Me.btnAutoLoadByLayerType.Location = New System.Drawing.Point(252, 14)
        Me.btnAutoLoadByLayerType.Name = "btnAutoLoadByLayerType"
        Me.btnAutoLoadByLayerType.Size = New System.Drawing.Size(120, 35)
        Me.btnAutoLoadByLayerType.TabIndex = 1
        Me.btnAutoLoadByLayerType.Text = "&AutoLoad Using" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Layer Type"
        Me.btnAutoLoadByLayerType.UseVisualStyleBackColor = True
        '
        'optLayerName
        '
        Me.optLayerName.AutoSize = True
        Me.optLayerName.Checked = True
        Me.optLayerName.Location = New System.Drawing.Point(153, 20)
        Me.optLayerName.Name = "optLayerName"
        Me.optLayerName.Size = New System.Drawing.Size(82, 17)
        Me.optLayerName.TabIndex = 1
        Me.optLayerName.TabStop = True
        Me.optLayerName.Text = "Layer Name"
        Me.optLayerName.UseVisualStyleBackColor = True
        '
        'grpIdentifyBy
        '
        Me.grpIdentifyBy.Controls.Add(Me.optLayerName)
        Me.grpIdentifyBy.Controls.Add(Me.optVisibleInVMEZ)
        Me.grpIdentifyBy.Location = New System.Drawing.Point(5, 5)
        Me.grpIdentifyBy.Name = "grpIdentifyBy"
        Me.grpIdentifyBy.Size = New System.Drawing.Size(241, 44)
        Me.grpIdentifyBy.TabIndex = 0
        Me.grpIdentifyBy.TabStop = False
        Me.grpIdentifyBy.Text = "Identify By"
        '
        'optVisibleInVMEZ
        '
        Me.optVisibleInVMEZ.AutoSize = True
        Me.optVisibleInVMEZ.Location = New System.Drawing.Point(6, 13)
        Me.optVisibleInVMEZ.Name = "optVisibleInVMEZ"
        Me.optVisibleInVMEZ.Size = New System.Drawing.Size(94, 30)
        Me.optVisibleInVMEZ.TabIndex = 0
        Me.optVisibleInVMEZ.Text = "Visible In" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ViewMasterEZ"
        Me.optVisibleInVMEZ.UseVisualStyleBackColor = True
        '
        'pnlBottom
        '
        Me.pnlBottom.AutoScroll = True
        Me.pnlBottom.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBottom.Location = New System.Drawing.Point(0, 106)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.pnlBottom.Size = New System.Drawing.Size(380, 264)
        Me.pnlBottom.TabIndex = 47
        Me.pnlBottom.Tag = ""
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.SystemColors.Control
        Me.pnlTop.Controls.Add(Me.grpAutoGenerateBoardOutline)
        Me.pnlTop.Controls.Add(Me.btnAutoLoadByLayerType)
        Me.pnlTop.Controls.Add(Me.grpIdentifyBy)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlTop.Size = New System.Drawing.Size(380, 106)
        Me.pnlTop.TabIndex = 46
        Me.pnlTop.Tag = ""
        '
        'grpAutoGenerateBoardOutline
        '
        Me.grpAutoGenerateBoardOutline.Controls.Add(Me.btnByUsingJobDataWithMargin)
        Me.grpAutoGenerateBoardOutline.Controls.Add(Me.btnByUsingExistingFrame)
        Me.grpAutoGenerateBoardOutline.Location = New System.Drawing.Point(5, 54)
        Me.grpAutoGenerateBoardOutline.Name = "grpAutoGenerateBoardOutline"
        Me.grpAutoGenerateBoardOutline.Size = New System.Drawing.Size(367, 49)
        Me.grpAutoGenerateBoardOutline.TabIndex = 2
        Me.grpAutoGenerateBoardOutline.TabStop = False
        Me.grpAutoGenerateBoardOutline.Text = "Auto Generate Board Outline"
        '
        'btnByUsingJobDataWithMargin
        '
        Me.btnByUsingJobDataWithMargin.Location = New System.Drawing.Point(175, 19)
        Me.btnByUsingJobDataWithMargin.Name = "btnByUsingJobDataWithMargin"
        Me.btnByUsingJobDataWithMargin.Size = New System.Drawing.Size(186, 23)
        Me.btnByUsingJobDataWithMargin.TabIndex = 1
        Me.btnByUsingJobDataWithMargin.Text = "By Using Job Data With &Margin"
        Me.btnByUsingJobDataWithMargin.UseVisualStyleBackColor = True
        '
        'btnByUsingExistingFrame
        '
        Me.btnByUsingExistingFrame.Location = New System.Drawing.Point(6, 19)
        Me.btnByUsingExistingFrame.Name = "btnByUsingExistingFrame"
        Me.btnByUsingExistingFrame.Size = New System.Drawing.Size(163, 23)
        Me.btnByUsingExistingFrame.TabIndex = 0
        Me.btnByUsingExistingFrame.Text = "By Using Existing &Frame"
        Me.btnByUsingExistingFrame.UseVisualStyleBackColor = True
        '
        'LOST_Identify_Layers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlTop)
        Me.Name = "LOST_Identify_Layers"
        Me.Tag = "Common.Standard"
        Me.grpIdentifyBy.ResumeLayout(False)
        Me.grpIdentifyBy.PerformLayout()
        Me.pnlTop.ResumeLayout(False)
        Me.grpAutoGenerateBoardOutline.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnAutoLoadByLayerType As System.Windows.Forms.Button
    Friend WithEvents optLayerName As System.Windows.Forms.RadioButton
    Friend WithEvents grpIdentifyBy As System.Windows.Forms.GroupBox
    Friend WithEvents optVisibleInVMEZ As System.Windows.Forms.RadioButton
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents grpAutoGenerateBoardOutline As System.Windows.Forms.GroupBox
    Friend WithEvents btnByUsingJobDataWithMargin As System.Windows.Forms.Button
    Friend WithEvents btnByUsingExistingFrame As System.Windows.Forms.Button

End Class
