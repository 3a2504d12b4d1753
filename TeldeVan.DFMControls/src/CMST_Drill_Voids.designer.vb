<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CMST_Drill_Voids
    Inherits TeldeVan.DFMControls.DFMUserControl

    'Control overrides dispose to clean up the component list.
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
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.grpCurrentErrorDetails = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblToolCode = New System.Windows.Forms.Label()
        Me.lblLayerNumber = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblXCoordinate = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblHD = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblYCoordinate = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.grpRemainingErrors = New System.Windows.Forms.GroupBox()
        Me.lblRemainingErrors = New System.Windows.Forms.Label()
        Me.btnReCheck = New System.Windows.Forms.Button()
        Me.btnShowNext = New System.Windows.Forms.Button()
        Me.grpAutoCorrect = New System.Windows.Forms.GroupBox()
        Me.optAutoCorrectYes = New System.Windows.Forms.RadioButton()
        Me.optAutoCorrectNo = New System.Windows.Forms.RadioButton()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.grpCurrentErrorDetails.SuspendLayout()
        Me.grpRemainingErrors.SuspendLayout()
        Me.grpAutoCorrect.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PictureBox1.Image = Global.TeldeVan.DFMControls.My.Resources.Resources.DrillVoids
        Me.PictureBox1.Location = New System.Drawing.Point(3, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Padding = New System.Windows.Forms.Padding(4)
        Me.PictureBox1.Size = New System.Drawing.Size(130, 128)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label27)
        Me.Panel1.Location = New System.Drawing.Point(139, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(233, 128)
        Me.Panel1.TabIndex = 29
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(18, 8)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(183, 80)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Drill Voids are defined" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "as clear areas on copper" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "layers that are the sa" & _
            "me" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "size and at the same" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "location as a drilled hole."
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.DarkRed
        Me.Label27.Location = New System.Drawing.Point(18, 103)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(180, 15)
        Me.Label27.TabIndex = 6
        Me.Label27.Text = "Drill Voids are not allowed."
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpCurrentErrorDetails
        '
        Me.grpCurrentErrorDetails.Controls.Add(Me.lblYCoordinate)
        Me.grpCurrentErrorDetails.Controls.Add(Me.Label10)
        Me.grpCurrentErrorDetails.Controls.Add(Me.lblXCoordinate)
        Me.grpCurrentErrorDetails.Controls.Add(Me.Label5)
        Me.grpCurrentErrorDetails.Controls.Add(Me.lblHD)
        Me.grpCurrentErrorDetails.Controls.Add(Me.Label7)
        Me.grpCurrentErrorDetails.Controls.Add(Me.lblLayerNumber)
        Me.grpCurrentErrorDetails.Controls.Add(Me.Label3)
        Me.grpCurrentErrorDetails.Controls.Add(Me.lblToolCode)
        Me.grpCurrentErrorDetails.Controls.Add(Me.Label1)
        Me.grpCurrentErrorDetails.Location = New System.Drawing.Point(3, 137)
        Me.grpCurrentErrorDetails.Name = "grpCurrentErrorDetails"
        Me.grpCurrentErrorDetails.Size = New System.Drawing.Size(205, 161)
        Me.grpCurrentErrorDetails.TabIndex = 30
        Me.grpCurrentErrorDetails.TabStop = False
        Me.grpCurrentErrorDetails.Text = "Current Error Details"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Tool Code"
        '
        'lblToolCode
        '
        Me.lblToolCode.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblToolCode.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblToolCode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblToolCode.Location = New System.Drawing.Point(6, 35)
        Me.lblToolCode.Name = "lblToolCode"
        Me.lblToolCode.Size = New System.Drawing.Size(95, 23)
        Me.lblToolCode.TabIndex = 24
        Me.lblToolCode.Text = "TBD"
        Me.lblToolCode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLayerNumber
        '
        Me.lblLayerNumber.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblLayerNumber.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLayerNumber.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLayerNumber.Location = New System.Drawing.Point(104, 35)
        Me.lblLayerNumber.Name = "lblLayerNumber"
        Me.lblLayerNumber.Size = New System.Drawing.Size(95, 23)
        Me.lblLayerNumber.TabIndex = 26
        Me.lblLayerNumber.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(101, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(73, 13)
        Me.Label3.TabIndex = 25
        Me.Label3.Text = "Layer Number"
        '
        'lblXCoordinate
        '
        Me.lblXCoordinate.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblXCoordinate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblXCoordinate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblXCoordinate.Location = New System.Drawing.Point(105, 82)
        Me.lblXCoordinate.Name = "lblXCoordinate"
        Me.lblXCoordinate.Size = New System.Drawing.Size(95, 23)
        Me.lblXCoordinate.TabIndex = 30
        Me.lblXCoordinate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(102, 66)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(68, 13)
        Me.Label5.TabIndex = 29
        Me.Label5.Text = "X Coordinate"
        '
        'lblHD
        '
        Me.lblHD.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblHD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHD.Location = New System.Drawing.Point(7, 82)
        Me.lblHD.Name = "lblHD"
        Me.lblHD.Size = New System.Drawing.Size(95, 23)
        Me.lblHD.TabIndex = 28
        Me.lblHD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(4, 66)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(23, 13)
        Me.Label7.TabIndex = 27
        Me.Label7.Text = "HD"
        '
        'lblYCoordinate
        '
        Me.lblYCoordinate.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblYCoordinate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblYCoordinate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblYCoordinate.Location = New System.Drawing.Point(104, 126)
        Me.lblYCoordinate.Name = "lblYCoordinate"
        Me.lblYCoordinate.Size = New System.Drawing.Size(95, 23)
        Me.lblYCoordinate.TabIndex = 34
        Me.lblYCoordinate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(101, 110)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(68, 13)
        Me.Label10.TabIndex = 33
        Me.Label10.Text = "Y Coordinate"
        '
        'grpRemainingErrors
        '
        Me.grpRemainingErrors.Controls.Add(Me.btnShowNext)
        Me.grpRemainingErrors.Controls.Add(Me.btnReCheck)
        Me.grpRemainingErrors.Controls.Add(Me.lblRemainingErrors)
        Me.grpRemainingErrors.Location = New System.Drawing.Point(214, 137)
        Me.grpRemainingErrors.Name = "grpRemainingErrors"
        Me.grpRemainingErrors.Size = New System.Drawing.Size(158, 86)
        Me.grpRemainingErrors.TabIndex = 31
        Me.grpRemainingErrors.TabStop = False
        Me.grpRemainingErrors.Text = "Remaining Errors"
        '
        'lblRemainingErrors
        '
        Me.lblRemainingErrors.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblRemainingErrors.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRemainingErrors.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRemainingErrors.Location = New System.Drawing.Point(6, 19)
        Me.lblRemainingErrors.Name = "lblRemainingErrors"
        Me.lblRemainingErrors.Size = New System.Drawing.Size(146, 23)
        Me.lblRemainingErrors.TabIndex = 27
        Me.lblRemainingErrors.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnReCheck
        '
        Me.btnReCheck.Location = New System.Drawing.Point(6, 56)
        Me.btnReCheck.Name = "btnReCheck"
        Me.btnReCheck.Size = New System.Drawing.Size(65, 23)
        Me.btnReCheck.TabIndex = 28
        Me.btnReCheck.Text = "ReCheck"
        Me.btnReCheck.UseVisualStyleBackColor = True
        '
        'btnShowNext
        '
        Me.btnShowNext.Location = New System.Drawing.Point(77, 56)
        Me.btnShowNext.Name = "btnShowNext"
        Me.btnShowNext.Size = New System.Drawing.Size(75, 23)
        Me.btnShowNext.TabIndex = 29
        Me.btnShowNext.Text = "Show Next"
        Me.btnShowNext.UseVisualStyleBackColor = True
        '
        'grpAutoCorrect
        '
        Me.grpAutoCorrect.Controls.Add(Me.optAutoCorrectNo)
        Me.grpAutoCorrect.Controls.Add(Me.optAutoCorrectYes)
        Me.grpAutoCorrect.Location = New System.Drawing.Point(214, 229)
        Me.grpAutoCorrect.Name = "grpAutoCorrect"
        Me.grpAutoCorrect.Size = New System.Drawing.Size(158, 69)
        Me.grpAutoCorrect.TabIndex = 32
        Me.grpAutoCorrect.TabStop = False
        Me.grpAutoCorrect.Text = "Auto Correct?"
        '
        'optAutoCorrectYes
        '
        Me.optAutoCorrectYes.AutoSize = True
        Me.optAutoCorrectYes.Location = New System.Drawing.Point(7, 34)
        Me.optAutoCorrectYes.Name = "optAutoCorrectYes"
        Me.optAutoCorrectYes.Size = New System.Drawing.Size(43, 17)
        Me.optAutoCorrectYes.TabIndex = 0
        Me.optAutoCorrectYes.TabStop = True
        Me.optAutoCorrectYes.Text = "Yes"
        Me.optAutoCorrectYes.UseVisualStyleBackColor = True
        '
        'optAutoCorrectNo
        '
        Me.optAutoCorrectNo.AutoSize = True
        Me.optAutoCorrectNo.Location = New System.Drawing.Point(77, 34)
        Me.optAutoCorrectNo.Name = "optAutoCorrectNo"
        Me.optAutoCorrectNo.Size = New System.Drawing.Size(39, 17)
        Me.optAutoCorrectNo.TabIndex = 1
        Me.optAutoCorrectNo.TabStop = True
        Me.optAutoCorrectNo.Text = "No"
        Me.optAutoCorrectNo.UseVisualStyleBackColor = True
        '
        'CMST_Drill_Voids
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpAutoCorrect)
        Me.Controls.Add(Me.grpRemainingErrors)
        Me.Controls.Add(Me.grpCurrentErrorDetails)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Name = "CMST_Drill_Voids"
        Me.Tag = "Common.Standard"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.grpCurrentErrorDetails.ResumeLayout(False)
        Me.grpCurrentErrorDetails.PerformLayout()
        Me.grpRemainingErrors.ResumeLayout(False)
        Me.grpAutoCorrect.ResumeLayout(False)
        Me.grpAutoCorrect.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents grpCurrentErrorDetails As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblYCoordinate As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblXCoordinate As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblHD As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblLayerNumber As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblToolCode As System.Windows.Forms.Label
    Friend WithEvents grpRemainingErrors As System.Windows.Forms.GroupBox
    Friend WithEvents btnShowNext As System.Windows.Forms.Button
    Friend WithEvents btnReCheck As System.Windows.Forms.Button
    Friend WithEvents lblRemainingErrors As System.Windows.Forms.Label
    Friend WithEvents grpAutoCorrect As System.Windows.Forms.GroupBox
    Friend WithEvents optAutoCorrectNo As System.Windows.Forms.RadioButton
    Friend WithEvents optAutoCorrectYes As System.Windows.Forms.RadioButton

End Class
