<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CMST_Only_Preset_Sizes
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CMST_Only_Preset_Sizes))
        Me.btnSelectSelected = New System.Windows.Forms.Button()
        Me.grpMySizes = New System.Windows.Forms.GroupBox()
        Me.pnlMySizes = New System.Windows.Forms.Panel()
        Me.btnSelectSmaller = New System.Windows.Forms.Button()
        Me.btnSelectLarger = New System.Windows.Forms.Button()
        Me.imglstMyDrillSizes = New System.Windows.Forms.ImageList(Me.components)
        Me.grpAvailableSizes = New System.Windows.Forms.GroupBox()
        Me.pnlAvailableSizes = New System.Windows.Forms.Panel()
        Me.btnSelectClosest = New System.Windows.Forms.Button()
        Me.btnSelectClosestForAll = New System.Windows.Forms.Button()
        Me.grpStatusByLayerType = New System.Windows.Forms.GroupBox()
        Me.lblNonPlatedDrills = New System.Windows.Forms.Label()
        Me.lblStatus_NonPlatedDrills = New System.Windows.Forms.Label()
        Me.lblPlatedDrills = New System.Windows.Forms.Label()
        Me.lblStatus_PlatedDrills = New System.Windows.Forms.Label()
        Me.grpMySizes.SuspendLayout()
        Me.grpAvailableSizes.SuspendLayout()
        Me.grpStatusByLayerType.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnSelectSelected
        '
        Me.btnSelectSelected.BackColor = System.Drawing.SystemColors.Highlight
        Me.btnSelectSelected.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.btnSelectSelected.Location = New System.Drawing.Point(130, 200)
        Me.btnSelectSelected.Name = "btnSelectSelected"
        Me.btnSelectSelected.Size = New System.Drawing.Size(60, 48)
        Me.btnSelectSelected.TabIndex = 21
        Me.btnSelectSelected.Text = "Select" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Selected"
        Me.btnSelectSelected.UseVisualStyleBackColor = False
        '
        'grpMySizes
        '
        Me.grpMySizes.Controls.Add(Me.pnlMySizes)
        Me.grpMySizes.Location = New System.Drawing.Point(3, 52)
        Me.grpMySizes.Name = "grpMySizes"
        Me.grpMySizes.Size = New System.Drawing.Size(125, 304)
        Me.grpMySizes.TabIndex = 20
        Me.grpMySizes.TabStop = False
        Me.grpMySizes.Text = "My Drill Sizes"
        '
        'pnlMySizes
        '
        Me.pnlMySizes.AutoScroll = True
        Me.pnlMySizes.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlMySizes.Location = New System.Drawing.Point(3, 31)
        Me.pnlMySizes.Name = "pnlMySizes"
        Me.pnlMySizes.Size = New System.Drawing.Size(119, 267)
        Me.pnlMySizes.TabIndex = 5
        '
        'btnSelectSmaller
        '
        Me.btnSelectSmaller.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnSelectSmaller.Location = New System.Drawing.Point(131, 254)
        Me.btnSelectSmaller.Name = "btnSelectSmaller"
        Me.btnSelectSmaller.Size = New System.Drawing.Size(61, 48)
        Me.btnSelectSmaller.TabIndex = 17
        Me.btnSelectSmaller.Text = "Select" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Smaller"
        Me.btnSelectSmaller.UseVisualStyleBackColor = False
        '
        'btnSelectLarger
        '
        Me.btnSelectLarger.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnSelectLarger.Location = New System.Drawing.Point(131, 308)
        Me.btnSelectLarger.Name = "btnSelectLarger"
        Me.btnSelectLarger.Size = New System.Drawing.Size(61, 48)
        Me.btnSelectLarger.TabIndex = 18
        Me.btnSelectLarger.Text = "Select" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Larger"
        Me.btnSelectLarger.UseVisualStyleBackColor = False
        '
        'imglstMyDrillSizes
        '
        Me.imglstMyDrillSizes.ImageStream = CType(resources.GetObject("imglstMyDrillSizes.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglstMyDrillSizes.TransparentColor = System.Drawing.Color.Transparent
        Me.imglstMyDrillSizes.Images.SetKeyName(0, "MyDrillSizesOK.png")
        Me.imglstMyDrillSizes.Images.SetKeyName(1, "MyDrillSizesError.png")
        '
        'grpAvailableSizes
        '
        Me.grpAvailableSizes.Controls.Add(Me.pnlAvailableSizes)
        Me.grpAvailableSizes.Location = New System.Drawing.Point(195, 52)
        Me.grpAvailableSizes.Name = "grpAvailableSizes"
        Me.grpAvailableSizes.Size = New System.Drawing.Size(185, 304)
        Me.grpAvailableSizes.TabIndex = 19
        Me.grpAvailableSizes.TabStop = False
        Me.grpAvailableSizes.Text = "Finished Hole Sizes Available"
        '
        'pnlAvailableSizes
        '
        Me.pnlAvailableSizes.AutoScroll = True
        Me.pnlAvailableSizes.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlAvailableSizes.Location = New System.Drawing.Point(3, 31)
        Me.pnlAvailableSizes.Name = "pnlAvailableSizes"
        Me.pnlAvailableSizes.Size = New System.Drawing.Size(179, 267)
        Me.pnlAvailableSizes.TabIndex = 5
        '
        'btnSelectClosest
        '
        Me.btnSelectClosest.BackColor = System.Drawing.Color.Yellow
        Me.btnSelectClosest.Location = New System.Drawing.Point(131, 146)
        Me.btnSelectClosest.Name = "btnSelectClosest"
        Me.btnSelectClosest.Size = New System.Drawing.Size(61, 48)
        Me.btnSelectClosest.TabIndex = 22
        Me.btnSelectClosest.Text = "Select" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Closest"
        Me.btnSelectClosest.UseVisualStyleBackColor = False
        '
        'btnSelectClosestForAll
        '
        Me.btnSelectClosestForAll.BackColor = System.Drawing.Color.PaleTurquoise
        Me.btnSelectClosestForAll.Location = New System.Drawing.Point(131, 77)
        Me.btnSelectClosestForAll.Name = "btnSelectClosestForAll"
        Me.btnSelectClosestForAll.Size = New System.Drawing.Size(61, 63)
        Me.btnSelectClosestForAll.TabIndex = 23
        Me.btnSelectClosestForAll.Text = "Select" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Closest" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "For &All"
        Me.btnSelectClosestForAll.UseVisualStyleBackColor = False
        '
        'grpStatusByLayerType
        '
        Me.grpStatusByLayerType.Controls.Add(Me.lblNonPlatedDrills)
        Me.grpStatusByLayerType.Controls.Add(Me.lblStatus_NonPlatedDrills)
        Me.grpStatusByLayerType.Controls.Add(Me.lblPlatedDrills)
        Me.grpStatusByLayerType.Controls.Add(Me.lblStatus_PlatedDrills)
        Me.grpStatusByLayerType.Location = New System.Drawing.Point(6, 0)
        Me.grpStatusByLayerType.Name = "grpStatusByLayerType"
        Me.grpStatusByLayerType.Size = New System.Drawing.Size(331, 46)
        Me.grpStatusByLayerType.TabIndex = 24
        Me.grpStatusByLayerType.TabStop = False
        Me.grpStatusByLayerType.Text = "Status By Layer Type"
        '
        'lblNonPlatedDrills
        '
        Me.lblNonPlatedDrills.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblNonPlatedDrills.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNonPlatedDrills.Location = New System.Drawing.Point(171, 16)
        Me.lblNonPlatedDrills.Name = "lblNonPlatedDrills"
        Me.lblNonPlatedDrills.Size = New System.Drawing.Size(116, 23)
        Me.lblNonPlatedDrills.TabIndex = 45
        Me.lblNonPlatedDrills.Text = "NonPlated Drills"
        Me.lblNonPlatedDrills.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStatus_NonPlatedDrills
        '
        Me.lblStatus_NonPlatedDrills.ImageIndex = 0
        Me.lblStatus_NonPlatedDrills.ImageList = Me.imglstMyDrillSizes
        Me.lblStatus_NonPlatedDrills.Location = New System.Drawing.Point(293, 17)
        Me.lblStatus_NonPlatedDrills.Name = "lblStatus_NonPlatedDrills"
        Me.lblStatus_NonPlatedDrills.Size = New System.Drawing.Size(22, 22)
        Me.lblStatus_NonPlatedDrills.TabIndex = 44
        '
        'lblPlatedDrills
        '
        Me.lblPlatedDrills.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblPlatedDrills.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPlatedDrills.Location = New System.Drawing.Point(6, 16)
        Me.lblPlatedDrills.Name = "lblPlatedDrills"
        Me.lblPlatedDrills.Size = New System.Drawing.Size(116, 23)
        Me.lblPlatedDrills.TabIndex = 43
        Me.lblPlatedDrills.Text = "Plated Drills"
        Me.lblPlatedDrills.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStatus_PlatedDrills
        '
        Me.lblStatus_PlatedDrills.ImageIndex = 0
        Me.lblStatus_PlatedDrills.ImageList = Me.imglstMyDrillSizes
        Me.lblStatus_PlatedDrills.Location = New System.Drawing.Point(128, 17)
        Me.lblStatus_PlatedDrills.Name = "lblStatus_PlatedDrills"
        Me.lblStatus_PlatedDrills.Size = New System.Drawing.Size(22, 22)
        Me.lblStatus_PlatedDrills.TabIndex = 42
        '
        'CMST_Only_Preset_Sizes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.grpStatusByLayerType)
        Me.Controls.Add(Me.btnSelectClosestForAll)
        Me.Controls.Add(Me.btnSelectClosest)
        Me.Controls.Add(Me.btnSelectSelected)
        Me.Controls.Add(Me.grpMySizes)
        Me.Controls.Add(Me.btnSelectSmaller)
        Me.Controls.Add(Me.btnSelectLarger)
        Me.Controls.Add(Me.grpAvailableSizes)
        Me.Name = "CMST_Only_Preset_Sizes"
        Me.Tag = "Common.Standard"
        Me.grpMySizes.ResumeLayout(False)
        Me.grpAvailableSizes.ResumeLayout(False)
        Me.grpStatusByLayerType.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnSelectSelected As System.Windows.Forms.Button
    Friend WithEvents grpMySizes As System.Windows.Forms.GroupBox
    Friend WithEvents pnlMySizes As System.Windows.Forms.Panel
    Friend WithEvents btnSelectSmaller As System.Windows.Forms.Button
    Friend WithEvents btnSelectLarger As System.Windows.Forms.Button
    Friend WithEvents imglstMyDrillSizes As System.Windows.Forms.ImageList
    Friend WithEvents grpAvailableSizes As System.Windows.Forms.GroupBox
    Friend WithEvents pnlAvailableSizes As System.Windows.Forms.Panel
    Friend WithEvents btnSelectClosest As System.Windows.Forms.Button
    Friend WithEvents btnSelectClosestForAll As System.Windows.Forms.Button
    Friend WithEvents grpStatusByLayerType As System.Windows.Forms.GroupBox
    Friend WithEvents lblStatus_PlatedDrills As System.Windows.Forms.Label
    Friend WithEvents lblPlatedDrills As System.Windows.Forms.Label
    Friend WithEvents lblNonPlatedDrills As System.Windows.Forms.Label
    Friend WithEvents lblStatus_NonPlatedDrills As System.Windows.Forms.Label
End Class
