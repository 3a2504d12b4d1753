<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CMST_Align_Remaining_Layers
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CMST_Align_Remaining_Layers))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnInsertEdgeClearance = New System.Windows.Forms.Button()
        Me.btnReCheck = New System.Windows.Forms.Button()
        Me.btnHelpMe = New System.Windows.Forms.Button()
        Me.btnReviewAlignment = New System.Windows.Forms.Button()
        Me.grpRemainingLayers = New System.Windows.Forms.GroupBox()
        Me.lblBottomSolderMask = New System.Windows.Forms.Label()
        Me.lblBottomSilkScreen = New System.Windows.Forms.Label()
        Me.lblTopSilkScreen = New System.Windows.Forms.Label()
        Me.lblTopSolderMask = New System.Windows.Forms.Label()
        Me.lblStatusBottomSilkScreen = New System.Windows.Forms.Label()
        Me.imglstAlignRemainingLayers = New System.Windows.Forms.ImageList(Me.components)
        Me.lblStatusBottomSolderMask = New System.Windows.Forms.Label()
        Me.lblStatusTopSolderMask = New System.Windows.Forms.Label()
        Me.lblStatusTopSilkScreen = New System.Windows.Forms.Label()
        Me.grpMargins = New System.Windows.Forms.GroupBox()
        Me.txtSelectedLayer = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.lblStatusBottom = New System.Windows.Forms.Label()
        Me.lblStatusRight = New System.Windows.Forms.Label()
        Me.lblStatusLeft = New System.Windows.Forms.Label()
        Me.txtBottom = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtRight = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtLeft = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtTop = New System.Windows.Forms.TextBox()
        Me.lblStatusTop = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.grpRemainingLayers.SuspendLayout()
        Me.grpMargins.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label27)
        Me.Panel1.Location = New System.Drawing.Point(138, 6)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(232, 110)
        Me.Panel1.TabIndex = 34
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(18, 10)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(193, 48)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "The drill data, board" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "outline and copper layers" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "should already be aligned."
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.DarkRed
        Me.Label27.Location = New System.Drawing.Point(18, 64)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(184, 30)
        Me.Label27.TabIndex = 6
        Me.Label27.Text = "Ensure that each remaining" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "layer is properly aligned."
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel2.Controls.Add(Me.btnInsertEdgeClearance)
        Me.Panel2.Controls.Add(Me.btnReCheck)
        Me.Panel2.Controls.Add(Me.btnHelpMe)
        Me.Panel2.Controls.Add(Me.btnReviewAlignment)
        Me.Panel2.Controls.Add(Me.grpRemainingLayers)
        Me.Panel2.Controls.Add(Me.grpMargins)
        Me.Panel2.Location = New System.Drawing.Point(11, 122)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(358, 225)
        Me.Panel2.TabIndex = 33
        '
        'btnInsertEdgeClearance
        '
        Me.btnInsertEdgeClearance.Location = New System.Drawing.Point(180, 199)
        Me.btnInsertEdgeClearance.Name = "btnInsertEdgeClearance"
        Me.btnInsertEdgeClearance.Size = New System.Drawing.Size(166, 23)
        Me.btnInsertEdgeClearance.TabIndex = 46
        Me.btnInsertEdgeClearance.Text = "Insert Edge Clearance"
        Me.btnInsertEdgeClearance.UseVisualStyleBackColor = True
        '
        'btnReCheck
        '
        Me.btnReCheck.Location = New System.Drawing.Point(180, 171)
        Me.btnReCheck.Name = "btnReCheck"
        Me.btnReCheck.Size = New System.Drawing.Size(77, 23)
        Me.btnReCheck.TabIndex = 45
        Me.btnReCheck.Text = "ReCheck"
        Me.btnReCheck.UseVisualStyleBackColor = True
        '
        'btnHelpMe
        '
        Me.btnHelpMe.Location = New System.Drawing.Point(263, 171)
        Me.btnHelpMe.Name = "btnHelpMe"
        Me.btnHelpMe.Size = New System.Drawing.Size(83, 23)
        Me.btnHelpMe.TabIndex = 44
        Me.btnHelpMe.Text = "Help Me"
        Me.btnHelpMe.UseVisualStyleBackColor = True
        '
        'btnReviewAlignment
        '
        Me.btnReviewAlignment.Location = New System.Drawing.Point(3, 199)
        Me.btnReviewAlignment.Name = "btnReviewAlignment"
        Me.btnReviewAlignment.Size = New System.Drawing.Size(161, 23)
        Me.btnReviewAlignment.TabIndex = 43
        Me.btnReviewAlignment.Text = "Review Alignment"
        Me.btnReviewAlignment.UseVisualStyleBackColor = True
        '
        'grpRemainingLayers
        '
        Me.grpRemainingLayers.Controls.Add(Me.lblBottomSolderMask)
        Me.grpRemainingLayers.Controls.Add(Me.lblBottomSilkScreen)
        Me.grpRemainingLayers.Controls.Add(Me.lblTopSilkScreen)
        Me.grpRemainingLayers.Controls.Add(Me.lblTopSolderMask)
        Me.grpRemainingLayers.Controls.Add(Me.lblStatusBottomSilkScreen)
        Me.grpRemainingLayers.Controls.Add(Me.lblStatusBottomSolderMask)
        Me.grpRemainingLayers.Controls.Add(Me.lblStatusTopSolderMask)
        Me.grpRemainingLayers.Controls.Add(Me.lblStatusTopSilkScreen)
        Me.grpRemainingLayers.Location = New System.Drawing.Point(3, 3)
        Me.grpRemainingLayers.Name = "grpRemainingLayers"
        Me.grpRemainingLayers.Size = New System.Drawing.Size(161, 190)
        Me.grpRemainingLayers.TabIndex = 37
        Me.grpRemainingLayers.TabStop = False
        Me.grpRemainingLayers.Text = "Remaining Layers"
        '
        'lblBottomSolderMask
        '
        Me.lblBottomSolderMask.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblBottomSolderMask.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBottomSolderMask.Location = New System.Drawing.Point(6, 86)
        Me.lblBottomSolderMask.Name = "lblBottomSolderMask"
        Me.lblBottomSolderMask.Size = New System.Drawing.Size(120, 22)
        Me.lblBottomSolderMask.TabIndex = 42
        Me.lblBottomSolderMask.Text = "Bottom Solder Mask"
        Me.lblBottomSolderMask.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBottomSilkScreen
        '
        Me.lblBottomSilkScreen.BackColor = System.Drawing.Color.White
        Me.lblBottomSilkScreen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBottomSilkScreen.Location = New System.Drawing.Point(6, 111)
        Me.lblBottomSilkScreen.Name = "lblBottomSilkScreen"
        Me.lblBottomSilkScreen.Size = New System.Drawing.Size(120, 22)
        Me.lblBottomSilkScreen.TabIndex = 43
        Me.lblBottomSilkScreen.Text = "Bottom Silk Screen"
        Me.lblBottomSilkScreen.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTopSilkScreen
        '
        Me.lblTopSilkScreen.BackColor = System.Drawing.Color.White
        Me.lblTopSilkScreen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTopSilkScreen.Location = New System.Drawing.Point(6, 34)
        Me.lblTopSilkScreen.Name = "lblTopSilkScreen"
        Me.lblTopSilkScreen.Size = New System.Drawing.Size(120, 22)
        Me.lblTopSilkScreen.TabIndex = 40
        Me.lblTopSilkScreen.Text = "Top Silk Screen"
        Me.lblTopSilkScreen.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTopSolderMask
        '
        Me.lblTopSolderMask.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblTopSolderMask.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTopSolderMask.Location = New System.Drawing.Point(6, 59)
        Me.lblTopSolderMask.Name = "lblTopSolderMask"
        Me.lblTopSolderMask.Size = New System.Drawing.Size(120, 22)
        Me.lblTopSolderMask.TabIndex = 41
        Me.lblTopSolderMask.Text = "Top Solder Mask"
        Me.lblTopSolderMask.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStatusBottomSilkScreen
        '
        Me.lblStatusBottomSilkScreen.ImageIndex = 0
        Me.lblStatusBottomSilkScreen.ImageList = Me.imglstAlignRemainingLayers
        Me.lblStatusBottomSilkScreen.Location = New System.Drawing.Point(132, 111)
        Me.lblStatusBottomSilkScreen.Name = "lblStatusBottomSilkScreen"
        Me.lblStatusBottomSilkScreen.Size = New System.Drawing.Size(22, 22)
        Me.lblStatusBottomSilkScreen.TabIndex = 35
        '
        'imglstAlignRemainingLayers
        '
        Me.imglstAlignRemainingLayers.ImageStream = CType(resources.GetObject("imglstAlignRemainingLayers.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglstAlignRemainingLayers.TransparentColor = System.Drawing.Color.Transparent
        Me.imglstAlignRemainingLayers.Images.SetKeyName(0, "MyDrillSizesOK.png")
        Me.imglstAlignRemainingLayers.Images.SetKeyName(1, "MyDrillSizesError.png")
        Me.imglstAlignRemainingLayers.Images.SetKeyName(2, "Warning.ico")
        '
        'lblStatusBottomSolderMask
        '
        Me.lblStatusBottomSolderMask.ImageIndex = 0
        Me.lblStatusBottomSolderMask.ImageList = Me.imglstAlignRemainingLayers
        Me.lblStatusBottomSolderMask.Location = New System.Drawing.Point(132, 87)
        Me.lblStatusBottomSolderMask.Name = "lblStatusBottomSolderMask"
        Me.lblStatusBottomSolderMask.Size = New System.Drawing.Size(22, 22)
        Me.lblStatusBottomSolderMask.TabIndex = 33
        '
        'lblStatusTopSolderMask
        '
        Me.lblStatusTopSolderMask.ImageIndex = 0
        Me.lblStatusTopSolderMask.ImageList = Me.imglstAlignRemainingLayers
        Me.lblStatusTopSolderMask.Location = New System.Drawing.Point(132, 63)
        Me.lblStatusTopSolderMask.Name = "lblStatusTopSolderMask"
        Me.lblStatusTopSolderMask.Size = New System.Drawing.Size(22, 22)
        Me.lblStatusTopSolderMask.TabIndex = 31
        '
        'lblStatusTopSilkScreen
        '
        Me.lblStatusTopSilkScreen.ImageIndex = 0
        Me.lblStatusTopSilkScreen.ImageList = Me.imglstAlignRemainingLayers
        Me.lblStatusTopSilkScreen.Location = New System.Drawing.Point(132, 39)
        Me.lblStatusTopSilkScreen.Name = "lblStatusTopSilkScreen"
        Me.lblStatusTopSilkScreen.Size = New System.Drawing.Size(22, 22)
        Me.lblStatusTopSilkScreen.TabIndex = 29
        '
        'grpMargins
        '
        Me.grpMargins.Controls.Add(Me.txtSelectedLayer)
        Me.grpMargins.Controls.Add(Me.Label20)
        Me.grpMargins.Controls.Add(Me.lblStatusBottom)
        Me.grpMargins.Controls.Add(Me.lblStatusRight)
        Me.grpMargins.Controls.Add(Me.lblStatusLeft)
        Me.grpMargins.Controls.Add(Me.txtBottom)
        Me.grpMargins.Controls.Add(Me.Label2)
        Me.grpMargins.Controls.Add(Me.txtRight)
        Me.grpMargins.Controls.Add(Me.Label3)
        Me.grpMargins.Controls.Add(Me.txtLeft)
        Me.grpMargins.Controls.Add(Me.Label1)
        Me.grpMargins.Controls.Add(Me.txtTop)
        Me.grpMargins.Controls.Add(Me.lblStatusTop)
        Me.grpMargins.Controls.Add(Me.Label7)
        Me.grpMargins.Location = New System.Drawing.Point(170, 3)
        Me.grpMargins.Name = "grpMargins"
        Me.grpMargins.Size = New System.Drawing.Size(176, 162)
        Me.grpMargins.TabIndex = 36
        Me.grpMargins.TabStop = False
        Me.grpMargins.Text = "Margins"
        '
        'txtSelectedLayer
        '
        Me.txtSelectedLayer.Location = New System.Drawing.Point(6, 35)
        Me.txtSelectedLayer.Name = "txtSelectedLayer"
        Me.txtSelectedLayer.ReadOnly = True
        Me.txtSelectedLayer.Size = New System.Drawing.Size(164, 20)
        Me.txtSelectedLayer.TabIndex = 44
        Me.txtSelectedLayer.Text = "Bottom Silk Screen"
        Me.txtSelectedLayer.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label20.Location = New System.Drawing.Point(6, 16)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(113, 16)
        Me.Label20.TabIndex = 43
        Me.Label20.Text = "Selected Layer"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStatusBottom
        '
        Me.lblStatusBottom.ImageIndex = 0
        Me.lblStatusBottom.ImageList = Me.imglstAlignRemainingLayers
        Me.lblStatusBottom.Location = New System.Drawing.Point(148, 111)
        Me.lblStatusBottom.Name = "lblStatusBottom"
        Me.lblStatusBottom.Size = New System.Drawing.Size(22, 22)
        Me.lblStatusBottom.TabIndex = 42
        '
        'lblStatusRight
        '
        Me.lblStatusRight.ImageIndex = 0
        Me.lblStatusRight.ImageList = Me.imglstAlignRemainingLayers
        Me.lblStatusRight.Location = New System.Drawing.Point(148, 59)
        Me.lblStatusRight.Name = "lblStatusRight"
        Me.lblStatusRight.Size = New System.Drawing.Size(22, 22)
        Me.lblStatusRight.TabIndex = 41
        '
        'lblStatusLeft
        '
        Me.lblStatusLeft.ImageIndex = 0
        Me.lblStatusLeft.ImageList = Me.imglstAlignRemainingLayers
        Me.lblStatusLeft.Location = New System.Drawing.Point(65, 59)
        Me.lblStatusLeft.Name = "lblStatusLeft"
        Me.lblStatusLeft.Size = New System.Drawing.Size(22, 22)
        Me.lblStatusLeft.TabIndex = 40
        '
        'txtBottom
        '
        Me.txtBottom.Location = New System.Drawing.Point(93, 132)
        Me.txtBottom.Name = "txtBottom"
        Me.txtBottom.ReadOnly = True
        Me.txtBottom.Size = New System.Drawing.Size(77, 20)
        Me.txtBottom.TabIndex = 39
        Me.txtBottom.Text = "TBD"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.DarkRed
        Me.Label2.Location = New System.Drawing.Point(90, 113)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 16)
        Me.Label2.TabIndex = 38
        Me.Label2.Text = "Bottom"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtRight
        '
        Me.txtRight.Location = New System.Drawing.Point(93, 80)
        Me.txtRight.Name = "txtRight"
        Me.txtRight.ReadOnly = True
        Me.txtRight.Size = New System.Drawing.Size(77, 20)
        Me.txtRight.TabIndex = 37
        Me.txtRight.Text = "TBD"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.DarkRed
        Me.Label3.Location = New System.Drawing.Point(90, 61)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(44, 16)
        Me.Label3.TabIndex = 36
        Me.Label3.Text = "Right"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtLeft
        '
        Me.txtLeft.Location = New System.Drawing.Point(10, 80)
        Me.txtLeft.Name = "txtLeft"
        Me.txtLeft.ReadOnly = True
        Me.txtLeft.Size = New System.Drawing.Size(77, 20)
        Me.txtLeft.TabIndex = 35
        Me.txtLeft.Text = "TBD"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.DarkRed
        Me.Label1.Location = New System.Drawing.Point(7, 61)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(33, 16)
        Me.Label1.TabIndex = 34
        Me.Label1.Text = "Left"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTop
        '
        Me.txtTop.Location = New System.Drawing.Point(10, 132)
        Me.txtTop.Name = "txtTop"
        Me.txtTop.ReadOnly = True
        Me.txtTop.Size = New System.Drawing.Size(77, 20)
        Me.txtTop.TabIndex = 33
        Me.txtTop.Text = "TBD"
        '
        'lblStatusTop
        '
        Me.lblStatusTop.ImageIndex = 0
        Me.lblStatusTop.ImageList = Me.imglstAlignRemainingLayers
        Me.lblStatusTop.Location = New System.Drawing.Point(66, 112)
        Me.lblStatusTop.Name = "lblStatusTop"
        Me.lblStatusTop.Size = New System.Drawing.Size(22, 22)
        Me.lblStatusTop.TabIndex = 28
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.DarkRed
        Me.Label7.Location = New System.Drawing.Point(7, 113)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(36, 16)
        Me.Label7.TabIndex = 30
        Me.Label7.Text = "Top"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PictureBox1.Image = My.Resources.Resources.AlignRemainingLayers
        Me.PictureBox1.Location = New System.Drawing.Point(11, 6)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Padding = New System.Windows.Forms.Padding(7, 5, 5, 5)
        Me.PictureBox1.Size = New System.Drawing.Size(121, 110)
        Me.PictureBox1.TabIndex = 32
        Me.PictureBox1.TabStop = False
        '
        'CMST_Align_Remaining_Layers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Name = "CMST_Align_Remaining_Layers"
        Me.Tag = "Common.Standard"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.grpRemainingLayers.ResumeLayout(False)
        Me.grpMargins.ResumeLayout(False)
        Me.grpMargins.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents grpRemainingLayers As System.Windows.Forms.GroupBox
    Friend WithEvents lblStatusBottomSilkScreen As System.Windows.Forms.Label
    Friend WithEvents lblStatusBottomSolderMask As System.Windows.Forms.Label
    Friend WithEvents lblStatusTopSolderMask As System.Windows.Forms.Label
    Friend WithEvents lblStatusTopSilkScreen As System.Windows.Forms.Label
    Friend WithEvents grpMargins As System.Windows.Forms.GroupBox
    Friend WithEvents txtSelectedLayer As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents lblStatusBottom As System.Windows.Forms.Label
    Friend WithEvents lblStatusRight As System.Windows.Forms.Label
    Friend WithEvents lblStatusLeft As System.Windows.Forms.Label
    Friend WithEvents txtBottom As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtRight As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtLeft As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtTop As System.Windows.Forms.TextBox
    Friend WithEvents lblStatusTop As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents imglstAlignRemainingLayers As System.Windows.Forms.ImageList
    Friend WithEvents lblTopSilkScreen As System.Windows.Forms.Label
    Friend WithEvents lblTopSolderMask As System.Windows.Forms.Label
    Friend WithEvents lblBottomSolderMask As System.Windows.Forms.Label
    Friend WithEvents lblBottomSilkScreen As System.Windows.Forms.Label
    Friend WithEvents btnReCheck As System.Windows.Forms.Button
    Friend WithEvents btnHelpMe As System.Windows.Forms.Button
    Friend WithEvents btnReviewAlignment As System.Windows.Forms.Button
    Friend WithEvents btnInsertEdgeClearance As System.Windows.Forms.Button
End Class
