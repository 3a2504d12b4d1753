<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CMST_Minimum_Character_Thickness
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CMST_Minimum_Character_Thickness))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.imglstMinimumCharacterThickness = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblBottomLayer = New System.Windows.Forms.Label()
        Me.lblStatusBottom = New System.Windows.Forms.Label()
        Me.lblTopLayer = New System.Windows.Forms.Label()
        Me.lblStatusTop = New System.Windows.Forms.Label()
        Me.grpSilkScreenMCTResults = New System.Windows.Forms.GroupBox()
        Me.grpRemainingErrors = New System.Windows.Forms.GroupBox()
        Me.lblY2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblX2 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblErrorMargin = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblRemainingErrors = New System.Windows.Forms.Label()
        Me.btnShowNext = New System.Windows.Forms.Button()
        Me.lblMCT = New System.Windows.Forms.Label()
        Me.btnReCheck = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblY1 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblX1 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblLayerName = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblMCT_Requirement = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.grpSilkScreenMCTResults.SuspendLayout()
        Me.grpRemainingErrors.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PictureBox1.Image = My.Resources.Resources.MinimumCharacterThickness
        Me.PictureBox1.Location = New System.Drawing.Point(3, 5)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Padding = New System.Windows.Forms.Padding(3)
        Me.PictureBox1.Size = New System.Drawing.Size(113, 103)
        Me.PictureBox1.TabIndex = 20
        Me.PictureBox1.TabStop = False
        '
        'imglstMinimumCharacterThickness
        '
        Me.imglstMinimumCharacterThickness.ImageStream = CType(resources.GetObject("imglstMinimumCharacterThickness.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglstMinimumCharacterThickness.TransparentColor = System.Drawing.Color.Transparent
        Me.imglstMinimumCharacterThickness.Images.SetKeyName(0, "MyDrillSizesOK.png")
        Me.imglstMinimumCharacterThickness.Images.SetKeyName(1, "MyDrillSizesError.png")
        Me.imglstMinimumCharacterThickness.Images.SetKeyName(2, "Warning.ico")
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel2.Controls.Add(Me.lblBottomLayer)
        Me.Panel2.Controls.Add(Me.lblStatusBottom)
        Me.Panel2.Controls.Add(Me.lblTopLayer)
        Me.Panel2.Controls.Add(Me.lblStatusTop)
        Me.Panel2.Location = New System.Drawing.Point(6, 17)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(146, 82)
        Me.Panel2.TabIndex = 22
        '
        'lblBottomLayer
        '
        Me.lblBottomLayer.AutoSize = True
        Me.lblBottomLayer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBottomLayer.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblBottomLayer.Location = New System.Drawing.Point(7, 44)
        Me.lblBottomLayer.Name = "lblBottomLayer"
        Me.lblBottomLayer.Size = New System.Drawing.Size(99, 16)
        Me.lblBottomLayer.TabIndex = 32
        Me.lblBottomLayer.Text = "Bottom Layer"
        Me.lblBottomLayer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStatusBottom
        '
        Me.lblStatusBottom.ImageIndex = 0
        Me.lblStatusBottom.ImageList = Me.imglstMinimumCharacterThickness
        Me.lblStatusBottom.Location = New System.Drawing.Point(112, 44)
        Me.lblStatusBottom.Name = "lblStatusBottom"
        Me.lblStatusBottom.Size = New System.Drawing.Size(22, 22)
        Me.lblStatusBottom.TabIndex = 31
        '
        'lblTopLayer
        '
        Me.lblTopLayer.AutoSize = True
        Me.lblTopLayer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTopLayer.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblTopLayer.Location = New System.Drawing.Point(27, 18)
        Me.lblTopLayer.Name = "lblTopLayer"
        Me.lblTopLayer.Size = New System.Drawing.Size(79, 16)
        Me.lblTopLayer.TabIndex = 28
        Me.lblTopLayer.Text = "Top Layer"
        Me.lblTopLayer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStatusTop
        '
        Me.lblStatusTop.ImageIndex = 0
        Me.lblStatusTop.ImageList = Me.imglstMinimumCharacterThickness
        Me.lblStatusTop.Location = New System.Drawing.Point(112, 18)
        Me.lblStatusTop.Name = "lblStatusTop"
        Me.lblStatusTop.Size = New System.Drawing.Size(22, 22)
        Me.lblStatusTop.TabIndex = 27
        '
        'grpSilkScreenMCTResults
        '
        Me.grpSilkScreenMCTResults.Controls.Add(Me.Panel2)
        Me.grpSilkScreenMCTResults.Location = New System.Drawing.Point(3, 114)
        Me.grpSilkScreenMCTResults.Name = "grpSilkScreenMCTResults"
        Me.grpSilkScreenMCTResults.Size = New System.Drawing.Size(158, 110)
        Me.grpSilkScreenMCTResults.TabIndex = 29
        Me.grpSilkScreenMCTResults.TabStop = False
        Me.grpSilkScreenMCTResults.Text = "SilkScreen MCT Results"
        '
        'grpRemainingErrors
        '
        Me.grpRemainingErrors.Controls.Add(Me.lblY2)
        Me.grpRemainingErrors.Controls.Add(Me.Label5)
        Me.grpRemainingErrors.Controls.Add(Me.lblX2)
        Me.grpRemainingErrors.Controls.Add(Me.Label8)
        Me.grpRemainingErrors.Controls.Add(Me.lblErrorMargin)
        Me.grpRemainingErrors.Controls.Add(Me.Label4)
        Me.grpRemainingErrors.Controls.Add(Me.lblRemainingErrors)
        Me.grpRemainingErrors.Controls.Add(Me.btnShowNext)
        Me.grpRemainingErrors.Controls.Add(Me.lblMCT)
        Me.grpRemainingErrors.Controls.Add(Me.btnReCheck)
        Me.grpRemainingErrors.Controls.Add(Me.Label12)
        Me.grpRemainingErrors.Controls.Add(Me.lblY1)
        Me.grpRemainingErrors.Controls.Add(Me.Label7)
        Me.grpRemainingErrors.Controls.Add(Me.lblX1)
        Me.grpRemainingErrors.Controls.Add(Me.Label9)
        Me.grpRemainingErrors.Controls.Add(Me.Label10)
        Me.grpRemainingErrors.Controls.Add(Me.lblLayerName)
        Me.grpRemainingErrors.Location = New System.Drawing.Point(164, 114)
        Me.grpRemainingErrors.Name = "grpRemainingErrors"
        Me.grpRemainingErrors.Size = New System.Drawing.Size(213, 236)
        Me.grpRemainingErrors.TabIndex = 37
        Me.grpRemainingErrors.TabStop = False
        Me.grpRemainingErrors.Text = "Remaining Errors"
        '
        'lblY2
        '
        Me.lblY2.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblY2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblY2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblY2.Location = New System.Drawing.Point(112, 167)
        Me.lblY2.Name = "lblY2"
        Me.lblY2.Size = New System.Drawing.Size(95, 23)
        Me.lblY2.TabIndex = 31
        Me.lblY2.Text = "TBD"
        Me.lblY2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(112, 152)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(20, 13)
        Me.Label5.TabIndex = 30
        Me.Label5.Text = "Y2"
        '
        'lblX2
        '
        Me.lblX2.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblX2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblX2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblX2.Location = New System.Drawing.Point(6, 167)
        Me.lblX2.Name = "lblX2"
        Me.lblX2.Size = New System.Drawing.Size(95, 23)
        Me.lblX2.TabIndex = 29
        Me.lblX2.Text = "TBD"
        Me.lblX2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 152)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(20, 13)
        Me.Label8.TabIndex = 28
        Me.Label8.Text = "X2"
        '
        'lblErrorMargin
        '
        Me.lblErrorMargin.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblErrorMargin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblErrorMargin.ForeColor = System.Drawing.Color.Red
        Me.lblErrorMargin.Location = New System.Drawing.Point(112, 207)
        Me.lblErrorMargin.Name = "lblErrorMargin"
        Me.lblErrorMargin.Size = New System.Drawing.Size(95, 23)
        Me.lblErrorMargin.TabIndex = 27
        Me.lblErrorMargin.Text = "TBD"
        Me.lblErrorMargin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(112, 192)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 13)
        Me.Label4.TabIndex = 26
        Me.Label4.Text = "Error Margin"
        '
        'lblRemainingErrors
        '
        Me.lblRemainingErrors.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblRemainingErrors.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRemainingErrors.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRemainingErrors.Location = New System.Drawing.Point(6, 15)
        Me.lblRemainingErrors.Name = "lblRemainingErrors"
        Me.lblRemainingErrors.Size = New System.Drawing.Size(201, 23)
        Me.lblRemainingErrors.TabIndex = 6
        Me.lblRemainingErrors.Text = "TBD"
        Me.lblRemainingErrors.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnShowNext
        '
        Me.btnShowNext.Location = New System.Drawing.Point(62, 41)
        Me.btnShowNext.Name = "btnShowNext"
        Me.btnShowNext.Size = New System.Drawing.Size(69, 23)
        Me.btnShowNext.TabIndex = 7
        Me.btnShowNext.Text = "Show Next"
        Me.btnShowNext.UseVisualStyleBackColor = True
        '
        'lblMCT
        '
        Me.lblMCT.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblMCT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMCT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMCT.Location = New System.Drawing.Point(6, 207)
        Me.lblMCT.Name = "lblMCT"
        Me.lblMCT.Size = New System.Drawing.Size(95, 23)
        Me.lblMCT.TabIndex = 25
        Me.lblMCT.Text = "TBD"
        Me.lblMCT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnReCheck
        '
        Me.btnReCheck.Location = New System.Drawing.Point(138, 41)
        Me.btnReCheck.Name = "btnReCheck"
        Me.btnReCheck.Size = New System.Drawing.Size(69, 23)
        Me.btnReCheck.TabIndex = 8
        Me.btnReCheck.Text = "ReCheck"
        Me.btnReCheck.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 192)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(30, 13)
        Me.Label12.TabIndex = 24
        Me.Label12.Text = "MCT"
        '
        'lblY1
        '
        Me.lblY1.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblY1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblY1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblY1.Location = New System.Drawing.Point(112, 126)
        Me.lblY1.Name = "lblY1"
        Me.lblY1.Size = New System.Drawing.Size(95, 23)
        Me.lblY1.TabIndex = 23
        Me.lblY1.Text = "TBD"
        Me.lblY1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(112, 111)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(20, 13)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "Y1"
        '
        'lblX1
        '
        Me.lblX1.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblX1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblX1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblX1.Location = New System.Drawing.Point(6, 126)
        Me.lblX1.Name = "lblX1"
        Me.lblX1.Size = New System.Drawing.Size(95, 23)
        Me.lblX1.TabIndex = 21
        Me.lblX1.Text = "TBD"
        Me.lblX1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 111)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(20, 13)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "X1"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(3, 67)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(64, 13)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "Layer Name"
        '
        'lblLayerName
        '
        Me.lblLayerName.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblLayerName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLayerName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLayerName.Location = New System.Drawing.Point(6, 85)
        Me.lblLayerName.Name = "lblLayerName"
        Me.lblLayerName.Size = New System.Drawing.Size(201, 23)
        Me.lblLayerName.TabIndex = 18
        Me.lblLayerName.Text = "TBD"
        Me.lblLayerName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel1.Controls.Add(Me.lblMCT_Requirement)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(122, 6)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(255, 102)
        Me.Panel1.TabIndex = 36
        '
        'lblMCT_Requirement
        '
        Me.lblMCT_Requirement.AutoSize = True
        Me.lblMCT_Requirement.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMCT_Requirement.ForeColor = System.Drawing.Color.DarkRed
        Me.lblMCT_Requirement.Location = New System.Drawing.Point(13, 47)
        Me.lblMCT_Requirement.Name = "lblMCT_Requirement"
        Me.lblMCT_Requirement.Size = New System.Drawing.Size(190, 32)
        Me.lblMCT_Requirement.TabIndex = 1
        Me.lblMCT_Requirement.Text = "MCT < 0,1 mm -> Errors" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "MCT < 0,2 mm -> Warnings"
        Me.lblMCT_Requirement.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(13, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(198, 32)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "MCT = Minimum " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            Character Thickness"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CMST_Minimum_Character_Thickness
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.grpRemainingErrors)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.grpSilkScreenMCTResults)
        Me.Controls.Add(Me.PictureBox1)
        Me.Name = "CMST_Minimum_Character_Thickness"
        Me.Tag = "Common.Standard"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.grpSilkScreenMCTResults.ResumeLayout(False)
        Me.grpRemainingErrors.ResumeLayout(False)
        Me.grpRemainingErrors.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents imglstMinimumCharacterThickness As System.Windows.Forms.ImageList
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblBottomLayer As System.Windows.Forms.Label
    Friend WithEvents lblStatusBottom As System.Windows.Forms.Label
    Friend WithEvents lblTopLayer As System.Windows.Forms.Label
    Friend WithEvents lblStatusTop As System.Windows.Forms.Label
    Friend WithEvents grpSilkScreenMCTResults As System.Windows.Forms.GroupBox
    Friend WithEvents grpRemainingErrors As System.Windows.Forms.GroupBox
    Friend WithEvents lblY2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblX2 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblErrorMargin As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblRemainingErrors As System.Windows.Forms.Label
    Friend WithEvents btnShowNext As System.Windows.Forms.Button
    Friend WithEvents lblMCT As System.Windows.Forms.Label
    Friend WithEvents btnReCheck As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblY1 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblX1 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblLayerName As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblMCT_Requirement As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
