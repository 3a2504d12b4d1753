<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CMST_Board_Dimensions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CMST_Board_Dimensions))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblRequirements = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.btnReCheck = New System.Windows.Forms.Button()
        Me.lblXYMinimumStatus = New System.Windows.Forms.Label()
        Me.imglstBoardDimensions = New System.Windows.Forms.ImageList(Me.components)
        Me.lblXYMaximumStatus = New System.Windows.Forms.Label()
        Me.lblYMinimumStatus = New System.Windows.Forms.Label()
        Me.lblXMinimumStatus = New System.Windows.Forms.Label()
        Me.lblYMaximumStatus = New System.Windows.Forms.Label()
        Me.lblXMaximumStatus = New System.Windows.Forms.Label()
        Me.lblXTimesYMinimum = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblXTimesYMaximum = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtXYMinimumMyBoard = New System.Windows.Forms.TextBox()
        Me.txtXYMinimumLimits = New System.Windows.Forms.TextBox()
        Me.lblXTimesYMin = New System.Windows.Forms.Label()
        Me.txtXYMaximumMyBoard = New System.Windows.Forms.TextBox()
        Me.txtXYMaximumLimits = New System.Windows.Forms.TextBox()
        Me.lblXTimesYMax = New System.Windows.Forms.Label()
        Me.txtYMinimumMyBoard = New System.Windows.Forms.TextBox()
        Me.txtYMinimumLimits = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtXMinimumMyBoard = New System.Windows.Forms.TextBox()
        Me.txtXMinimumLimits = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtYMaximumMyBoard = New System.Windows.Forms.TextBox()
        Me.txtYMaximumLimits = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtXMaximumMyBoard = New System.Windows.Forms.TextBox()
        Me.txtXMaximumLimits = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Panel1.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel1.Controls.Add(Me.lblRequirements)
        Me.Panel1.Controls.Add(Me.Label18)
        Me.Panel1.Controls.Add(Me.Label19)
        Me.Panel1.Controls.Add(Me.Label20)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(134, 9)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(232, 129)
        Me.Panel1.TabIndex = 17
        '
        'lblRequirements
        '
        Me.lblRequirements.AutoSize = True
        Me.lblRequirements.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRequirements.ForeColor = System.Drawing.Color.DarkRed
        Me.lblRequirements.Location = New System.Drawing.Point(17, 54)
        Me.lblRequirements.Name = "lblRequirements"
        Me.lblRequirements.Size = New System.Drawing.Size(192, 45)
        Me.lblRequirements.TabIndex = 6
        Me.lblRequirements.Text = "The maximum board size is" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "12 in x 14 in." & _
            "  Either X or Y" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(but not both) can be > 12 i" & _
            "n."
        Me.lblRequirements.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label18.Location = New System.Drawing.Point(32, 38)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(53, 16)
        Me.Label18.TabIndex = 5
        Me.Label18.Text = "X * Y ="
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label19.Location = New System.Drawing.Point(55, 22)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(30, 16)
        Me.Label19.TabIndex = 4
        Me.Label19.Text = "Y ="
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label20.Location = New System.Drawing.Point(55, 6)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(29, 16)
        Me.Label20.TabIndex = 3
        Me.Label20.Text = "X ="
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(84, 38)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(87, 16)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Board Area"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(84, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(99, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Board Height"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(84, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(93, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Board Width"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlBottom
        '
        Me.pnlBottom.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlBottom.Controls.Add(Me.btnReCheck)
        Me.pnlBottom.Controls.Add(Me.lblXYMinimumStatus)
        Me.pnlBottom.Controls.Add(Me.lblXYMaximumStatus)
        Me.pnlBottom.Controls.Add(Me.lblYMinimumStatus)
        Me.pnlBottom.Controls.Add(Me.lblXMinimumStatus)
        Me.pnlBottom.Controls.Add(Me.lblYMaximumStatus)
        Me.pnlBottom.Controls.Add(Me.lblXMaximumStatus)
        Me.pnlBottom.Controls.Add(Me.lblXTimesYMinimum)
        Me.pnlBottom.Controls.Add(Me.Label16)
        Me.pnlBottom.Controls.Add(Me.Label15)
        Me.pnlBottom.Controls.Add(Me.lblXTimesYMaximum)
        Me.pnlBottom.Controls.Add(Me.Label13)
        Me.pnlBottom.Controls.Add(Me.Label12)
        Me.pnlBottom.Controls.Add(Me.txtXYMinimumMyBoard)
        Me.pnlBottom.Controls.Add(Me.txtXYMinimumLimits)
        Me.pnlBottom.Controls.Add(Me.lblXTimesYMin)
        Me.pnlBottom.Controls.Add(Me.txtXYMaximumMyBoard)
        Me.pnlBottom.Controls.Add(Me.txtXYMaximumLimits)
        Me.pnlBottom.Controls.Add(Me.lblXTimesYMax)
        Me.pnlBottom.Controls.Add(Me.txtYMinimumMyBoard)
        Me.pnlBottom.Controls.Add(Me.txtYMinimumLimits)
        Me.pnlBottom.Controls.Add(Me.Label8)
        Me.pnlBottom.Controls.Add(Me.txtXMinimumMyBoard)
        Me.pnlBottom.Controls.Add(Me.txtXMinimumLimits)
        Me.pnlBottom.Controls.Add(Me.Label9)
        Me.pnlBottom.Controls.Add(Me.txtYMaximumMyBoard)
        Me.pnlBottom.Controls.Add(Me.txtYMaximumLimits)
        Me.pnlBottom.Controls.Add(Me.Label7)
        Me.pnlBottom.Controls.Add(Me.txtXMaximumMyBoard)
        Me.pnlBottom.Controls.Add(Me.txtXMaximumLimits)
        Me.pnlBottom.Controls.Add(Me.Label6)
        Me.pnlBottom.Controls.Add(Me.Label5)
        Me.pnlBottom.Controls.Add(Me.Label4)
        Me.pnlBottom.Location = New System.Drawing.Point(8, 144)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(358, 207)
        Me.pnlBottom.TabIndex = 18
        '
        'btnReCheck
        '
        Me.btnReCheck.Location = New System.Drawing.Point(213, 176)
        Me.btnReCheck.Name = "btnReCheck"
        Me.btnReCheck.Size = New System.Drawing.Size(90, 23)
        Me.btnReCheck.TabIndex = 46
        Me.btnReCheck.Text = "ReCheck"
        Me.btnReCheck.UseVisualStyleBackColor = True
        '
        'lblXYMinimumStatus
        '
        Me.lblXYMinimumStatus.ImageIndex = 0
        Me.lblXYMinimumStatus.ImageList = Me.imglstBoardDimensions
        Me.lblXYMinimumStatus.Location = New System.Drawing.Point(326, 152)
        Me.lblXYMinimumStatus.Name = "lblXYMinimumStatus"
        Me.lblXYMinimumStatus.Size = New System.Drawing.Size(22, 22)
        Me.lblXYMinimumStatus.TabIndex = 32
        '
        'imglstBoardDimensions
        '
        Me.imglstBoardDimensions.ImageStream = CType(resources.GetObject("imglstBoardDimensions.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglstBoardDimensions.TransparentColor = System.Drawing.Color.Transparent
        Me.imglstBoardDimensions.Images.SetKeyName(0, "MyDrillSizesOK.png")
        Me.imglstBoardDimensions.Images.SetKeyName(1, "MyDrillSizesError.png")
        '
        'lblXYMaximumStatus
        '
        Me.lblXYMaximumStatus.ImageIndex = 0
        Me.lblXYMaximumStatus.ImageList = Me.imglstBoardDimensions
        Me.lblXYMaximumStatus.Location = New System.Drawing.Point(326, 129)
        Me.lblXYMaximumStatus.Name = "lblXYMaximumStatus"
        Me.lblXYMaximumStatus.Size = New System.Drawing.Size(22, 22)
        Me.lblXYMaximumStatus.TabIndex = 31
        '
        'lblYMinimumStatus
        '
        Me.lblYMinimumStatus.ImageIndex = 0
        Me.lblYMinimumStatus.ImageList = Me.imglstBoardDimensions
        Me.lblYMinimumStatus.Location = New System.Drawing.Point(326, 99)
        Me.lblYMinimumStatus.Name = "lblYMinimumStatus"
        Me.lblYMinimumStatus.Size = New System.Drawing.Size(22, 22)
        Me.lblYMinimumStatus.TabIndex = 30
        '
        'lblXMinimumStatus
        '
        Me.lblXMinimumStatus.ImageIndex = 0
        Me.lblXMinimumStatus.ImageList = Me.imglstBoardDimensions
        Me.lblXMinimumStatus.Location = New System.Drawing.Point(326, 77)
        Me.lblXMinimumStatus.Name = "lblXMinimumStatus"
        Me.lblXMinimumStatus.Size = New System.Drawing.Size(22, 22)
        Me.lblXMinimumStatus.TabIndex = 29
        '
        'lblYMaximumStatus
        '
        Me.lblYMaximumStatus.ImageIndex = 0
        Me.lblYMaximumStatus.ImageList = Me.imglstBoardDimensions
        Me.lblYMaximumStatus.Location = New System.Drawing.Point(326, 46)
        Me.lblYMaximumStatus.Name = "lblYMaximumStatus"
        Me.lblYMaximumStatus.Size = New System.Drawing.Size(22, 22)
        Me.lblYMaximumStatus.TabIndex = 28
        '
        'lblXMaximumStatus
        '
        Me.lblXMaximumStatus.ImageIndex = 0
        Me.lblXMaximumStatus.ImageList = Me.imglstBoardDimensions
        Me.lblXMaximumStatus.Location = New System.Drawing.Point(326, 24)
        Me.lblXMaximumStatus.Name = "lblXMaximumStatus"
        Me.lblXMaximumStatus.Size = New System.Drawing.Size(22, 22)
        Me.lblXMaximumStatus.TabIndex = 27
        '
        'lblXTimesYMinimum
        '
        Me.lblXTimesYMinimum.AutoSize = True
        Me.lblXTimesYMinimum.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblXTimesYMinimum.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblXTimesYMinimum.Location = New System.Drawing.Point(50, 151)
        Me.lblXTimesYMinimum.Name = "lblXTimesYMinimum"
        Me.lblXTimesYMinimum.Size = New System.Drawing.Size(68, 16)
        Me.lblXTimesYMinimum.TabIndex = 26
        Me.lblXTimesYMinimum.Text = "Minimum"
        Me.lblXTimesYMinimum.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label16.Location = New System.Drawing.Point(50, 99)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(68, 16)
        Me.Label16.TabIndex = 25
        Me.Label16.Text = "Minimum"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(50, 77)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(68, 16)
        Me.Label15.TabIndex = 24
        Me.Label15.Text = "Minimum"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblXTimesYMaximum
        '
        Me.lblXTimesYMaximum.AutoSize = True
        Me.lblXTimesYMaximum.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblXTimesYMaximum.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblXTimesYMaximum.Location = New System.Drawing.Point(50, 129)
        Me.lblXTimesYMaximum.Name = "lblXTimesYMaximum"
        Me.lblXTimesYMaximum.Size = New System.Drawing.Size(72, 16)
        Me.lblXTimesYMaximum.TabIndex = 23
        Me.lblXTimesYMaximum.Text = "Maximum"
        Me.lblXTimesYMaximum.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(50, 46)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(72, 16)
        Me.Label13.TabIndex = 22
        Me.Label13.Text = "Maximum"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(50, 24)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(72, 16)
        Me.Label12.TabIndex = 21
        Me.Label12.Text = "Maximum"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtXYMinimumMyBoard
        '
        Me.txtXYMinimumMyBoard.Location = New System.Drawing.Point(227, 150)
        Me.txtXYMinimumMyBoard.Name = "txtXYMinimumMyBoard"
        Me.txtXYMinimumMyBoard.ReadOnly = True
        Me.txtXYMinimumMyBoard.Size = New System.Drawing.Size(90, 20)
        Me.txtXYMinimumMyBoard.TabIndex = 20
        Me.txtXYMinimumMyBoard.Text = "TBD"
        '
        'txtXYMinimumLimits
        '
        Me.txtXYMinimumLimits.Location = New System.Drawing.Point(132, 150)
        Me.txtXYMinimumLimits.Name = "txtXYMinimumLimits"
        Me.txtXYMinimumLimits.ReadOnly = True
        Me.txtXYMinimumLimits.Size = New System.Drawing.Size(90, 20)
        Me.txtXYMinimumLimits.TabIndex = 19
        Me.txtXYMinimumLimits.Text = "TBD"
        '
        'lblXTimesYMin
        '
        Me.lblXTimesYMin.AutoSize = True
        Me.lblXTimesYMin.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblXTimesYMin.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblXTimesYMin.Location = New System.Drawing.Point(14, 151)
        Me.lblXTimesYMin.Name = "lblXTimesYMin"
        Me.lblXTimesYMin.Size = New System.Drawing.Size(33, 16)
        Me.lblXTimesYMin.TabIndex = 18
        Me.lblXTimesYMin.Text = "X*Y"
        Me.lblXTimesYMin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtXYMaximumMyBoard
        '
        Me.txtXYMaximumMyBoard.Location = New System.Drawing.Point(227, 128)
        Me.txtXYMaximumMyBoard.Name = "txtXYMaximumMyBoard"
        Me.txtXYMaximumMyBoard.ReadOnly = True
        Me.txtXYMaximumMyBoard.Size = New System.Drawing.Size(90, 20)
        Me.txtXYMaximumMyBoard.TabIndex = 17
        Me.txtXYMaximumMyBoard.Text = "TBD"
        '
        'txtXYMaximumLimits
        '
        Me.txtXYMaximumLimits.Location = New System.Drawing.Point(132, 128)
        Me.txtXYMaximumLimits.Name = "txtXYMaximumLimits"
        Me.txtXYMaximumLimits.ReadOnly = True
        Me.txtXYMaximumLimits.Size = New System.Drawing.Size(90, 20)
        Me.txtXYMaximumLimits.TabIndex = 16
        Me.txtXYMaximumLimits.Text = "TBD"
        '
        'lblXTimesYMax
        '
        Me.lblXTimesYMax.AutoSize = True
        Me.lblXTimesYMax.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblXTimesYMax.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblXTimesYMax.Location = New System.Drawing.Point(14, 129)
        Me.lblXTimesYMax.Name = "lblXTimesYMax"
        Me.lblXTimesYMax.Size = New System.Drawing.Size(33, 16)
        Me.lblXTimesYMax.TabIndex = 15
        Me.lblXTimesYMax.Text = "X*Y"
        Me.lblXTimesYMax.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtYMinimumMyBoard
        '
        Me.txtYMinimumMyBoard.Location = New System.Drawing.Point(227, 98)
        Me.txtYMinimumMyBoard.Name = "txtYMinimumMyBoard"
        Me.txtYMinimumMyBoard.ReadOnly = True
        Me.txtYMinimumMyBoard.Size = New System.Drawing.Size(90, 20)
        Me.txtYMinimumMyBoard.TabIndex = 14
        Me.txtYMinimumMyBoard.Text = "TBD"
        '
        'txtYMinimumLimits
        '
        Me.txtYMinimumLimits.Location = New System.Drawing.Point(132, 98)
        Me.txtYMinimumLimits.Name = "txtYMinimumLimits"
        Me.txtYMinimumLimits.ReadOnly = True
        Me.txtYMinimumLimits.Size = New System.Drawing.Size(90, 20)
        Me.txtYMinimumLimits.TabIndex = 13
        Me.txtYMinimumLimits.Text = "TBD"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(30, 99)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(18, 16)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "Y"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtXMinimumMyBoard
        '
        Me.txtXMinimumMyBoard.Location = New System.Drawing.Point(227, 76)
        Me.txtXMinimumMyBoard.Name = "txtXMinimumMyBoard"
        Me.txtXMinimumMyBoard.ReadOnly = True
        Me.txtXMinimumMyBoard.Size = New System.Drawing.Size(90, 20)
        Me.txtXMinimumMyBoard.TabIndex = 11
        Me.txtXMinimumMyBoard.Text = "TBD"
        '
        'txtXMinimumLimits
        '
        Me.txtXMinimumLimits.Location = New System.Drawing.Point(132, 76)
        Me.txtXMinimumLimits.Name = "txtXMinimumLimits"
        Me.txtXMinimumLimits.ReadOnly = True
        Me.txtXMinimumLimits.Size = New System.Drawing.Size(90, 20)
        Me.txtXMinimumLimits.TabIndex = 10
        Me.txtXMinimumLimits.Text = "TBD"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(30, 77)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(17, 16)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "X"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtYMaximumMyBoard
        '
        Me.txtYMaximumMyBoard.Location = New System.Drawing.Point(227, 45)
        Me.txtYMaximumMyBoard.Name = "txtYMaximumMyBoard"
        Me.txtYMaximumMyBoard.ReadOnly = True
        Me.txtYMaximumMyBoard.Size = New System.Drawing.Size(90, 20)
        Me.txtYMaximumMyBoard.TabIndex = 8
        Me.txtYMaximumMyBoard.Text = "TBD"
        '
        'txtYMaximumLimits
        '
        Me.txtYMaximumLimits.Location = New System.Drawing.Point(132, 45)
        Me.txtYMaximumLimits.Name = "txtYMaximumLimits"
        Me.txtYMaximumLimits.ReadOnly = True
        Me.txtYMaximumLimits.Size = New System.Drawing.Size(90, 20)
        Me.txtYMaximumLimits.TabIndex = 7
        Me.txtYMaximumLimits.Text = "TBD"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(30, 46)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(18, 16)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Y"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtXMaximumMyBoard
        '
        Me.txtXMaximumMyBoard.Location = New System.Drawing.Point(227, 23)
        Me.txtXMaximumMyBoard.Name = "txtXMaximumMyBoard"
        Me.txtXMaximumMyBoard.ReadOnly = True
        Me.txtXMaximumMyBoard.Size = New System.Drawing.Size(90, 20)
        Me.txtXMaximumMyBoard.TabIndex = 5
        Me.txtXMaximumMyBoard.Text = "TBD"
        '
        'txtXMaximumLimits
        '
        Me.txtXMaximumLimits.Location = New System.Drawing.Point(132, 23)
        Me.txtXMaximumLimits.Name = "txtXMaximumLimits"
        Me.txtXMaximumLimits.ReadOnly = True
        Me.txtXMaximumLimits.Size = New System.Drawing.Size(90, 20)
        Me.txtXMaximumLimits.TabIndex = 4
        Me.txtXMaximumLimits.Text = "TBD"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(224, 4)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(74, 16)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "My Board"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(129, 4)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 16)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Limits"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(30, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(17, 16)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "X"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PictureBox1.Image = My.Resources.Resources.BoardDimensions1
        Me.PictureBox1.Location = New System.Drawing.Point(8, 9)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Padding = New System.Windows.Forms.Padding(5, 17, 6, 6)
        Me.PictureBox1.Size = New System.Drawing.Size(120, 129)
        Me.PictureBox1.TabIndex = 16
        Me.PictureBox1.TabStop = False
        '
        'CMST_Board_Dimensions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "CMST_Board_Dimensions"
        Me.Tag = "Common.Standard"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlBottom.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents txtYMinimumMyBoard As System.Windows.Forms.TextBox
    Friend WithEvents txtYMinimumLimits As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtXMinimumMyBoard As System.Windows.Forms.TextBox
    Friend WithEvents txtXMinimumLimits As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtYMaximumMyBoard As System.Windows.Forms.TextBox
    Friend WithEvents txtYMaximumLimits As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtXMaximumMyBoard As System.Windows.Forms.TextBox
    Friend WithEvents txtXMaximumLimits As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtXYMinimumMyBoard As System.Windows.Forms.TextBox
    Friend WithEvents txtXYMinimumLimits As System.Windows.Forms.TextBox
    Friend WithEvents lblXTimesYMin As System.Windows.Forms.Label
    Friend WithEvents txtXYMaximumMyBoard As System.Windows.Forms.TextBox
    Friend WithEvents txtXYMaximumLimits As System.Windows.Forms.TextBox
    Friend WithEvents lblXTimesYMax As System.Windows.Forms.Label
    Friend WithEvents lblXTimesYMinimum As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lblXTimesYMaximum As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents imglstBoardDimensions As System.Windows.Forms.ImageList
    Friend WithEvents lblXYMinimumStatus As System.Windows.Forms.Label
    Friend WithEvents lblXYMaximumStatus As System.Windows.Forms.Label
    Friend WithEvents lblYMinimumStatus As System.Windows.Forms.Label
    Friend WithEvents lblXMinimumStatus As System.Windows.Forms.Label
    Friend WithEvents lblYMaximumStatus As System.Windows.Forms.Label
    Friend WithEvents lblXMaximumStatus As System.Windows.Forms.Label
    Friend WithEvents lblRequirements As System.Windows.Forms.Label
    Friend WithEvents btnReCheck As System.Windows.Forms.Button

End Class
