<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CMST_Test_Points
    Inherits TeldeVan.DFMControls.DFMUserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Window Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Window Form Designer
    'It can be modified using the Window Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CMST_Test_Points))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblMW_Requirement = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.grpShowLayer = New System.Windows.Forms.GroupBox
        Me.optBottomCopper = New System.Windows.Forms.RadioButton
        Me.optTopCopper = New System.Windows.Forms.RadioButton
        Me.chkShowLayer_NonPlatedDrills = New System.Windows.Forms.CheckBox
        Me.chkShowLayer_PlatedDrills = New System.Windows.Forms.CheckBox
        Me.grpShowTestPoints = New System.Windows.Forms.GroupBox
        Me.chkShowTestPoints_EndPoints = New System.Windows.Forms.CheckBox
        Me.chkShowTestPoints_Midpoints = New System.Windows.Forms.CheckBox
        Me.grpTestPoints = New System.Windows.Forms.GroupBox
        Me.lblTopCopperOrBottomCopper = New System.Windows.Forms.Label
        Me.btnReCheck = New System.Windows.Forms.Button
        Me.txtXofY = New System.Windows.Forms.TextBox
        Me.btnShowNext = New System.Windows.Forms.Button
        Me.txtBottomCopperTPQty = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtTopCopperTPQty = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnFinished = New System.Windows.Forms.Button
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpShowLayer.SuspendLayout()
        Me.grpShowTestPoints.SuspendLayout()
        Me.grpTestPoints.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel1.Controls.Add(Me.lblMW_Requirement)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Location = New System.Drawing.Point(137, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(240, 115)
        Me.Panel1.TabIndex = 41
        '
        'lblMW_Requirement
        '
        Me.lblMW_Requirement.AutoSize = True
        Me.lblMW_Requirement.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMW_Requirement.ForeColor = System.Drawing.Color.DarkRed
        Me.lblMW_Requirement.Location = New System.Drawing.Point(16, 33)
        Me.lblMW_Requirement.Name = "lblMW_Requirement"
        Me.lblMW_Requirement.Size = New System.Drawing.Size(206, 75)
        Me.lblMW_Requirement.TabIndex = 6
        Me.lblMW_Requirement.Text = "Choose either ""Top Copper""" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "or ""Bottom Copper"" to review" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the test points assigned to that" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "layer by Vi" & _
            "ewMasterEZ." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click on ""Finished"" to continue."
        Me.lblMW_Requirement.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(16, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(170, 16)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Review Test Point Data"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(3, 3)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Padding = New System.Windows.Forms.Padding(4)
        Me.PictureBox2.Size = New System.Drawing.Size(128, 115)
        Me.PictureBox2.TabIndex = 40
        Me.PictureBox2.TabStop = False
        '
        'grpShowLayer
        '
        Me.grpShowLayer.Controls.Add(Me.optBottomCopper)
        Me.grpShowLayer.Controls.Add(Me.optTopCopper)
        Me.grpShowLayer.Controls.Add(Me.chkShowLayer_NonPlatedDrills)
        Me.grpShowLayer.Controls.Add(Me.chkShowLayer_PlatedDrills)
        Me.grpShowLayer.Location = New System.Drawing.Point(3, 124)
        Me.grpShowLayer.Name = "grpShowLayer"
        Me.grpShowLayer.Size = New System.Drawing.Size(128, 111)
        Me.grpShowLayer.TabIndex = 42
        Me.grpShowLayer.TabStop = False
        Me.grpShowLayer.Text = "Show Layer"
        '
        'optBottomCopper
        '
        Me.optBottomCopper.AutoSize = True
        Me.optBottomCopper.Location = New System.Drawing.Point(6, 88)
        Me.optBottomCopper.Name = "optBottomCopper"
        Me.optBottomCopper.Size = New System.Drawing.Size(95, 17)
        Me.optBottomCopper.TabIndex = 3
        Me.optBottomCopper.Text = "Bottom Copper"
        Me.optBottomCopper.UseVisualStyleBackColor = True
        '
        'optTopCopper
        '
        Me.optTopCopper.AutoSize = True
        Me.optTopCopper.Checked = True
        Me.optTopCopper.Location = New System.Drawing.Point(6, 64)
        Me.optTopCopper.Name = "optTopCopper"
        Me.optTopCopper.Size = New System.Drawing.Size(81, 17)
        Me.optTopCopper.TabIndex = 2
        Me.optTopCopper.TabStop = True
        Me.optTopCopper.Text = "Top Copper"
        Me.optTopCopper.UseVisualStyleBackColor = True
        '
        'chkShowLayer_NonPlatedDrills
        '
        Me.chkShowLayer_NonPlatedDrills.AutoSize = True
        Me.chkShowLayer_NonPlatedDrills.Checked = True
        Me.chkShowLayer_NonPlatedDrills.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowLayer_NonPlatedDrills.Location = New System.Drawing.Point(6, 42)
        Me.chkShowLayer_NonPlatedDrills.Name = "chkShowLayer_NonPlatedDrills"
        Me.chkShowLayer_NonPlatedDrills.Size = New System.Drawing.Size(101, 17)
        Me.chkShowLayer_NonPlatedDrills.TabIndex = 1
        Me.chkShowLayer_NonPlatedDrills.Text = "NonPlated Drills"
        Me.chkShowLayer_NonPlatedDrills.UseVisualStyleBackColor = True
        '
        'chkShowLayer_PlatedDrills
        '
        Me.chkShowLayer_PlatedDrills.AutoSize = True
        Me.chkShowLayer_PlatedDrills.Checked = True
        Me.chkShowLayer_PlatedDrills.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowLayer_PlatedDrills.Location = New System.Drawing.Point(6, 19)
        Me.chkShowLayer_PlatedDrills.Name = "chkShowLayer_PlatedDrills"
        Me.chkShowLayer_PlatedDrills.Size = New System.Drawing.Size(81, 17)
        Me.chkShowLayer_PlatedDrills.TabIndex = 0
        Me.chkShowLayer_PlatedDrills.Text = "Plated Drills"
        Me.chkShowLayer_PlatedDrills.UseVisualStyleBackColor = True
        '
        'grpShowTestPoints
        '
        Me.grpShowTestPoints.Controls.Add(Me.chkShowTestPoints_EndPoints)
        Me.grpShowTestPoints.Controls.Add(Me.chkShowTestPoints_Midpoints)
        Me.grpShowTestPoints.Location = New System.Drawing.Point(137, 124)
        Me.grpShowTestPoints.Name = "grpShowTestPoints"
        Me.grpShowTestPoints.Size = New System.Drawing.Size(111, 111)
        Me.grpShowTestPoints.TabIndex = 43
        Me.grpShowTestPoints.TabStop = False
        Me.grpShowTestPoints.Text = "Show Test Points"
        '
        'chkShowTestPoints_EndPoints
        '
        Me.chkShowTestPoints_EndPoints.AutoSize = True
        Me.chkShowTestPoints_EndPoints.Checked = True
        Me.chkShowTestPoints_EndPoints.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowTestPoints_EndPoints.Location = New System.Drawing.Point(6, 42)
        Me.chkShowTestPoints_EndPoints.Name = "chkShowTestPoints_EndPoints"
        Me.chkShowTestPoints_EndPoints.Size = New System.Drawing.Size(73, 17)
        Me.chkShowTestPoints_EndPoints.TabIndex = 5
        Me.chkShowTestPoints_EndPoints.Text = "Endpoints"
        Me.chkShowTestPoints_EndPoints.UseVisualStyleBackColor = True
        '
        'chkShowTestPoints_Midpoints
        '
        Me.chkShowTestPoints_Midpoints.AutoSize = True
        Me.chkShowTestPoints_Midpoints.Checked = True
        Me.chkShowTestPoints_Midpoints.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowTestPoints_Midpoints.Location = New System.Drawing.Point(6, 19)
        Me.chkShowTestPoints_Midpoints.Name = "chkShowTestPoints_Midpoints"
        Me.chkShowTestPoints_Midpoints.Size = New System.Drawing.Size(71, 17)
        Me.chkShowTestPoints_Midpoints.TabIndex = 4
        Me.chkShowTestPoints_Midpoints.Text = "Midpoints"
        Me.chkShowTestPoints_Midpoints.UseVisualStyleBackColor = True
        '
        'grpTestPoints
        '
        Me.grpTestPoints.Controls.Add(Me.lblTopCopperOrBottomCopper)
        Me.grpTestPoints.Controls.Add(Me.btnReCheck)
        Me.grpTestPoints.Controls.Add(Me.txtXofY)
        Me.grpTestPoints.Controls.Add(Me.btnShowNext)
        Me.grpTestPoints.Controls.Add(Me.txtBottomCopperTPQty)
        Me.grpTestPoints.Controls.Add(Me.Label2)
        Me.grpTestPoints.Controls.Add(Me.txtTopCopperTPQty)
        Me.grpTestPoints.Controls.Add(Me.Label1)
        Me.grpTestPoints.Location = New System.Drawing.Point(254, 124)
        Me.grpTestPoints.Name = "grpTestPoints"
        Me.grpTestPoints.Size = New System.Drawing.Size(123, 208)
        Me.grpTestPoints.TabIndex = 44
        Me.grpTestPoints.TabStop = False
        Me.grpTestPoints.Text = "Test Points"
        '
        'lblTopCopperOrBottomCopper
        '
        Me.lblTopCopperOrBottomCopper.AutoSize = True
        Me.lblTopCopperOrBottomCopper.Location = New System.Drawing.Point(9, 136)
        Me.lblTopCopperOrBottomCopper.Name = "lblTopCopperOrBottomCopper"
        Me.lblTopCopperOrBottomCopper.Size = New System.Drawing.Size(63, 13)
        Me.lblTopCopperOrBottomCopper.TabIndex = 7
        Me.lblTopCopperOrBottomCopper.Text = "Top Copper"
        '
        'btnReCheck
        '
        Me.btnReCheck.Location = New System.Drawing.Point(9, 101)
        Me.btnReCheck.Name = "btnReCheck"
        Me.btnReCheck.Size = New System.Drawing.Size(100, 23)
        Me.btnReCheck.TabIndex = 6
        Me.btnReCheck.Text = "ReCheck"
        Me.btnReCheck.UseVisualStyleBackColor = True
        '
        'txtXofY
        '
        Me.txtXofY.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.txtXofY.Location = New System.Drawing.Point(9, 152)
        Me.txtXofY.Name = "txtXofY"
        Me.txtXofY.ReadOnly = True
        Me.txtXofY.Size = New System.Drawing.Size(100, 20)
        Me.txtXofY.TabIndex = 5
        Me.txtXofY.Text = "TBD"
        Me.txtXofY.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnShowNext
        '
        Me.btnShowNext.Location = New System.Drawing.Point(9, 178)
        Me.btnShowNext.Name = "btnShowNext"
        Me.btnShowNext.Size = New System.Drawing.Size(100, 23)
        Me.btnShowNext.TabIndex = 4
        Me.btnShowNext.Text = "Show Next"
        Me.btnShowNext.UseVisualStyleBackColor = True
        '
        'txtBottomCopperTPQty
        '
        Me.txtBottomCopperTPQty.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.txtBottomCopperTPQty.Location = New System.Drawing.Point(9, 75)
        Me.txtBottomCopperTPQty.Name = "txtBottomCopperTPQty"
        Me.txtBottomCopperTPQty.ReadOnly = True
        Me.txtBottomCopperTPQty.Size = New System.Drawing.Size(100, 20)
        Me.txtBottomCopperTPQty.TabIndex = 3
        Me.txtBottomCopperTPQty.Text = "TBD"
        Me.txtBottomCopperTPQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Bottom Copper Qty"
        '
        'txtTopCopperTPQty
        '
        Me.txtTopCopperTPQty.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.txtTopCopperTPQty.Location = New System.Drawing.Point(9, 35)
        Me.txtTopCopperTPQty.Name = "txtTopCopperTPQty"
        Me.txtTopCopperTPQty.ReadOnly = True
        Me.txtTopCopperTPQty.Size = New System.Drawing.Size(100, 20)
        Me.txtTopCopperTPQty.TabIndex = 1
        Me.txtTopCopperTPQty.Text = "TBD"
        Me.txtTopCopperTPQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Top Copper Qty"
        '
        'btnFinished
        '
        Me.btnFinished.Location = New System.Drawing.Point(143, 302)
        Me.btnFinished.Name = "btnFinished"
        Me.btnFinished.Size = New System.Drawing.Size(96, 23)
        Me.btnFinished.TabIndex = 45
        Me.btnFinished.Text = "Finished"
        Me.btnFinished.UseVisualStyleBackColor = True
        '
        'CMST_Test_Points
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.btnFinished)
        Me.Controls.Add(Me.grpTestPoints)
        Me.Controls.Add(Me.grpShowTestPoints)
        Me.Controls.Add(Me.grpShowLayer)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PictureBox2)
        Me.Name = "CMST_Test_Points"
        Me.Tag = "Common.Standard"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpShowLayer.ResumeLayout(False)
        Me.grpShowLayer.PerformLayout()
        Me.grpShowTestPoints.ResumeLayout(False)
        Me.grpShowTestPoints.PerformLayout()
        Me.grpTestPoints.ResumeLayout(False)
        Me.grpTestPoints.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#Region "Class and User Control Variables"

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblMW_Requirement As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents grpShowLayer As System.Windows.Forms.GroupBox
    Friend WithEvents chkShowLayer_NonPlatedDrills As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowLayer_PlatedDrills As System.Windows.Forms.CheckBox
    Friend WithEvents grpShowTestPoints As System.Windows.Forms.GroupBox
    Friend WithEvents chkShowTestPoints_Midpoints As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowTestPoints_EndPoints As System.Windows.Forms.CheckBox
    Friend WithEvents grpTestPoints As System.Windows.Forms.GroupBox
    Friend WithEvents txtBottomCopperTPQty As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtTopCopperTPQty As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnShowNext As System.Windows.Forms.Button
    Friend WithEvents txtXofY As System.Windows.Forms.TextBox
    Friend WithEvents btnReCheck As System.Windows.Forms.Button
    Friend WithEvents optBottomCopper As System.Windows.Forms.RadioButton
    Friend WithEvents optTopCopper As System.Windows.Forms.RadioButton
    Friend WithEvents btnFinished As System.Windows.Forms.Button
    Friend WithEvents lblTopCopperOrBottomCopper As System.Windows.Forms.Label

#End Region

End Class
