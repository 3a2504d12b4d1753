<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CMST_Outline_Is_Unbroken_Path
    Inherits DFMUserControl

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CMST_Outline_Is_Unbroken_Path))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.imlstBoardOutlineIsUnbrokenPath = New System.Windows.Forms.ImageList(Me.components)
        Me.grpOutlineResults = New System.Windows.Forms.GroupBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblExistsStatus = New System.Windows.Forms.Label()
        Me.btnReCheck = New System.Windows.Forms.Button()
        Me.btnShowErrorsInViewMasterEZ = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblUnbrokenStatus = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblNoOtherDataStatus = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOutlineResults.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(144, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(224, 110)
        Me.Panel1.TabIndex = 17
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(21, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(172, 48)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "The board outline must" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "satisfy the requirements" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "shown below."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PictureBox1.Image = My.Resources.Resources.OutlineIsUnbrokenPath
        Me.PictureBox1.Location = New System.Drawing.Point(17, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Padding = New System.Windows.Forms.Padding(6)
        Me.PictureBox1.Size = New System.Drawing.Size(121, 110)
        Me.PictureBox1.TabIndex = 16
        Me.PictureBox1.TabStop = False
        '
        'imlstBoardOutlineIsUnbrokenPath
        '
        Me.imlstBoardOutlineIsUnbrokenPath.ImageStream = CType(resources.GetObject("imlstBoardOutlineIsUnbrokenPath.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlstBoardOutlineIsUnbrokenPath.TransparentColor = System.Drawing.Color.Transparent
        Me.imlstBoardOutlineIsUnbrokenPath.Images.SetKeyName(0, "MyDrillSizesOK.png")
        Me.imlstBoardOutlineIsUnbrokenPath.Images.SetKeyName(1, "MyDrillSizesError.png")
        Me.imlstBoardOutlineIsUnbrokenPath.Images.SetKeyName(2, "MyDrillSizesQuestion.png")
        '
        'grpOutlineResults
        '
        Me.grpOutlineResults.Controls.Add(Me.Panel4)
        Me.grpOutlineResults.Controls.Add(Me.btnReCheck)
        Me.grpOutlineResults.Controls.Add(Me.btnShowErrorsInViewMasterEZ)
        Me.grpOutlineResults.Controls.Add(Me.Panel3)
        Me.grpOutlineResults.Controls.Add(Me.Panel2)
        Me.grpOutlineResults.Location = New System.Drawing.Point(17, 117)
        Me.grpOutlineResults.Name = "grpOutlineResults"
        Me.grpOutlineResults.Size = New System.Drawing.Size(351, 217)
        Me.grpOutlineResults.TabIndex = 21
        Me.grpOutlineResults.TabStop = False
        Me.grpOutlineResults.Text = "Outline Results"
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel4.Controls.Add(Me.Label2)
        Me.Panel4.Controls.Add(Me.lblExistsStatus)
        Me.Panel4.Location = New System.Drawing.Point(18, 19)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(314, 36)
        Me.Panel4.TabIndex = 48
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(48, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(206, 16)
        Me.Label2.TabIndex = 23
        Me.Label2.Text = "The board outline must exist."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblExistsStatus
        '
        Me.lblExistsStatus.ImageIndex = 2
        Me.lblExistsStatus.ImageList = Me.imlstBoardOutlineIsUnbrokenPath
        Me.lblExistsStatus.Location = New System.Drawing.Point(19, 9)
        Me.lblExistsStatus.Name = "lblExistsStatus"
        Me.lblExistsStatus.Size = New System.Drawing.Size(22, 22)
        Me.lblExistsStatus.TabIndex = 22
        '
        'btnReCheck
        '
        Me.btnReCheck.Location = New System.Drawing.Point(242, 186)
        Me.btnReCheck.Name = "btnReCheck"
        Me.btnReCheck.Size = New System.Drawing.Size(90, 23)
        Me.btnReCheck.TabIndex = 47
        Me.btnReCheck.Text = "ReCheck"
        Me.btnReCheck.UseVisualStyleBackColor = True
        '
        'btnShowErrorsInViewMasterEZ
        '
        Me.btnShowErrorsInViewMasterEZ.Location = New System.Drawing.Point(18, 186)
        Me.btnShowErrorsInViewMasterEZ.Name = "btnShowErrorsInViewMasterEZ"
        Me.btnShowErrorsInViewMasterEZ.Size = New System.Drawing.Size(218, 25)
        Me.btnShowErrorsInViewMasterEZ.TabIndex = 26
        Me.btnShowErrorsInViewMasterEZ.Text = "Show Errors In ViewMasterEZ"
        Me.btnShowErrorsInViewMasterEZ.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Controls.Add(Me.lblUnbrokenStatus)
        Me.Panel3.Location = New System.Drawing.Point(18, 57)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(314, 61)
        Me.Panel3.TabIndex = 25
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(48, 12)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(201, 32)
        Me.Label6.TabIndex = 23
        Me.Label6.Text = "The board outline must be a" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "continuous, unbroken path."
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUnbrokenStatus
        '
        Me.lblUnbrokenStatus.ImageIndex = 2
        Me.lblUnbrokenStatus.ImageList = Me.imlstBoardOutlineIsUnbrokenPath
        Me.lblUnbrokenStatus.Location = New System.Drawing.Point(19, 16)
        Me.lblUnbrokenStatus.Name = "lblUnbrokenStatus"
        Me.lblUnbrokenStatus.Size = New System.Drawing.Size(22, 22)
        Me.lblUnbrokenStatus.TabIndex = 22
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.lblNoOtherDataStatus)
        Me.Panel2.Location = New System.Drawing.Point(18, 120)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(314, 61)
        Me.Panel2.TabIndex = 24
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(48, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(245, 32)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "The board outline must not contain" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "any data other than the path."
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNoOtherDataStatus
        '
        Me.lblNoOtherDataStatus.ImageIndex = 2
        Me.lblNoOtherDataStatus.ImageList = Me.imlstBoardOutlineIsUnbrokenPath
        Me.lblNoOtherDataStatus.Location = New System.Drawing.Point(19, 16)
        Me.lblNoOtherDataStatus.Name = "lblNoOtherDataStatus"
        Me.lblNoOtherDataStatus.Size = New System.Drawing.Size(22, 22)
        Me.lblNoOtherDataStatus.TabIndex = 22
        '
        'CMST_Outline_Is_Unbroken_Path
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.grpOutlineResults)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "CMST_Outline_Is_Unbroken_Path"
        Me.Tag = "Common.Standard"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOutlineResults.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents imlstBoardOutlineIsUnbrokenPath As System.Windows.Forms.ImageList
    Friend WithEvents grpOutlineResults As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblNoOtherDataStatus As System.Windows.Forms.Label
    Friend WithEvents btnShowErrorsInViewMasterEZ As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblUnbrokenStatus As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnReCheck As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblExistsStatus As System.Windows.Forms.Label

End Class
