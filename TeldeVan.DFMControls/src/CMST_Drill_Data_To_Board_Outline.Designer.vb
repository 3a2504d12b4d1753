<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CMST_Drill_Data_To_Board_Outline
    Inherits DFMControls.DFMUserControl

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CMST_Drill_Data_To_Board_Outline))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.grpLayerType = New System.Windows.Forms.GroupBox()
        Me.btnReCheck = New System.Windows.Forms.Button()
        Me.btnHelpMe = New System.Windows.Forms.Button()
        Me.grpDrillDataToBoardOutlineMargins = New System.Windows.Forms.GroupBox()
        Me.txtSelectedLayer = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.lblStatusRight = New System.Windows.Forms.Label()
        Me.imglstDrillDataToBoardOutline = New System.Windows.Forms.ImageList(Me.components)
        Me.lblStatusBottom = New System.Windows.Forms.Label()
        Me.lblStatusLeft = New System.Windows.Forms.Label()
        Me.txtLeft = New System.Windows.Forms.TextBox()
        Me.txtTop = New System.Windows.Forms.TextBox()
        Me.lblStatusTop = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtBottom = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtRight = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btnAutoAlignDrillData = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.grpDrillDataToBoardOutlineMargins.SuspendLayout()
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
        Me.Panel1.TabIndex = 28
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(18, 8)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(158, 64)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "The drill data must be" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "positioned properly" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "relative to" & _
            " the board" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "outline."
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.DarkRed
        Me.Label27.Location = New System.Drawing.Point(18, 72)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(188, 30)
        Me.Label27.TabIndex = 6
        Me.Label27.Text = "Confirm below that the" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "drill data is placed correctly."
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel2.Controls.Add(Me.btnAutoAlignDrillData)
        Me.Panel2.Controls.Add(Me.grpLayerType)
        Me.Panel2.Controls.Add(Me.btnReCheck)
        Me.Panel2.Controls.Add(Me.btnHelpMe)
        Me.Panel2.Controls.Add(Me.grpDrillDataToBoardOutlineMargins)
        Me.Panel2.Location = New System.Drawing.Point(11, 122)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(358, 207)
        Me.Panel2.TabIndex = 27
        '
        'grpLayerType
        '
        Me.grpLayerType.Location = New System.Drawing.Point(3, 6)
        Me.grpLayerType.Name = "grpLayerType"
        Me.grpLayerType.Size = New System.Drawing.Size(150, 162)
        Me.grpLayerType.TabIndex = 43
        Me.grpLayerType.TabStop = False
        Me.grpLayerType.Text = "Layer Type"
        '
        'btnReCheck
        '
        Me.btnReCheck.Location = New System.Drawing.Point(161, 176)
        Me.btnReCheck.Name = "btnReCheck"
        Me.btnReCheck.Size = New System.Drawing.Size(90, 23)
        Me.btnReCheck.TabIndex = 42
        Me.btnReCheck.Text = "ReCheck"
        Me.btnReCheck.UseVisualStyleBackColor = True
        '
        'btnHelpMe
        '
        Me.btnHelpMe.Location = New System.Drawing.Point(257, 176)
        Me.btnHelpMe.Name = "btnHelpMe"
        Me.btnHelpMe.Size = New System.Drawing.Size(97, 23)
        Me.btnHelpMe.TabIndex = 41
        Me.btnHelpMe.Text = "Help Me"
        Me.btnHelpMe.UseVisualStyleBackColor = True
        '
        'grpDrillDataToBoardOutlineMargins
        '
        Me.grpDrillDataToBoardOutlineMargins.Controls.Add(Me.txtSelectedLayer)
        Me.grpDrillDataToBoardOutlineMargins.Controls.Add(Me.Label20)
        Me.grpDrillDataToBoardOutlineMargins.Controls.Add(Me.lblStatusRight)
        Me.grpDrillDataToBoardOutlineMargins.Controls.Add(Me.lblStatusBottom)
        Me.grpDrillDataToBoardOutlineMargins.Controls.Add(Me.lblStatusLeft)
        Me.grpDrillDataToBoardOutlineMargins.Controls.Add(Me.txtLeft)
        Me.grpDrillDataToBoardOutlineMargins.Controls.Add(Me.txtTop)
        Me.grpDrillDataToBoardOutlineMargins.Controls.Add(Me.lblStatusTop)
        Me.grpDrillDataToBoardOutlineMargins.Controls.Add(Me.Label5)
        Me.grpDrillDataToBoardOutlineMargins.Controls.Add(Me.txtBottom)
        Me.grpDrillDataToBoardOutlineMargins.Controls.Add(Me.Label6)
        Me.grpDrillDataToBoardOutlineMargins.Controls.Add(Me.Label4)
        Me.grpDrillDataToBoardOutlineMargins.Controls.Add(Me.txtRight)
        Me.grpDrillDataToBoardOutlineMargins.Controls.Add(Me.Label7)
        Me.grpDrillDataToBoardOutlineMargins.Location = New System.Drawing.Point(155, 6)
        Me.grpDrillDataToBoardOutlineMargins.Name = "grpDrillDataToBoardOutlineMargins"
        Me.grpDrillDataToBoardOutlineMargins.Size = New System.Drawing.Size(200, 162)
        Me.grpDrillDataToBoardOutlineMargins.TabIndex = 36
        Me.grpDrillDataToBoardOutlineMargins.TabStop = False
        Me.grpDrillDataToBoardOutlineMargins.Text = "Drill Data To Board Outline Margins"
        '
        'txtSelectedLayer
        '
        Me.txtSelectedLayer.Location = New System.Drawing.Point(6, 35)
        Me.txtSelectedLayer.Name = "txtSelectedLayer"
        Me.txtSelectedLayer.ReadOnly = True
        Me.txtSelectedLayer.Size = New System.Drawing.Size(190, 20)
        Me.txtSelectedLayer.TabIndex = 46
        Me.txtSelectedLayer.Text = "NonPlated Drills"
        Me.txtSelectedLayer.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label20.Location = New System.Drawing.Point(3, 16)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(113, 16)
        Me.Label20.TabIndex = 45
        Me.Label20.Text = "Selected Layer"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStatusRight
        '
        Me.lblStatusRight.ImageIndex = 0
        Me.lblStatusRight.ImageList = Me.imglstDrillDataToBoardOutline
        Me.lblStatusRight.Location = New System.Drawing.Point(174, 63)
        Me.lblStatusRight.Name = "lblStatusRight"
        Me.lblStatusRight.Size = New System.Drawing.Size(22, 22)
        Me.lblStatusRight.TabIndex = 36
        '
        'imglstDrillDataToBoardOutline
        '
        Me.imglstDrillDataToBoardOutline.ImageStream = CType(resources.GetObject("imglstDrillDataToBoardOutline.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglstDrillDataToBoardOutline.TransparentColor = System.Drawing.Color.Transparent
        Me.imglstDrillDataToBoardOutline.Images.SetKeyName(0, "MyDrillSizesOK.png")
        Me.imglstDrillDataToBoardOutline.Images.SetKeyName(1, "MyDrillSizesError.png")
        '
        'lblStatusBottom
        '
        Me.lblStatusBottom.ImageIndex = 0
        Me.lblStatusBottom.ImageList = Me.imglstDrillDataToBoardOutline
        Me.lblStatusBottom.Location = New System.Drawing.Point(174, 111)
        Me.lblStatusBottom.Name = "lblStatusBottom"
        Me.lblStatusBottom.Size = New System.Drawing.Size(22, 22)
        Me.lblStatusBottom.TabIndex = 35
        '
        'lblStatusLeft
        '
        Me.lblStatusLeft.ImageIndex = 0
        Me.lblStatusLeft.ImageList = Me.imglstDrillDataToBoardOutline
        Me.lblStatusLeft.Location = New System.Drawing.Point(74, 63)
        Me.lblStatusLeft.Name = "lblStatusLeft"
        Me.lblStatusLeft.Size = New System.Drawing.Size(22, 22)
        Me.lblStatusLeft.TabIndex = 34
        '
        'txtLeft
        '
        Me.txtLeft.Location = New System.Drawing.Point(6, 88)
        Me.txtLeft.Name = "txtLeft"
        Me.txtLeft.ReadOnly = True
        Me.txtLeft.Size = New System.Drawing.Size(90, 20)
        Me.txtLeft.TabIndex = 29
        Me.txtLeft.Text = "TBD"
        '
        'txtTop
        '
        Me.txtTop.Location = New System.Drawing.Point(6, 136)
        Me.txtTop.Name = "txtTop"
        Me.txtTop.ReadOnly = True
        Me.txtTop.Size = New System.Drawing.Size(90, 20)
        Me.txtTop.TabIndex = 33
        Me.txtTop.Text = "TBD"
        '
        'lblStatusTop
        '
        Me.lblStatusTop.ImageIndex = 0
        Me.lblStatusTop.ImageList = Me.imglstDrillDataToBoardOutline
        Me.lblStatusTop.Location = New System.Drawing.Point(74, 111)
        Me.lblStatusTop.Name = "lblStatusTop"
        Me.lblStatusTop.Size = New System.Drawing.Size(22, 22)
        Me.lblStatusTop.TabIndex = 28
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.DarkRed
        Me.Label5.Location = New System.Drawing.Point(3, 69)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(33, 16)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Left"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBottom
        '
        Me.txtBottom.Location = New System.Drawing.Point(106, 136)
        Me.txtBottom.Name = "txtBottom"
        Me.txtBottom.ReadOnly = True
        Me.txtBottom.Size = New System.Drawing.Size(90, 20)
        Me.txtBottom.TabIndex = 32
        Me.txtBottom.Text = "TBD"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.DarkRed
        Me.Label6.Location = New System.Drawing.Point(103, 69)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(44, 16)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "Right"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.DarkRed
        Me.Label4.Location = New System.Drawing.Point(103, 117)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 16)
        Me.Label4.TabIndex = 31
        Me.Label4.Text = "Bottom"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtRight
        '
        Me.txtRight.Location = New System.Drawing.Point(106, 88)
        Me.txtRight.Name = "txtRight"
        Me.txtRight.ReadOnly = True
        Me.txtRight.Size = New System.Drawing.Size(90, 20)
        Me.txtRight.TabIndex = 5
        Me.txtRight.Text = "TBD"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.DarkRed
        Me.Label7.Location = New System.Drawing.Point(3, 117)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(36, 16)
        Me.Label7.TabIndex = 30
        Me.Label7.Text = "Top"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PictureBox1.Image = My.Resources.Resources.DrillDataToBoardOutline
        Me.PictureBox1.Location = New System.Drawing.Point(11, 6)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Padding = New System.Windows.Forms.Padding(9, 11, 10, 10)
        Me.PictureBox1.Size = New System.Drawing.Size(121, 110)
        Me.PictureBox1.TabIndex = 26
        Me.PictureBox1.TabStop = False
        '
        'btnAutoAlignDrillData
        '
        Me.btnAutoAlignDrillData.Location = New System.Drawing.Point(3, 176)
        Me.btnAutoAlignDrillData.Name = "btnAutoAlignDrillData"
        Me.btnAutoAlignDrillData.Size = New System.Drawing.Size(150, 23)
        Me.btnAutoAlignDrillData.TabIndex = 44
        Me.btnAutoAlignDrillData.Text = "Auto Align Drill Data"
        Me.btnAutoAlignDrillData.UseVisualStyleBackColor = True
        '
        'CMST_Drill_Data_To_Board_Outline
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Name = "CMST_Drill_Data_To_Board_Outline"
        Me.Tag = "Common.Standard"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.grpDrillDataToBoardOutlineMargins.ResumeLayout(False)
        Me.grpDrillDataToBoardOutlineMargins.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents txtTop As System.Windows.Forms.TextBox
    Friend WithEvents txtBottom As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtLeft As System.Windows.Forms.TextBox
    Friend WithEvents lblStatusTop As System.Windows.Forms.Label
    Friend WithEvents txtRight As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents imglstDrillDataToBoardOutline As System.Windows.Forms.ImageList
    Friend WithEvents grpDrillDataToBoardOutlineMargins As System.Windows.Forms.GroupBox
    Friend WithEvents lblStatusRight As System.Windows.Forms.Label
    Friend WithEvents lblStatusBottom As System.Windows.Forms.Label
    Friend WithEvents lblStatusLeft As System.Windows.Forms.Label
    Friend WithEvents btnHelpMe As System.Windows.Forms.Button
    Friend WithEvents btnReCheck As System.Windows.Forms.Button
    Friend WithEvents grpLayerType As System.Windows.Forms.GroupBox
    Friend WithEvents txtSelectedLayer As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents btnAutoAlignDrillData As System.Windows.Forms.Button

End Class
