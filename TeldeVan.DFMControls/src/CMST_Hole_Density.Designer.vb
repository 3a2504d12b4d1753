<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CMST_Hole_Density
    Inherits DFMUserControl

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
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CMST_Hole_Density))
    Me.Label7 = New System.Windows.Forms.Label()
    Me.Label6 = New System.Windows.Forms.Label()
    Me.Label5 = New System.Windows.Forms.Label()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.Label18 = New System.Windows.Forms.Label()
    Me.txtN = New System.Windows.Forms.TextBox()
    Me.Label19 = New System.Windows.Forms.Label()
    Me.Label20 = New System.Windows.Forms.Label()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.Label12 = New System.Windows.Forms.Label()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.btn10PercentSurchargeOK = New System.Windows.Forms.Button()
    Me.txtHD = New System.Windows.Forms.TextBox()
    Me.lblHoleDensityMessage = New System.Windows.Forms.Label()
    Me.Panel3 = New System.Windows.Forms.Panel()
    Me.lblStatus = New System.Windows.Forms.Label()
    Me.imglstHoleDensity = New System.Windows.Forms.ImageList(Me.components)
    Me.grpHoleDensityResults = New System.Windows.Forms.GroupBox()
    Me.btnReCheck = New System.Windows.Forms.Button()
    Me.Panel2 = New System.Windows.Forms.Panel()
    Me.txtXTimesY = New System.Windows.Forms.TextBox()
    Me.Label14 = New System.Windows.Forms.Label()
    Me.Label13 = New System.Windows.Forms.Label()
    Me.PictureBox1 = New System.Windows.Forms.PictureBox()
    Me.Panel1 = New System.Windows.Forms.Panel()
    Me.Panel3.SuspendLayout()
    Me.grpHoleDensityResults.SuspendLayout()
    Me.Panel2.SuspendLayout()
    CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Panel1.SuspendLayout()
    Me.SuspendLayout()
    '
    'Label7
    '
    Me.Label7.AutoSize = True
    Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label7.ForeColor = System.Drawing.Color.DarkRed
    Me.Label7.Location = New System.Drawing.Point(61, 76)
    Me.Label7.Name = "Label7"
    Me.Label7.Size = New System.Drawing.Size(164, 16)
    Me.Label7.TabIndex = 9
    Me.Label7.Text = "Hole Density = (X*Y)/N"
    Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label6
    '
    Me.Label6.AutoSize = True
    Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label6.ForeColor = System.Drawing.Color.DarkRed
    Me.Label6.Location = New System.Drawing.Point(21, 76)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(42, 16)
    Me.Label6.TabIndex = 8
    Me.Label6.Text = "HD ="
    Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label5
    '
    Me.Label5.AutoSize = True
    Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.Label5.Location = New System.Drawing.Point(61, 60)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(126, 16)
    Me.Label5.TabIndex = 7
    Me.Label5.Text = "Number Of Holes"
    Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.Label4.Location = New System.Drawing.Point(32, 60)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(31, 16)
    Me.Label4.TabIndex = 6
    Me.Label4.Text = "N ="
    Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label18
    '
    Me.Label18.AutoSize = True
    Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label18.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.Label18.Location = New System.Drawing.Point(9, 44)
    Me.Label18.Name = "Label18"
    Me.Label18.Size = New System.Drawing.Size(53, 16)
    Me.Label18.TabIndex = 5
    Me.Label18.Text = "X * Y ="
    Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'txtN
    '
    Me.txtN.Location = New System.Drawing.Point(12, 27)
    Me.txtN.Name = "txtN"
    Me.txtN.ReadOnly = True
    Me.txtN.Size = New System.Drawing.Size(79, 20)
    Me.txtN.TabIndex = 31
    Me.txtN.Text = "TBD"
    '
    'Label19
    '
    Me.Label19.AutoSize = True
    Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label19.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.Label19.Location = New System.Drawing.Point(32, 28)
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
    Me.Label20.Location = New System.Drawing.Point(32, 12)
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
    Me.Label3.Location = New System.Drawing.Point(61, 44)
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
    Me.Label2.Location = New System.Drawing.Point(61, 28)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(99, 16)
    Me.Label2.TabIndex = 1
    Me.Label2.Text = "Board Height"
    Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label12
    '
    Me.Label12.AutoSize = True
    Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.Label12.Location = New System.Drawing.Point(9, 8)
    Me.Label12.Name = "Label12"
    Me.Label12.Size = New System.Drawing.Size(19, 16)
    Me.Label12.TabIndex = 29
    Me.Label12.Text = "N"
    Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.Label1.Location = New System.Drawing.Point(61, 12)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(93, 16)
    Me.Label1.TabIndex = 0
    Me.Label1.Text = "Board Width"
    Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'btn10PercentSurchargeOK
    '
    Me.btn10PercentSurchargeOK.Location = New System.Drawing.Point(77, 168)
    Me.btn10PercentSurchargeOK.Name = "btn10PercentSurchargeOK"
    Me.btn10PercentSurchargeOK.Size = New System.Drawing.Size(142, 23)
    Me.btn10PercentSurchargeOK.TabIndex = 28
    Me.btn10PercentSurchargeOK.Text = "10% Surcharge OK"
    Me.btn10PercentSurchargeOK.UseVisualStyleBackColor = True
    '
    'txtHD
    '
    Me.txtHD.Location = New System.Drawing.Point(200, 27)
    Me.txtHD.Name = "txtHD"
    Me.txtHD.ReadOnly = True
    Me.txtHD.Size = New System.Drawing.Size(117, 20)
    Me.txtHD.TabIndex = 33
    Me.txtHD.Text = "TBD"
    '
    'lblHoleDensityMessage
    '
    Me.lblHoleDensityMessage.AutoSize = True
    Me.lblHoleDensityMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblHoleDensityMessage.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.lblHoleDensityMessage.Location = New System.Drawing.Point(48, 18)
    Me.lblHoleDensityMessage.Name = "lblHoleDensityMessage"
    Me.lblHoleDensityMessage.Size = New System.Drawing.Size(261, 32)
    Me.lblHoleDensityMessage.TabIndex = 23
    Me.lblHoleDensityMessage.Text = "HD is > 35 Holes / sq in. Click button " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "below to accept 10% drill fee."
    Me.lblHoleDensityMessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Panel3
    '
    Me.Panel3.BackColor = System.Drawing.SystemColors.ControlDark
    Me.Panel3.Controls.Add(Me.lblHoleDensityMessage)
    Me.Panel3.Controls.Add(Me.lblStatus)
    Me.Panel3.Location = New System.Drawing.Point(11, 86)
    Me.Panel3.Name = "Panel3"
    Me.Panel3.Size = New System.Drawing.Size(333, 72)
    Me.Panel3.TabIndex = 27
    '
    'lblStatus
    '
    Me.lblStatus.ImageIndex = 0
    Me.lblStatus.ImageList = Me.imglstHoleDensity
    Me.lblStatus.Location = New System.Drawing.Point(19, 22)
    Me.lblStatus.Name = "lblStatus"
    Me.lblStatus.Size = New System.Drawing.Size(22, 22)
    Me.lblStatus.TabIndex = 22
    '
    'imglstHoleDensity
    '
    Me.imglstHoleDensity.ImageStream = CType(resources.GetObject("imglstHoleDensity.ImageStream"), System.Windows.Forms.ImageListStreamer)
    Me.imglstHoleDensity.TransparentColor = System.Drawing.Color.Transparent
    Me.imglstHoleDensity.Images.SetKeyName(0, "MyDrillSizesOK.png")
    Me.imglstHoleDensity.Images.SetKeyName(1, "MyDrillSizesError.png")
    '
    'grpHoleDensityResults
    '
    Me.grpHoleDensityResults.Controls.Add(Me.btnReCheck)
    Me.grpHoleDensityResults.Controls.Add(Me.btn10PercentSurchargeOK)
    Me.grpHoleDensityResults.Controls.Add(Me.Panel3)
    Me.grpHoleDensityResults.Controls.Add(Me.Panel2)
    Me.grpHoleDensityResults.Location = New System.Drawing.Point(11, 124)
    Me.grpHoleDensityResults.Name = "grpHoleDensityResults"
    Me.grpHoleDensityResults.Size = New System.Drawing.Size(358, 197)
    Me.grpHoleDensityResults.TabIndex = 26
    Me.grpHoleDensityResults.TabStop = False
    Me.grpHoleDensityResults.Text = "Hole Density Results"
    '
    'btnReCheck
    '
    Me.btnReCheck.Location = New System.Drawing.Point(251, 168)
    Me.btnReCheck.Name = "btnReCheck"
    Me.btnReCheck.Size = New System.Drawing.Size(90, 23)
    Me.btnReCheck.TabIndex = 47
    Me.btnReCheck.Text = "ReCheck"
    Me.btnReCheck.UseVisualStyleBackColor = True
    '
    'Panel2
    '
    Me.Panel2.BackColor = System.Drawing.SystemColors.ControlDark
    Me.Panel2.Controls.Add(Me.txtHD)
    Me.Panel2.Controls.Add(Me.txtXTimesY)
    Me.Panel2.Controls.Add(Me.Label14)
    Me.Panel2.Controls.Add(Me.Label13)
    Me.Panel2.Controls.Add(Me.txtN)
    Me.Panel2.Controls.Add(Me.Label12)
    Me.Panel2.Location = New System.Drawing.Point(11, 19)
    Me.Panel2.Name = "Panel2"
    Me.Panel2.Size = New System.Drawing.Size(333, 61)
    Me.Panel2.TabIndex = 26
    '
    'txtXTimesY
    '
    Me.txtXTimesY.Location = New System.Drawing.Point(97, 27)
    Me.txtXTimesY.Name = "txtXTimesY"
    Me.txtXTimesY.ReadOnly = True
    Me.txtXTimesY.Size = New System.Drawing.Size(97, 20)
    Me.txtXTimesY.TabIndex = 30
    Me.txtXTimesY.Text = "TBD"
    '
    'Label14
    '
    Me.Label14.AutoSize = True
    Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label14.ForeColor = System.Drawing.Color.DarkRed
    Me.Label14.Location = New System.Drawing.Point(197, 8)
    Me.Label14.Name = "Label14"
    Me.Label14.Size = New System.Drawing.Size(30, 16)
    Me.Label14.TabIndex = 32
    Me.Label14.Text = "HD"
    Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label13
    '
    Me.Label13.AutoSize = True
    Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.Label13.Location = New System.Drawing.Point(94, 8)
    Me.Label13.Name = "Label13"
    Me.Label13.Size = New System.Drawing.Size(41, 16)
    Me.Label13.TabIndex = 28
    Me.Label13.Text = "X * Y"
    Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'PictureBox1
    '
    Me.PictureBox1.BackColor = System.Drawing.SystemColors.ControlDark
    Me.PictureBox1.Image = My.Resources.Resources.HoleDensity
    Me.PictureBox1.Location = New System.Drawing.Point(11, 8)
    Me.PictureBox1.Name = "PictureBox1"
    Me.PictureBox1.Padding = New System.Windows.Forms.Padding(5, 7, 6, 6)
    Me.PictureBox1.Size = New System.Drawing.Size(120, 110)
    Me.PictureBox1.TabIndex = 24
    Me.PictureBox1.TabStop = False
    '
    'Panel1
    '
    Me.Panel1.BackColor = System.Drawing.SystemColors.ControlDark
    Me.Panel1.Controls.Add(Me.Label7)
    Me.Panel1.Controls.Add(Me.Label6)
    Me.Panel1.Controls.Add(Me.Label5)
    Me.Panel1.Controls.Add(Me.Label4)
    Me.Panel1.Controls.Add(Me.Label18)
    Me.Panel1.Controls.Add(Me.Label19)
    Me.Panel1.Controls.Add(Me.Label20)
    Me.Panel1.Controls.Add(Me.Label3)
    Me.Panel1.Controls.Add(Me.Label2)
    Me.Panel1.Controls.Add(Me.Label1)
    Me.Panel1.Location = New System.Drawing.Point(137, 8)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(232, 110)
    Me.Panel1.TabIndex = 25
    '
    'CMST_Hole_Density
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.Controls.Add(Me.grpHoleDensityResults)
    Me.Controls.Add(Me.PictureBox1)
    Me.Controls.Add(Me.Panel1)
    Me.Name = "CMST_Hole_Density"
    Me.Tag = "Common.Standard"
    Me.Panel3.ResumeLayout(False)
    Me.Panel3.PerformLayout()
    Me.grpHoleDensityResults.ResumeLayout(False)
    Me.Panel2.ResumeLayout(False)
    Me.Panel2.PerformLayout()
    CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Panel1.ResumeLayout(False)
    Me.Panel1.PerformLayout()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents Label7 As System.Windows.Forms.Label
  Friend WithEvents Label6 As System.Windows.Forms.Label
  Friend WithEvents Label5 As System.Windows.Forms.Label
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents Label18 As System.Windows.Forms.Label
  Friend WithEvents txtN As System.Windows.Forms.TextBox
  Friend WithEvents Label19 As System.Windows.Forms.Label
  Friend WithEvents Label20 As System.Windows.Forms.Label
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents Label12 As System.Windows.Forms.Label
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents btn10PercentSurchargeOK As System.Windows.Forms.Button
  Friend WithEvents txtHD As System.Windows.Forms.TextBox
  Friend WithEvents lblHoleDensityMessage As System.Windows.Forms.Label
  Friend WithEvents Panel3 As System.Windows.Forms.Panel
  Friend WithEvents lblStatus As System.Windows.Forms.Label
  Friend WithEvents imglstHoleDensity As System.Windows.Forms.ImageList
  Friend WithEvents grpHoleDensityResults As System.Windows.Forms.GroupBox
  Friend WithEvents btnReCheck As System.Windows.Forms.Button
  Friend WithEvents Panel2 As System.Windows.Forms.Panel
  Friend WithEvents txtXTimesY As System.Windows.Forms.TextBox
  Friend WithEvents Label14 As System.Windows.Forms.Label
  Friend WithEvents Label13 As System.Windows.Forms.Label
  Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
  Friend WithEvents Panel1 As System.Windows.Forms.Panel

End Class
