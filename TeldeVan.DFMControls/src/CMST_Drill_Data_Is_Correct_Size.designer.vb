<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CMST_Drill_Data_Is_Correct_Size
    Inherits TeldeVan.DFMControls.DFMUserControl

    'UserControl1 overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CMST_Drill_Data_Is_Correct_Size))
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.grpDimensions = New System.Windows.Forms.GroupBox()
        Me.txtSelectedLayer = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.lblStatusYDimension = New System.Windows.Forms.Label()
        Me.imglstDrillDataIsCorrectSize = New System.Windows.Forms.ImageList(Me.components)
        Me.lblStatusXDimension = New System.Windows.Forms.Label()
        Me.txtDy = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtDx = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtBx = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtBy = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btnReCheck = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grpLayerType = New System.Windows.Forms.GroupBox()
        Me.pnlBottom.SuspendLayout()
        Me.grpDimensions.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottom
        '
        Me.pnlBottom.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlBottom.Controls.Add(Me.grpDimensions)
        Me.pnlBottom.Controls.Add(Me.grpLayerType)
        Me.pnlBottom.Controls.Add(Me.btnReCheck)
        Me.pnlBottom.Location = New System.Drawing.Point(7, 121)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(358, 207)
        Me.pnlBottom.TabIndex = 24
        '
        'grpDimensions
        '
        Me.grpDimensions.Controls.Add(Me.txtSelectedLayer)
        Me.grpDimensions.Controls.Add(Me.Label20)
        Me.grpDimensions.Controls.Add(Me.lblStatusYDimension)
        Me.grpDimensions.Controls.Add(Me.lblStatusXDimension)
        Me.grpDimensions.Controls.Add(Me.txtDy)
        Me.grpDimensions.Controls.Add(Me.Label5)
        Me.grpDimensions.Controls.Add(Me.txtDx)
        Me.grpDimensions.Controls.Add(Me.Label6)
        Me.grpDimensions.Controls.Add(Me.txtBx)
        Me.grpDimensions.Controls.Add(Me.Label11)
        Me.grpDimensions.Controls.Add(Me.txtBy)
        Me.grpDimensions.Controls.Add(Me.Label12)
        Me.grpDimensions.Location = New System.Drawing.Point(174, 3)
        Me.grpDimensions.Name = "grpDimensions"
        Me.grpDimensions.Size = New System.Drawing.Size(176, 162)
        Me.grpDimensions.TabIndex = 50
        Me.grpDimensions.TabStop = False
        Me.grpDimensions.Text = "Margins"
        '
        'txtSelectedLayer
        '
        Me.txtSelectedLayer.Location = New System.Drawing.Point(6, 35)
        Me.txtSelectedLayer.Name = "txtSelectedLayer"
        Me.txtSelectedLayer.ReadOnly = True
        Me.txtSelectedLayer.Size = New System.Drawing.Size(164, 20)
        Me.txtSelectedLayer.TabIndex = 44
        Me.txtSelectedLayer.Text = "Bottom Copper"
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
        'lblStatusYDimension
        '
        Me.lblStatusYDimension.ImageIndex = 0
        Me.lblStatusYDimension.ImageList = Me.imglstDrillDataIsCorrectSize
        Me.lblStatusYDimension.Location = New System.Drawing.Point(148, 111)
        Me.lblStatusYDimension.Name = "lblStatusYDimension"
        Me.lblStatusYDimension.Size = New System.Drawing.Size(22, 22)
        Me.lblStatusYDimension.TabIndex = 42
        '
        'imglstDrillDataIsCorrectSize
        '
        Me.imglstDrillDataIsCorrectSize.ImageStream = CType(resources.GetObject("imglstDrillDataIsCorrectSize.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglstDrillDataIsCorrectSize.TransparentColor = System.Drawing.Color.Transparent
        Me.imglstDrillDataIsCorrectSize.Images.SetKeyName(0, "MyDrillSizesOK.png")
        Me.imglstDrillDataIsCorrectSize.Images.SetKeyName(1, "MyDrillSizesError.png")
        '
        'lblStatusXDimension
        '
        Me.lblStatusXDimension.ImageIndex = 0
        Me.lblStatusXDimension.ImageList = Me.imglstDrillDataIsCorrectSize
        Me.lblStatusXDimension.Location = New System.Drawing.Point(148, 59)
        Me.lblStatusXDimension.Name = "lblStatusXDimension"
        Me.lblStatusXDimension.Size = New System.Drawing.Size(22, 22)
        Me.lblStatusXDimension.TabIndex = 41
        '
        'txtDy
        '
        Me.txtDy.Location = New System.Drawing.Point(93, 132)
        Me.txtDy.Name = "txtDy"
        Me.txtDy.ReadOnly = True
        Me.txtDy.Size = New System.Drawing.Size(77, 20)
        Me.txtDy.TabIndex = 39
        Me.txtDy.Text = "TBD"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.DarkRed
        Me.Label5.Location = New System.Drawing.Point(90, 113)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(27, 16)
        Me.Label5.TabIndex = 38
        Me.Label5.Text = "Dy"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDx
        '
        Me.txtDx.Location = New System.Drawing.Point(93, 80)
        Me.txtDx.Name = "txtDx"
        Me.txtDx.ReadOnly = True
        Me.txtDx.Size = New System.Drawing.Size(77, 20)
        Me.txtDx.TabIndex = 37
        Me.txtDx.Text = "TBD"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.DarkRed
        Me.Label6.Location = New System.Drawing.Point(90, 61)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(26, 16)
        Me.Label6.TabIndex = 36
        Me.Label6.Text = "Dx"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBx
        '
        Me.txtBx.Location = New System.Drawing.Point(10, 80)
        Me.txtBx.Name = "txtBx"
        Me.txtBx.ReadOnly = True
        Me.txtBx.Size = New System.Drawing.Size(77, 20)
        Me.txtBx.TabIndex = 35
        Me.txtBx.Text = "TBD"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.DarkRed
        Me.Label11.Location = New System.Drawing.Point(7, 61)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(25, 16)
        Me.Label11.TabIndex = 34
        Me.Label11.Text = "Bx"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBy
        '
        Me.txtBy.Location = New System.Drawing.Point(10, 132)
        Me.txtBy.Name = "txtBy"
        Me.txtBy.ReadOnly = True
        Me.txtBy.Size = New System.Drawing.Size(77, 20)
        Me.txtBy.TabIndex = 33
        Me.txtBy.Text = "TBD"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.DarkRed
        Me.Label12.Location = New System.Drawing.Point(7, 113)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(26, 16)
        Me.Label12.TabIndex = 30
        Me.Label12.Text = "By"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnReCheck
        '
        Me.btnReCheck.Location = New System.Drawing.Point(267, 171)
        Me.btnReCheck.Name = "btnReCheck"
        Me.btnReCheck.Size = New System.Drawing.Size(83, 23)
        Me.btnReCheck.TabIndex = 47
        Me.btnReCheck.Text = "ReCheck"
        Me.btnReCheck.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PictureBox1.Image = My.Resources.Resources.DrillDataIsCorrectSize
        Me.PictureBox1.Location = New System.Drawing.Point(7, 5)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Padding = New System.Windows.Forms.Padding(6)
        Me.PictureBox1.Size = New System.Drawing.Size(121, 110)
        Me.PictureBox1.TabIndex = 22
        Me.PictureBox1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label27)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(134, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(232, 110)
        Me.Panel1.TabIndex = 25
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(35, 53)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(120, 16)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Dy = Drill Height"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.DarkRed
        Me.Label27.Location = New System.Drawing.Point(35, 72)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(111, 30)
        Me.Label27.TabIndex = 6
        Me.Label27.Text = "Dx must be < Bx" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Dy must be < By"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(35, 37)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(113, 16)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Dx = Drill Width"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(35, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(133, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "By = Board Height"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(35, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(126, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Bx = Board Width"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpLayerType
        '
        Me.grpLayerType.Location = New System.Drawing.Point(3, 3)
        Me.grpLayerType.Name = "grpLayerType"
        Me.grpLayerType.Size = New System.Drawing.Size(165, 162)
        Me.grpLayerType.TabIndex = 49
        Me.grpLayerType.TabStop = False
        Me.grpLayerType.Text = "Layer Type"
        '
        'CMST_Drill_Data_Is_Correct_Size
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.PictureBox1)
        Me.Name = "CMST_Drill_Data_Is_Correct_Size"
        Me.Tag = "Common.Standard"
        Me.pnlBottom.ResumeLayout(False)
        Me.grpDimensions.ResumeLayout(False)
        Me.grpDimensions.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents imglstDrillDataIsCorrectSize As System.Windows.Forms.ImageList
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnReCheck As System.Windows.Forms.Button
    Friend WithEvents grpDimensions As System.Windows.Forms.GroupBox
    Friend WithEvents txtSelectedLayer As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents lblStatusYDimension As System.Windows.Forms.Label
    Friend WithEvents lblStatusXDimension As System.Windows.Forms.Label
    Friend WithEvents txtDy As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtDx As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtBx As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtBy As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents grpLayerType As System.Windows.Forms.GroupBox

End Class
