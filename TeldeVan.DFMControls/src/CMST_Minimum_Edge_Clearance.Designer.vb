<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CMST_Minimum_Edge_Clearance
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CMST_Minimum_Edge_Clearance))
        Me.imglstMEC = New System.Windows.Forms.ImageList(Me.components)
        Me.lblMEC_Requirement = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.grpErrorSummary = New System.Windows.Forms.GroupBox()
        Me.pnlErrorSummary = New System.Windows.Forms.Panel()
        Me.grpRemainingErrors = New System.Windows.Forms.GroupBox()
        Me.lblY2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblX2 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblErrorMargin = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblRemainingErrors = New System.Windows.Forms.Label()
        Me.btnShowNext = New System.Windows.Forms.Button()
        Me.lblMEC = New System.Windows.Forms.Label()
        Me.btnReCheck = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblY1 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblX1 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblLayerName = New System.Windows.Forms.Label()
        Me.btnInsertEdgeClearances = New System.Windows.Forms.Button()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.grpErrorSummary.SuspendLayout()
        Me.grpRemainingErrors.SuspendLayout()
        Me.SuspendLayout()
        '
        'imglstMEC
        '
        Me.imglstMEC.ImageStream = CType(resources.GetObject("imglstMEC.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglstMEC.TransparentColor = System.Drawing.Color.Transparent
        Me.imglstMEC.Images.SetKeyName(0, "MyDrillSizesOK.png")
        Me.imglstMEC.Images.SetKeyName(1, "MyDrillSizesError.png")
        '
        'lblMEC_Requirement
        '
        Me.lblMEC_Requirement.AutoSize = True
        Me.lblMEC_Requirement.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMEC_Requirement.ForeColor = System.Drawing.Color.DarkRed
        Me.lblMEC_Requirement.Location = New System.Drawing.Point(3, 40)
        Me.lblMEC_Requirement.Name = "lblMEC_Requirement"
        Me.lblMEC_Requirement.Size = New System.Drawing.Size(197, 32)
        Me.lblMEC_Requirement.TabIndex = 1
        Me.lblMEC_Requirement.Text = "Outer Layer MEC >= 0.02 in." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Inner  Layer MEC >= " & _
            "0.03 in."
        Me.lblMEC_Requirement.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(3, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(157, 32)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "MEC = Minimum Edge" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "             Clearance"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PictureBox1.Image = My.Resources.Resources.MinimumEdgeClearance
        Me.PictureBox1.Location = New System.Drawing.Point(4, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Padding = New System.Windows.Forms.Padding(3)
        Me.PictureBox1.Size = New System.Drawing.Size(120, 106)
        Me.PictureBox1.TabIndex = 14
        Me.PictureBox1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel1.Controls.Add(Me.lblMEC_Requirement)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(127, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(250, 79)
        Me.Panel1.TabIndex = 15
        '
        'grpErrorSummary
        '
        Me.grpErrorSummary.Controls.Add(Me.pnlErrorSummary)
        Me.grpErrorSummary.Location = New System.Drawing.Point(3, 118)
        Me.grpErrorSummary.Name = "grpErrorSummary"
        Me.grpErrorSummary.Size = New System.Drawing.Size(158, 247)
        Me.grpErrorSummary.TabIndex = 16
        Me.grpErrorSummary.TabStop = False
        Me.grpErrorSummary.Text = "Error Summary"
        '
        'pnlErrorSummary
        '
        Me.pnlErrorSummary.AutoScroll = True
        Me.pnlErrorSummary.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlErrorSummary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlErrorSummary.Location = New System.Drawing.Point(3, 16)
        Me.pnlErrorSummary.Name = "pnlErrorSummary"
        Me.pnlErrorSummary.Padding = New System.Windows.Forms.Padding(3)
        Me.pnlErrorSummary.Size = New System.Drawing.Size(152, 228)
        Me.pnlErrorSummary.TabIndex = 0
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
        Me.grpRemainingErrors.Controls.Add(Me.lblMEC)
        Me.grpRemainingErrors.Controls.Add(Me.btnReCheck)
        Me.grpRemainingErrors.Controls.Add(Me.Label12)
        Me.grpRemainingErrors.Controls.Add(Me.lblY1)
        Me.grpRemainingErrors.Controls.Add(Me.Label7)
        Me.grpRemainingErrors.Controls.Add(Me.lblX1)
        Me.grpRemainingErrors.Controls.Add(Me.Label9)
        Me.grpRemainingErrors.Controls.Add(Me.Label10)
        Me.grpRemainingErrors.Controls.Add(Me.lblLayerName)
        Me.grpRemainingErrors.Location = New System.Drawing.Point(164, 118)
        Me.grpRemainingErrors.Name = "grpRemainingErrors"
        Me.grpRemainingErrors.Size = New System.Drawing.Size(213, 244)
        Me.grpRemainingErrors.TabIndex = 34
        Me.grpRemainingErrors.TabStop = False
        Me.grpRemainingErrors.Text = "Remaining Errors"
        '
        'lblY2
        '
        Me.lblY2.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblY2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblY2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblY2.Location = New System.Drawing.Point(112, 175)
        Me.lblY2.Name = "lblY2"
        Me.lblY2.Size = New System.Drawing.Size(95, 23)
        Me.lblY2.TabIndex = 31
        Me.lblY2.Text = "TBD"
        Me.lblY2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(112, 160)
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
        Me.lblX2.Location = New System.Drawing.Point(6, 175)
        Me.lblX2.Name = "lblX2"
        Me.lblX2.Size = New System.Drawing.Size(95, 23)
        Me.lblX2.TabIndex = 29
        Me.lblX2.Text = "TBD"
        Me.lblX2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 160)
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
        Me.lblErrorMargin.Location = New System.Drawing.Point(112, 215)
        Me.lblErrorMargin.Name = "lblErrorMargin"
        Me.lblErrorMargin.Size = New System.Drawing.Size(95, 23)
        Me.lblErrorMargin.TabIndex = 27
        Me.lblErrorMargin.Text = "TBD"
        Me.lblErrorMargin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(112, 200)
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
        Me.btnShowNext.Location = New System.Drawing.Point(63, 45)
        Me.btnShowNext.Name = "btnShowNext"
        Me.btnShowNext.Size = New System.Drawing.Size(69, 23)
        Me.btnShowNext.TabIndex = 7
        Me.btnShowNext.Text = "Show Next"
        Me.btnShowNext.UseVisualStyleBackColor = True
        '
        'lblMEC
        '
        Me.lblMEC.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblMEC.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMEC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMEC.Location = New System.Drawing.Point(6, 215)
        Me.lblMEC.Name = "lblMEC"
        Me.lblMEC.Size = New System.Drawing.Size(95, 23)
        Me.lblMEC.TabIndex = 25
        Me.lblMEC.Text = "TBD"
        Me.lblMEC.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnReCheck
        '
        Me.btnReCheck.Location = New System.Drawing.Point(138, 46)
        Me.btnReCheck.Name = "btnReCheck"
        Me.btnReCheck.Size = New System.Drawing.Size(69, 23)
        Me.btnReCheck.TabIndex = 8
        Me.btnReCheck.Text = "ReCheck"
        Me.btnReCheck.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 200)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(30, 13)
        Me.Label12.TabIndex = 24
        Me.Label12.Text = "MEC"
        '
        'lblY1
        '
        Me.lblY1.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblY1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblY1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblY1.Location = New System.Drawing.Point(112, 134)
        Me.lblY1.Name = "lblY1"
        Me.lblY1.Size = New System.Drawing.Size(95, 23)
        Me.lblY1.TabIndex = 23
        Me.lblY1.Text = "TBD"
        Me.lblY1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(112, 119)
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
        Me.lblX1.Location = New System.Drawing.Point(6, 134)
        Me.lblX1.Name = "lblX1"
        Me.lblX1.Size = New System.Drawing.Size(95, 23)
        Me.lblX1.TabIndex = 21
        Me.lblX1.Text = "TBD"
        Me.lblX1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 119)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(20, 13)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "X1"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(3, 75)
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
        Me.lblLayerName.Location = New System.Drawing.Point(6, 93)
        Me.lblLayerName.Name = "lblLayerName"
        Me.lblLayerName.Size = New System.Drawing.Size(201, 23)
        Me.lblLayerName.TabIndex = 18
        Me.lblLayerName.Text = "TBD"
        Me.lblLayerName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnInsertEdgeClearances
        '
        Me.btnInsertEdgeClearances.Location = New System.Drawing.Point(127, 87)
        Me.btnInsertEdgeClearances.Name = "btnInsertEdgeClearances"
        Me.btnInsertEdgeClearances.Size = New System.Drawing.Size(250, 25)
        Me.btnInsertEdgeClearances.TabIndex = 44
        Me.btnInsertEdgeClearances.Text = "Correct By Inserting Edge Clearances"
        Me.btnInsertEdgeClearances.UseVisualStyleBackColor = True
        '
        'CMST_Minimum_Edge_Clearance
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.btnInsertEdgeClearances)
        Me.Controls.Add(Me.grpRemainingErrors)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.grpErrorSummary)
        Me.Name = "CMST_Minimum_Edge_Clearance"
        Me.Tag = "Common.Standard"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.grpErrorSummary.ResumeLayout(False)
        Me.grpRemainingErrors.ResumeLayout(False)
        Me.grpRemainingErrors.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents imglstMEC As System.Windows.Forms.ImageList
    Friend WithEvents lblMEC_Requirement As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents grpErrorSummary As System.Windows.Forms.GroupBox
    Friend WithEvents grpRemainingErrors As System.Windows.Forms.GroupBox
    Friend WithEvents lblY2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblX2 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblErrorMargin As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblRemainingErrors As System.Windows.Forms.Label
    Friend WithEvents btnShowNext As System.Windows.Forms.Button
    Friend WithEvents lblMEC As System.Windows.Forms.Label
    Friend WithEvents btnReCheck As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblY1 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblX1 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblLayerName As System.Windows.Forms.Label
    Friend WithEvents pnlErrorSummary As System.Windows.Forms.Panel
    Friend WithEvents btnInsertEdgeClearances As System.Windows.Forms.Button

End Class
