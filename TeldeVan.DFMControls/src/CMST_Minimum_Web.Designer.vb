<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CMST_Minimum_Web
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CMST_Minimum_Web))
        Me.imglstMinimumWeb = New System.Windows.Forms.ImageList(Me.components)
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.grpRemainingErrors = New System.Windows.Forms.GroupBox()
        Me.lblErrorMargin = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblMW = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblY2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblRemainingErrors = New System.Windows.Forms.Label()
        Me.btnShowNext = New System.Windows.Forms.Button()
        Me.lblX2 = New System.Windows.Forms.Label()
        Me.btnReCheck = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblY1 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblX1 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblLayerName = New System.Windows.Forms.Label()
        Me.grpSolderMaskMWResults = New System.Windows.Forms.GroupBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblBottomLayer = New System.Windows.Forms.Label()
        Me.lblStatusBottom = New System.Windows.Forms.Label()
        Me.lblTopLayer = New System.Windows.Forms.Label()
        Me.lblStatusTop = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblMW_Requirement = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRemainingErrors.SuspendLayout()
        Me.grpSolderMaskMWResults.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'imglstMinimumWeb
        '
        Me.imglstMinimumWeb.ImageStream = CType(resources.GetObject("imglstMinimumWeb.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglstMinimumWeb.TransparentColor = System.Drawing.Color.Transparent
        Me.imglstMinimumWeb.Images.SetKeyName(0, "MyDrillSizesOK.png")
        Me.imglstMinimumWeb.Images.SetKeyName(1, "MyDrillSizesError.png")
        Me.imglstMinimumWeb.Images.SetKeyName(2, "Warning.ico")
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PictureBox2.Image = My.Resources.Resources.MinimumWeb
        Me.PictureBox2.Location = New System.Drawing.Point(3, 5)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Padding = New System.Windows.Forms.Padding(5, 7, 6, 6)
        Me.PictureBox2.Size = New System.Drawing.Size(128, 110)
        Me.PictureBox2.TabIndex = 25
        Me.PictureBox2.TabStop = False
        '
        'grpRemainingErrors
        '
        Me.grpRemainingErrors.Controls.Add(Me.lblErrorMargin)
        Me.grpRemainingErrors.Controls.Add(Me.Label2)
        Me.grpRemainingErrors.Controls.Add(Me.lblMW)
        Me.grpRemainingErrors.Controls.Add(Me.Label6)
        Me.grpRemainingErrors.Controls.Add(Me.lblY2)
        Me.grpRemainingErrors.Controls.Add(Me.Label4)
        Me.grpRemainingErrors.Controls.Add(Me.lblRemainingErrors)
        Me.grpRemainingErrors.Controls.Add(Me.btnShowNext)
        Me.grpRemainingErrors.Controls.Add(Me.lblX2)
        Me.grpRemainingErrors.Controls.Add(Me.btnReCheck)
        Me.grpRemainingErrors.Controls.Add(Me.Label12)
        Me.grpRemainingErrors.Controls.Add(Me.lblY1)
        Me.grpRemainingErrors.Controls.Add(Me.Label7)
        Me.grpRemainingErrors.Controls.Add(Me.lblX1)
        Me.grpRemainingErrors.Controls.Add(Me.Label9)
        Me.grpRemainingErrors.Controls.Add(Me.Label10)
        Me.grpRemainingErrors.Controls.Add(Me.lblLayerName)
        Me.grpRemainingErrors.Location = New System.Drawing.Point(164, 75)
        Me.grpRemainingErrors.Name = "grpRemainingErrors"
        Me.grpRemainingErrors.Size = New System.Drawing.Size(213, 256)
        Me.grpRemainingErrors.TabIndex = 41
        Me.grpRemainingErrors.TabStop = False
        Me.grpRemainingErrors.Text = "Remaining Errors"
        '
        'lblErrorMargin
        '
        Me.lblErrorMargin.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblErrorMargin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblErrorMargin.ForeColor = System.Drawing.Color.Red
        Me.lblErrorMargin.Location = New System.Drawing.Point(112, 227)
        Me.lblErrorMargin.Name = "lblErrorMargin"
        Me.lblErrorMargin.Size = New System.Drawing.Size(95, 23)
        Me.lblErrorMargin.TabIndex = 31
        Me.lblErrorMargin.Text = "TBD"
        Me.lblErrorMargin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(112, 212)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 13)
        Me.Label2.TabIndex = 30
        Me.Label2.Text = "Error Margin"
        '
        'lblMW
        '
        Me.lblMW.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblMW.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMW.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMW.Location = New System.Drawing.Point(6, 227)
        Me.lblMW.Name = "lblMW"
        Me.lblMW.Size = New System.Drawing.Size(95, 23)
        Me.lblMW.TabIndex = 29
        Me.lblMW.Text = "TBD"
        Me.lblMW.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 212)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(27, 13)
        Me.Label6.TabIndex = 28
        Me.Label6.Text = "MW"
        '
        'lblY2
        '
        Me.lblY2.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblY2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblY2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblY2.Location = New System.Drawing.Point(112, 182)
        Me.lblY2.Name = "lblY2"
        Me.lblY2.Size = New System.Drawing.Size(95, 23)
        Me.lblY2.TabIndex = 27
        Me.lblY2.Text = "TBD"
        Me.lblY2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(112, 167)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(20, 13)
        Me.Label4.TabIndex = 26
        Me.Label4.Text = "Y2"
        '
        'lblRemainingErrors
        '
        Me.lblRemainingErrors.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblRemainingErrors.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRemainingErrors.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRemainingErrors.Location = New System.Drawing.Point(6, 18)
        Me.lblRemainingErrors.Name = "lblRemainingErrors"
        Me.lblRemainingErrors.Size = New System.Drawing.Size(201, 23)
        Me.lblRemainingErrors.TabIndex = 6
        Me.lblRemainingErrors.Text = "TBD"
        Me.lblRemainingErrors.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnShowNext
        '
        Me.btnShowNext.Location = New System.Drawing.Point(62, 44)
        Me.btnShowNext.Name = "btnShowNext"
        Me.btnShowNext.Size = New System.Drawing.Size(69, 23)
        Me.btnShowNext.TabIndex = 7
        Me.btnShowNext.Text = "Show Next"
        Me.btnShowNext.UseVisualStyleBackColor = True
        '
        'lblX2
        '
        Me.lblX2.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblX2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblX2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblX2.Location = New System.Drawing.Point(6, 182)
        Me.lblX2.Name = "lblX2"
        Me.lblX2.Size = New System.Drawing.Size(95, 23)
        Me.lblX2.TabIndex = 25
        Me.lblX2.Text = "TBD"
        Me.lblX2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnReCheck
        '
        Me.btnReCheck.Location = New System.Drawing.Point(138, 44)
        Me.btnReCheck.Name = "btnReCheck"
        Me.btnReCheck.Size = New System.Drawing.Size(69, 23)
        Me.btnReCheck.TabIndex = 8
        Me.btnReCheck.Text = "ReCheck"
        Me.btnReCheck.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 167)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(20, 13)
        Me.Label12.TabIndex = 24
        Me.Label12.Text = "X2"
        '
        'lblY1
        '
        Me.lblY1.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblY1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblY1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblY1.Location = New System.Drawing.Point(112, 137)
        Me.lblY1.Name = "lblY1"
        Me.lblY1.Size = New System.Drawing.Size(95, 23)
        Me.lblY1.TabIndex = 23
        Me.lblY1.Text = "TBD"
        Me.lblY1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(112, 122)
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
        Me.lblX1.Location = New System.Drawing.Point(6, 137)
        Me.lblX1.Name = "lblX1"
        Me.lblX1.Size = New System.Drawing.Size(95, 23)
        Me.lblX1.TabIndex = 21
        Me.lblX1.Text = "TBD"
        Me.lblX1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 122)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(20, 13)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "X1"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(3, 74)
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
        Me.lblLayerName.Location = New System.Drawing.Point(6, 92)
        Me.lblLayerName.Name = "lblLayerName"
        Me.lblLayerName.Size = New System.Drawing.Size(201, 23)
        Me.lblLayerName.TabIndex = 18
        Me.lblLayerName.Text = "TBD"
        Me.lblLayerName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpSolderMaskMWResults
        '
        Me.grpSolderMaskMWResults.Controls.Add(Me.Panel2)
        Me.grpSolderMaskMWResults.Location = New System.Drawing.Point(3, 123)
        Me.grpSolderMaskMWResults.Name = "grpSolderMaskMWResults"
        Me.grpSolderMaskMWResults.Size = New System.Drawing.Size(158, 112)
        Me.grpSolderMaskMWResults.TabIndex = 40
        Me.grpSolderMaskMWResults.TabStop = False
        Me.grpSolderMaskMWResults.Text = "SolderMask MW Results"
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
        Me.lblBottomLayer.Location = New System.Drawing.Point(3, 44)
        Me.lblBottomLayer.Name = "lblBottomLayer"
        Me.lblBottomLayer.Size = New System.Drawing.Size(99, 16)
        Me.lblBottomLayer.TabIndex = 32
        Me.lblBottomLayer.Text = "Bottom Layer"
        Me.lblBottomLayer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStatusBottom
        '
        Me.lblStatusBottom.ImageIndex = 0
        Me.lblStatusBottom.ImageList = Me.imglstMinimumWeb
        Me.lblStatusBottom.Location = New System.Drawing.Point(112, 43)
        Me.lblStatusBottom.Name = "lblStatusBottom"
        Me.lblStatusBottom.Size = New System.Drawing.Size(22, 22)
        Me.lblStatusBottom.TabIndex = 31
        '
        'lblTopLayer
        '
        Me.lblTopLayer.AutoSize = True
        Me.lblTopLayer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTopLayer.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblTopLayer.Location = New System.Drawing.Point(23, 18)
        Me.lblTopLayer.Name = "lblTopLayer"
        Me.lblTopLayer.Size = New System.Drawing.Size(79, 16)
        Me.lblTopLayer.TabIndex = 28
        Me.lblTopLayer.Text = "Top Layer"
        Me.lblTopLayer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStatusTop
        '
        Me.lblStatusTop.ImageIndex = 0
        Me.lblStatusTop.ImageList = Me.imglstMinimumWeb
        Me.lblStatusTop.Location = New System.Drawing.Point(112, 17)
        Me.lblStatusTop.Name = "lblStatusTop"
        Me.lblStatusTop.Size = New System.Drawing.Size(22, 22)
        Me.lblStatusTop.TabIndex = 27
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel1.Controls.Add(Me.lblMW_Requirement)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Location = New System.Drawing.Point(137, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(240, 64)
        Me.Panel1.TabIndex = 39
        '
        'lblMW_Requirement
        '
        Me.lblMW_Requirement.AutoSize = True
        Me.lblMW_Requirement.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMW_Requirement.ForeColor = System.Drawing.Color.DarkRed
        Me.lblMW_Requirement.Location = New System.Drawing.Point(16, 38)
        Me.lblMW_Requirement.Name = "lblMW_Requirement"
        Me.lblMW_Requirement.Size = New System.Drawing.Size(162, 15)
        Me.lblMW_Requirement.TabIndex = 6
        Me.lblMW_Requirement.Text = "MW must be >= 0.005 in"
        Me.lblMW_Requirement.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(16, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(146, 16)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "MW = Minimum Web"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CMST_Minimum_Web
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.grpRemainingErrors)
        Me.Controls.Add(Me.grpSolderMaskMWResults)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PictureBox2)
        Me.Name = "CMST_Minimum_Web"
        Me.Tag = "Common.Standard"
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRemainingErrors.ResumeLayout(False)
        Me.grpRemainingErrors.PerformLayout()
        Me.grpSolderMaskMWResults.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents imglstMinimumWeb As System.Windows.Forms.ImageList
    Friend WithEvents grpRemainingErrors As System.Windows.Forms.GroupBox
    Friend WithEvents lblY2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblRemainingErrors As System.Windows.Forms.Label
    Friend WithEvents btnShowNext As System.Windows.Forms.Button
    Friend WithEvents lblX2 As System.Windows.Forms.Label
    Friend WithEvents btnReCheck As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblY1 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblX1 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblLayerName As System.Windows.Forms.Label
    Friend WithEvents grpSolderMaskMWResults As System.Windows.Forms.GroupBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblBottomLayer As System.Windows.Forms.Label
    Friend WithEvents lblStatusBottom As System.Windows.Forms.Label
    Friend WithEvents lblTopLayer As System.Windows.Forms.Label
    Friend WithEvents lblStatusTop As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblMW_Requirement As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblErrorMargin As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblMW As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label

End Class
