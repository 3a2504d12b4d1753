<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CMST_Convert_Rout_To_Drill
    Inherits DFMUserControl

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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CMST_Convert_Rout_To_Drill))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label8 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.grpAnalysisResults = New System.Windows.Forms.GroupBox
        Me.btnDoNow = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboDoThisWithElements_NonPlatedRouts = New System.Windows.Forms.ComboBox
        Me.cboDoThisWithElements_PlatedRouts = New System.Windows.Forms.ComboBox
        Me.txtElementsFound_NonPlatedRouts = New System.Windows.Forms.TextBox
        Me.lblStatus_NonPlatedRouts = New System.Windows.Forms.Label
        Me.imglstConvertRoutData = New System.Windows.Forms.ImageList(Me.components)
        Me.lblStatus_PlatedRouts = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblPlatedRouts = New System.Windows.Forms.Label
        Me.txtElementsFound_PlatedRouts = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.btnReCheck = New System.Windows.Forms.Button
        Me.btnHelpMe = New System.Windows.Forms.Button
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.grpAnalysisResults.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Location = New System.Drawing.Point(3, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(374, 110)
        Me.Panel1.TabIndex = 32
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(18, 8)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(307, 80)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Any rout elements found on the" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & """Plated Routs"" or ""NonPlated Routs"" lay" & _
            "ers" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "that appear to be circular and have " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "a diam" & _
            "eter less than or equal to 5,5 mm" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "will be converted to drille" & _
            "d holes."
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel2.Controls.Add(Me.grpAnalysisResults)
        Me.Panel2.Controls.Add(Me.btnReCheck)
        Me.Panel2.Controls.Add(Me.btnHelpMe)
        Me.Panel2.Location = New System.Drawing.Point(3, 116)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(374, 199)
        Me.Panel2.TabIndex = 33
        '
        'grpAnalysisResults
        '
        Me.grpAnalysisResults.Controls.Add(Me.btnDoNow)
        Me.grpAnalysisResults.Controls.Add(Me.Label1)
        Me.grpAnalysisResults.Controls.Add(Me.cboDoThisWithElements_NonPlatedRouts)
        Me.grpAnalysisResults.Controls.Add(Me.cboDoThisWithElements_PlatedRouts)
        Me.grpAnalysisResults.Controls.Add(Me.txtElementsFound_NonPlatedRouts)
        Me.grpAnalysisResults.Controls.Add(Me.lblStatus_NonPlatedRouts)
        Me.grpAnalysisResults.Controls.Add(Me.lblStatus_PlatedRouts)
        Me.grpAnalysisResults.Controls.Add(Me.Label2)
        Me.grpAnalysisResults.Controls.Add(Me.lblPlatedRouts)
        Me.grpAnalysisResults.Controls.Add(Me.txtElementsFound_PlatedRouts)
        Me.grpAnalysisResults.Controls.Add(Me.Label7)
        Me.grpAnalysisResults.Location = New System.Drawing.Point(3, 6)
        Me.grpAnalysisResults.Name = "grpAnalysisResults"
        Me.grpAnalysisResults.Size = New System.Drawing.Size(368, 148)
        Me.grpAnalysisResults.TabIndex = 43
        Me.grpAnalysisResults.TabStop = False
        Me.grpAnalysisResults.Text = "Analysis Results"
        '
        'btnDoNow
        '
        Me.btnDoNow.Location = New System.Drawing.Point(253, 115)
        Me.btnDoNow.Name = "btnDoNow"
        Me.btnDoNow.Size = New System.Drawing.Size(109, 23)
        Me.btnDoNow.TabIndex = 43
        Me.btnDoNow.Text = "Do Now"
        Me.btnDoNow.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.DarkRed
        Me.Label1.Location = New System.Drawing.Point(224, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(106, 32)
        Me.Label1.TabIndex = 41
        Me.Label1.Text = "Do This" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "With Elements"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboDoThisWithElements_NonPlatedRouts
        '
        Me.cboDoThisWithElements_NonPlatedRouts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDoThisWithElements_NonPlatedRouts.FormattingEnabled = True
        Me.cboDoThisWithElements_NonPlatedRouts.Items.AddRange(New Object() {"Xfer to NTH Drill Layer", "Delete from Design"})
        Me.cboDoThisWithElements_NonPlatedRouts.Location = New System.Drawing.Point(224, 88)
        Me.cboDoThisWithElements_NonPlatedRouts.Name = "cboDoThisWithElements_NonPlatedRouts"
        Me.cboDoThisWithElements_NonPlatedRouts.Size = New System.Drawing.Size(138, 21)
        Me.cboDoThisWithElements_NonPlatedRouts.TabIndex = 40
        '
        'cboDoThisWithElements_PlatedRouts
        '
        Me.cboDoThisWithElements_PlatedRouts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDoThisWithElements_PlatedRouts.FormattingEnabled = True
        Me.cboDoThisWithElements_PlatedRouts.Items.AddRange(New Object() {"Xfer to PTH Drill Layer", "Delete from Design"})
        Me.cboDoThisWithElements_PlatedRouts.Location = New System.Drawing.Point(224, 56)
        Me.cboDoThisWithElements_PlatedRouts.Name = "cboDoThisWithElements_PlatedRouts"
        Me.cboDoThisWithElements_PlatedRouts.Size = New System.Drawing.Size(138, 21)
        Me.cboDoThisWithElements_PlatedRouts.TabIndex = 39
        '
        'txtElementsFound_NonPlatedRouts
        '
        Me.txtElementsFound_NonPlatedRouts.Location = New System.Drawing.Point(149, 88)
        Me.txtElementsFound_NonPlatedRouts.Name = "txtElementsFound_NonPlatedRouts"
        Me.txtElementsFound_NonPlatedRouts.ReadOnly = True
        Me.txtElementsFound_NonPlatedRouts.Size = New System.Drawing.Size(69, 20)
        Me.txtElementsFound_NonPlatedRouts.TabIndex = 38
        Me.txtElementsFound_NonPlatedRouts.Text = "TBD"
        Me.txtElementsFound_NonPlatedRouts.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblStatus_NonPlatedRouts
        '
        Me.lblStatus_NonPlatedRouts.ImageIndex = 0
        Me.lblStatus_NonPlatedRouts.ImageList = Me.imglstConvertRoutData
        Me.lblStatus_NonPlatedRouts.Location = New System.Drawing.Point(121, 86)
        Me.lblStatus_NonPlatedRouts.Name = "lblStatus_NonPlatedRouts"
        Me.lblStatus_NonPlatedRouts.Size = New System.Drawing.Size(22, 22)
        Me.lblStatus_NonPlatedRouts.TabIndex = 37
        '
        'imglstConvertRoutData
        '
        Me.imglstConvertRoutData.ImageStream = CType(resources.GetObject("imglstConvertRoutData.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglstConvertRoutData.TransparentColor = System.Drawing.Color.Transparent
        Me.imglstConvertRoutData.Images.SetKeyName(0, "MyDrillSizesOK.png")
        Me.imglstConvertRoutData.Images.SetKeyName(1, "MyDrillSizesError.png")
        Me.imglstConvertRoutData.Images.SetKeyName(2, "Warning.ico")
        '
        'lblStatus_PlatedRouts
        '
        Me.lblStatus_PlatedRouts.ImageIndex = 0
        Me.lblStatus_PlatedRouts.ImageList = Me.imglstConvertRoutData
        Me.lblStatus_PlatedRouts.Location = New System.Drawing.Point(121, 54)
        Me.lblStatus_PlatedRouts.Name = "lblStatus_PlatedRouts"
        Me.lblStatus_PlatedRouts.Size = New System.Drawing.Size(22, 22)
        Me.lblStatus_PlatedRouts.TabIndex = 36
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.PaleTurquoise
        Me.Label2.Location = New System.Drawing.Point(6, 85)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(109, 23)
        Me.Label2.TabIndex = 35
        Me.Label2.Text = "NonPlated Routs"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPlatedRouts
        '
        Me.lblPlatedRouts.BackColor = System.Drawing.Color.Moccasin
        Me.lblPlatedRouts.Location = New System.Drawing.Point(6, 53)
        Me.lblPlatedRouts.Name = "lblPlatedRouts"
        Me.lblPlatedRouts.Size = New System.Drawing.Size(109, 23)
        Me.lblPlatedRouts.TabIndex = 34
        Me.lblPlatedRouts.Text = "Plated Routs"
        Me.lblPlatedRouts.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtElementsFound_PlatedRouts
        '
        Me.txtElementsFound_PlatedRouts.Location = New System.Drawing.Point(149, 56)
        Me.txtElementsFound_PlatedRouts.Name = "txtElementsFound_PlatedRouts"
        Me.txtElementsFound_PlatedRouts.ReadOnly = True
        Me.txtElementsFound_PlatedRouts.Size = New System.Drawing.Size(69, 20)
        Me.txtElementsFound_PlatedRouts.TabIndex = 33
        Me.txtElementsFound_PlatedRouts.Text = "TBD"
        Me.txtElementsFound_PlatedRouts.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.DarkRed
        Me.Label7.Location = New System.Drawing.Point(146, 21)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 32)
        Me.Label7.TabIndex = 30
        Me.Label7.Text = "Elements" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Found"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnReCheck
        '
        Me.btnReCheck.Location = New System.Drawing.Point(152, 164)
        Me.btnReCheck.Name = "btnReCheck"
        Me.btnReCheck.Size = New System.Drawing.Size(98, 23)
        Me.btnReCheck.TabIndex = 42
        Me.btnReCheck.Text = "ReCheck"
        Me.btnReCheck.UseVisualStyleBackColor = True
        '
        'btnHelpMe
        '
        Me.btnHelpMe.Location = New System.Drawing.Point(256, 164)
        Me.btnHelpMe.Name = "btnHelpMe"
        Me.btnHelpMe.Size = New System.Drawing.Size(109, 23)
        Me.btnHelpMe.TabIndex = 41
        Me.btnHelpMe.Text = "Help Me"
        Me.btnHelpMe.UseVisualStyleBackColor = True
        '
        'CMST_Convert_Rout_To_Drill
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "CMST_Convert_Rout_To_Drill"
        Me.Tag = "Common.Standard"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.grpAnalysisResults.ResumeLayout(False)
        Me.grpAnalysisResults.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents grpAnalysisResults As System.Windows.Forms.GroupBox
    Friend WithEvents btnReCheck As System.Windows.Forms.Button
    Friend WithEvents btnHelpMe As System.Windows.Forms.Button
    Friend WithEvents txtElementsFound_PlatedRouts As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblPlatedRouts As System.Windows.Forms.Label
    Friend WithEvents lblStatus_NonPlatedRouts As System.Windows.Forms.Label
    Friend WithEvents lblStatus_PlatedRouts As System.Windows.Forms.Label
    Friend WithEvents imglstConvertRoutData As System.Windows.Forms.ImageList
    Friend WithEvents cboDoThisWithElements_PlatedRouts As System.Windows.Forms.ComboBox
    Friend WithEvents txtElementsFound_NonPlatedRouts As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboDoThisWithElements_NonPlatedRouts As System.Windows.Forms.ComboBox
    Friend WithEvents btnDoNow As System.Windows.Forms.Button

End Class
