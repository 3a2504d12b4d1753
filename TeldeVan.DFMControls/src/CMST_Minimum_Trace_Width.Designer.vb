<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CMST_Minimum_Trace_Width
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CMST_Minimum_Trace_Width))
        Me.imglstMTW = New System.Windows.Forms.ImageList(Me.components)
        Me.lblMTW_Requirement = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.grpLayerDetails = New System.Windows.Forms.GroupBox()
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
        Me.lblMTW = New System.Windows.Forms.Label()
        Me.btnReCheck = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblY1 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblX1 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblLayerName = New System.Windows.Forms.Label()
        Me.grpShow = New System.Windows.Forms.GroupBox()
        Me.optHighestCostErrors = New System.Windows.Forms.RadioButton()
        Me.optMediumCostErrors = New System.Windows.Forms.RadioButton()
        Me.optLowestCostErrors = New System.Windows.Forms.RadioButton()
        Me.grpBoardCostByErrorType = New System.Windows.Forms.GroupBox()
        Me.optErrors = New System.Windows.Forms.RadioButton()
        Me.optWarnings = New System.Windows.Forms.RadioButton()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.grpLayerDetails.SuspendLayout()
        Me.grpRemainingErrors.SuspendLayout()
        Me.grpShow.SuspendLayout()
        Me.grpBoardCostByErrorType.SuspendLayout()
        Me.SuspendLayout()
        '
        'imglstMTW
        '
        Me.imglstMTW.ImageStream = CType(resources.GetObject("imglstMTW.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglstMTW.TransparentColor = System.Drawing.Color.Transparent
        Me.imglstMTW.Images.SetKeyName(0, "MyDrillSizesOK.png")
        Me.imglstMTW.Images.SetKeyName(1, "MyDrillSizesError.png")
        Me.imglstMTW.Images.SetKeyName(2, "Warning.ico")
        '
        'lblMTW_Requirement
        '
        Me.lblMTW_Requirement.AutoSize = True
        Me.lblMTW_Requirement.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMTW_Requirement.ForeColor = System.Drawing.Color.DarkRed
        Me.lblMTW_Requirement.Location = New System.Drawing.Point(3, 24)
        Me.lblMTW_Requirement.Name = "lblMTW_Requirement"
        Me.lblMTW_Requirement.Size = New System.Drawing.Size(234, 48)
        Me.lblMTW_Requirement.TabIndex = 1
        Me.lblMTW_Requirement.Text = "MTW >= 0,150 mm - Lowest Cost" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "MTW >= 0,125 mm - Medium Cost" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "MTW >= 0,100 mm - Highest Cost"
        Me.lblMTW_Requirement.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(3, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(208, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "MTW = Minimum Trace Width"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PictureBox1.Image = My.Resources.Resources.MinimumTraceWidth
        Me.PictureBox1.Location = New System.Drawing.Point(3, 5)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Padding = New System.Windows.Forms.Padding(3, 3, 3, 6)
        Me.PictureBox1.Size = New System.Drawing.Size(113, 77)
        Me.PictureBox1.TabIndex = 19
        Me.PictureBox1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel1.Controls.Add(Me.lblMTW_Requirement)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(122, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(255, 77)
        Me.Panel1.TabIndex = 20
        '
        'grpLayerDetails
        '
        Me.grpLayerDetails.Controls.Add(Me.pnlErrorSummary)
        Me.grpLayerDetails.Location = New System.Drawing.Point(3, 125)
        Me.grpLayerDetails.Name = "grpLayerDetails"
        Me.grpLayerDetails.Size = New System.Drawing.Size(147, 242)
        Me.grpLayerDetails.TabIndex = 31
        Me.grpLayerDetails.TabStop = False
        Me.grpLayerDetails.Text = "Layer Details"
        '
        'pnlErrorSummary
        '
        Me.pnlErrorSummary.AutoScroll = True
        Me.pnlErrorSummary.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlErrorSummary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlErrorSummary.Location = New System.Drawing.Point(3, 16)
        Me.pnlErrorSummary.Name = "pnlErrorSummary"
        Me.pnlErrorSummary.Size = New System.Drawing.Size(141, 223)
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
        Me.grpRemainingErrors.Controls.Add(Me.lblMTW)
        Me.grpRemainingErrors.Controls.Add(Me.btnReCheck)
        Me.grpRemainingErrors.Controls.Add(Me.Label12)
        Me.grpRemainingErrors.Controls.Add(Me.lblY1)
        Me.grpRemainingErrors.Controls.Add(Me.Label7)
        Me.grpRemainingErrors.Controls.Add(Me.lblX1)
        Me.grpRemainingErrors.Controls.Add(Me.Label9)
        Me.grpRemainingErrors.Controls.Add(Me.Label10)
        Me.grpRemainingErrors.Controls.Add(Me.lblLayerName)
        Me.grpRemainingErrors.Location = New System.Drawing.Point(152, 125)
        Me.grpRemainingErrors.Name = "grpRemainingErrors"
        Me.grpRemainingErrors.Size = New System.Drawing.Size(225, 242)
        Me.grpRemainingErrors.TabIndex = 35
        Me.grpRemainingErrors.TabStop = False
        Me.grpRemainingErrors.Text = "Remaining Errors By Selected Board Cost"
        '
        'lblY2
        '
        Me.lblY2.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblY2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblY2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblY2.Location = New System.Drawing.Point(117, 173)
        Me.lblY2.Name = "lblY2"
        Me.lblY2.Size = New System.Drawing.Size(100, 23)
        Me.lblY2.TabIndex = 31
        Me.lblY2.Text = "TBD"
        Me.lblY2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(117, 158)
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
        Me.lblX2.Location = New System.Drawing.Point(6, 173)
        Me.lblX2.Name = "lblX2"
        Me.lblX2.Size = New System.Drawing.Size(100, 23)
        Me.lblX2.TabIndex = 29
        Me.lblX2.Text = "TBD"
        Me.lblX2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 158)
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
        Me.lblErrorMargin.Location = New System.Drawing.Point(117, 213)
        Me.lblErrorMargin.Name = "lblErrorMargin"
        Me.lblErrorMargin.Size = New System.Drawing.Size(100, 23)
        Me.lblErrorMargin.TabIndex = 27
        Me.lblErrorMargin.Text = "TBD"
        Me.lblErrorMargin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(117, 198)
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
        Me.lblRemainingErrors.Location = New System.Drawing.Point(6, 18)
        Me.lblRemainingErrors.Name = "lblRemainingErrors"
        Me.lblRemainingErrors.Size = New System.Drawing.Size(211, 23)
        Me.lblRemainingErrors.TabIndex = 6
        Me.lblRemainingErrors.Text = "TBD"
        Me.lblRemainingErrors.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnShowNext
        '
        Me.btnShowNext.Location = New System.Drawing.Point(76, 52)
        Me.btnShowNext.Name = "btnShowNext"
        Me.btnShowNext.Size = New System.Drawing.Size(69, 23)
        Me.btnShowNext.TabIndex = 7
        Me.btnShowNext.Text = "Show Next"
        Me.btnShowNext.UseVisualStyleBackColor = True
        '
        'lblMTW
        '
        Me.lblMTW.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblMTW.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMTW.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMTW.Location = New System.Drawing.Point(6, 213)
        Me.lblMTW.Name = "lblMTW"
        Me.lblMTW.Size = New System.Drawing.Size(100, 23)
        Me.lblMTW.TabIndex = 25
        Me.lblMTW.Text = "TBD"
        Me.lblMTW.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnReCheck
        '
        Me.btnReCheck.Location = New System.Drawing.Point(150, 52)
        Me.btnReCheck.Name = "btnReCheck"
        Me.btnReCheck.Size = New System.Drawing.Size(69, 23)
        Me.btnReCheck.TabIndex = 8
        Me.btnReCheck.Text = "ReCheck"
        Me.btnReCheck.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 198)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(34, 13)
        Me.Label12.TabIndex = 24
        Me.Label12.Text = "MTW"
        '
        'lblY1
        '
        Me.lblY1.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblY1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblY1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblY1.Location = New System.Drawing.Point(117, 132)
        Me.lblY1.Name = "lblY1"
        Me.lblY1.Size = New System.Drawing.Size(100, 23)
        Me.lblY1.TabIndex = 23
        Me.lblY1.Text = "TBD"
        Me.lblY1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(117, 117)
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
        Me.lblX1.Location = New System.Drawing.Point(6, 132)
        Me.lblX1.Name = "lblX1"
        Me.lblX1.Size = New System.Drawing.Size(100, 23)
        Me.lblX1.TabIndex = 21
        Me.lblX1.Text = "TBD"
        Me.lblX1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 117)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(20, 13)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "X1"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(3, 73)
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
        Me.lblLayerName.Location = New System.Drawing.Point(6, 91)
        Me.lblLayerName.Name = "lblLayerName"
        Me.lblLayerName.Size = New System.Drawing.Size(211, 23)
        Me.lblLayerName.TabIndex = 18
        Me.lblLayerName.Text = "TBD"
        Me.lblLayerName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpShow
        '
        Me.grpShow.Controls.Add(Me.optWarnings)
        Me.grpShow.Controls.Add(Me.optErrors)
        Me.grpShow.Location = New System.Drawing.Point(6, 85)
        Me.grpShow.Name = "grpShow"
        Me.grpShow.Size = New System.Drawing.Size(141, 40)
        Me.grpShow.TabIndex = 34
        Me.grpShow.TabStop = False
        Me.grpShow.Text = "Show"
        '
        'optHighestCostErrors
        '
        Me.optHighestCostErrors.AutoSize = True
        Me.optHighestCostErrors.Checked = True
        Me.optHighestCostErrors.Location = New System.Drawing.Point(148, 16)
        Me.optHighestCostErrors.Name = "optHighestCostErrors"
        Me.optHighestCostErrors.Size = New System.Drawing.Size(61, 17)
        Me.optHighestCostErrors.TabIndex = 32
        Me.optHighestCostErrors.TabStop = True
        Me.optHighestCostErrors.Text = "Highest"
        Me.optHighestCostErrors.UseVisualStyleBackColor = True
        '
        'optMediumCostErrors
        '
        Me.optMediumCostErrors.AutoSize = True
        Me.optMediumCostErrors.Location = New System.Drawing.Point(82, 16)
        Me.optMediumCostErrors.Name = "optMediumCostErrors"
        Me.optMediumCostErrors.Size = New System.Drawing.Size(62, 17)
        Me.optMediumCostErrors.TabIndex = 31
        Me.optMediumCostErrors.Text = "Medium"
        Me.optMediumCostErrors.UseVisualStyleBackColor = True
        '
        'optLowestCostErrors
        '
        Me.optLowestCostErrors.AutoSize = True
        Me.optLowestCostErrors.Location = New System.Drawing.Point(19, 16)
        Me.optLowestCostErrors.Name = "optLowestCostErrors"
        Me.optLowestCostErrors.Size = New System.Drawing.Size(59, 17)
        Me.optLowestCostErrors.TabIndex = 30
        Me.optLowestCostErrors.Text = "Lowest"
        Me.optLowestCostErrors.UseVisualStyleBackColor = True
        '
        'grpBoardCostByErrorType
        '
        Me.grpBoardCostByErrorType.Controls.Add(Me.optHighestCostErrors)
        Me.grpBoardCostByErrorType.Controls.Add(Me.optLowestCostErrors)
        Me.grpBoardCostByErrorType.Controls.Add(Me.optMediumCostErrors)
        Me.grpBoardCostByErrorType.Location = New System.Drawing.Point(152, 85)
        Me.grpBoardCostByErrorType.Name = "grpBoardCostByErrorType"
        Me.grpBoardCostByErrorType.Size = New System.Drawing.Size(225, 40)
        Me.grpBoardCostByErrorType.TabIndex = 36
        Me.grpBoardCostByErrorType.TabStop = False
        Me.grpBoardCostByErrorType.Text = "Show MTW Results Versus Board Cost"
        '
        'optErrors
        '
        Me.optErrors.AutoSize = True
        Me.optErrors.Checked = True
        Me.optErrors.Location = New System.Drawing.Point(6, 16)
        Me.optErrors.Name = "optErrors"
        Me.optErrors.Size = New System.Drawing.Size(52, 17)
        Me.optErrors.TabIndex = 0
        Me.optErrors.TabStop = True
        Me.optErrors.Text = "Errors"
        Me.optErrors.UseVisualStyleBackColor = True
        '
        'optWarnings
        '
        Me.optWarnings.AutoSize = True
        Me.optWarnings.Location = New System.Drawing.Point(64, 16)
        Me.optWarnings.Name = "optWarnings"
        Me.optWarnings.Size = New System.Drawing.Size(70, 17)
        Me.optWarnings.TabIndex = 1
        Me.optWarnings.Text = "Warnings"
        Me.optWarnings.UseVisualStyleBackColor = True
        '
        'CMST_Minimum_Trace_Width
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.grpBoardCostByErrorType)
        Me.Controls.Add(Me.grpRemainingErrors)
        Me.Controls.Add(Me.grpShow)
        Me.Controls.Add(Me.grpLayerDetails)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "CMST_Minimum_Trace_Width"
        Me.Tag = "Common.Standard"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.grpLayerDetails.ResumeLayout(False)
        Me.grpRemainingErrors.ResumeLayout(False)
        Me.grpRemainingErrors.PerformLayout()
        Me.grpShow.ResumeLayout(False)
        Me.grpShow.PerformLayout()
        Me.grpBoardCostByErrorType.ResumeLayout(False)
        Me.grpBoardCostByErrorType.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents imglstMTW As System.Windows.Forms.ImageList
    Friend WithEvents lblMTW_Requirement As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents grpLayerDetails As System.Windows.Forms.GroupBox
    Friend WithEvents grpRemainingErrors As System.Windows.Forms.GroupBox
    Friend WithEvents lblY2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblX2 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblErrorMargin As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblRemainingErrors As System.Windows.Forms.Label
    Friend WithEvents btnShowNext As System.Windows.Forms.Button
    Friend WithEvents lblMTW As System.Windows.Forms.Label
    Friend WithEvents btnReCheck As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblY1 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblX1 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblLayerName As System.Windows.Forms.Label
    Friend WithEvents grpShow As System.Windows.Forms.GroupBox
    Friend WithEvents pnlErrorSummary As System.Windows.Forms.Panel
    Friend WithEvents optMediumCostErrors As System.Windows.Forms.RadioButton
    Friend WithEvents optLowestCostErrors As System.Windows.Forms.RadioButton
    Friend WithEvents optHighestCostErrors As System.Windows.Forms.RadioButton
    Friend WithEvents grpBoardCostByErrorType As System.Windows.Forms.GroupBox
    Friend WithEvents optWarnings As System.Windows.Forms.RadioButton
    Friend WithEvents optErrors As System.Windows.Forms.RadioButton

End Class
