<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ShowNextError_OnlyNCTools
    Inherits ShowNextError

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
        Me.grpErrorDetails = New System.Windows.Forms.GroupBox()
        Me.cboAction = New System.Windows.Forms.ComboBox()
        Me.btnDoNow = New System.Windows.Forms.Button()
        Me.lblY = New System.Windows.Forms.Label()
        Me.lblErrorType = New System.Windows.Forms.Label()
        Me.lblX = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblLayerType = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblElement1_X1 = New System.Windows.Forms.Label()
        Me.grpWhichErrorsToDisplay = New System.Windows.Forms.GroupBox()
        Me.optPlatedErrors = New System.Windows.Forms.RadioButton()
        Me.optNonPlatedErrors = New System.Windows.Forms.RadioButton()
        Me.optNotNCErrors = New System.Windows.Forms.RadioButton()
        Me.optUnmappedErrors = New System.Windows.Forms.RadioButton()
        Me.lblUnmappedErrorQty = New System.Windows.Forms.Label()
        Me.lblNotNCErrorQty = New System.Windows.Forms.Label()
        Me.lblNonPlatedErrorQty = New System.Windows.Forms.Label()
        Me.lblPlatedErrorQty = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.grpErrorDetails.SuspendLayout()
        Me.grpWhichErrorsToDisplay.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpErrorDetails
        '
        Me.grpErrorDetails.Controls.Add(Me.cboAction)
        Me.grpErrorDetails.Controls.Add(Me.btnDoNow)
        Me.grpErrorDetails.Controls.Add(Me.lblY)
        Me.grpErrorDetails.Controls.Add(Me.lblErrorType)
        Me.grpErrorDetails.Controls.Add(Me.lblX)
        Me.grpErrorDetails.Controls.Add(Me.Label4)
        Me.grpErrorDetails.Controls.Add(Me.Label1)
        Me.grpErrorDetails.Controls.Add(Me.lblLayerType)
        Me.grpErrorDetails.Controls.Add(Me.Label2)
        Me.grpErrorDetails.Controls.Add(Me.lblElement1_X1)
        Me.grpErrorDetails.Location = New System.Drawing.Point(6, 146)
        Me.grpErrorDetails.Name = "grpErrorDetails"
        Me.grpErrorDetails.Size = New System.Drawing.Size(355, 89)
        Me.grpErrorDetails.TabIndex = 0
        Me.grpErrorDetails.TabStop = False
        Me.grpErrorDetails.Text = "Error Details"
        '
        'cboAction
        '
        Me.cboAction.DropDownHeight = 150
        Me.cboAction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAction.FormattingEnabled = True
        Me.cboAction.IntegralHeight = False
        Me.cboAction.Items.AddRange(New Object() {"Select Desired Action"})
        Me.cboAction.Location = New System.Drawing.Point(6, 59)
        Me.cboAction.Name = "cboAction"
        Me.cboAction.Size = New System.Drawing.Size(267, 21)
        Me.cboAction.TabIndex = 37
        '
        'btnDoNow
        '
        Me.btnDoNow.Location = New System.Drawing.Point(279, 59)
        Me.btnDoNow.Name = "btnDoNow"
        Me.btnDoNow.Size = New System.Drawing.Size(70, 23)
        Me.btnDoNow.TabIndex = 36
        Me.btnDoNow.Text = "&Do Now"
        Me.btnDoNow.UseVisualStyleBackColor = True
        '
        'lblY
        '
        Me.lblY.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblY.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblY.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblY.Location = New System.Drawing.Point(279, 33)
        Me.lblY.Name = "lblY"
        Me.lblY.Size = New System.Drawing.Size(70, 23)
        Me.lblY.TabIndex = 32
        Me.lblY.Text = "TBD"
        Me.lblY.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblErrorType
        '
        Me.lblErrorType.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblErrorType.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblErrorType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblErrorType.Location = New System.Drawing.Point(112, 33)
        Me.lblErrorType.Name = "lblErrorType"
        Me.lblErrorType.Size = New System.Drawing.Size(85, 23)
        Me.lblErrorType.TabIndex = 34
        Me.lblErrorType.Text = "TBD"
        Me.lblErrorType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblX
        '
        Me.lblX.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblX.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblX.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblX.Location = New System.Drawing.Point(203, 33)
        Me.lblX.Name = "lblX"
        Me.lblX.Size = New System.Drawing.Size(70, 23)
        Me.lblX.TabIndex = 31
        Me.lblX.Text = "TBD"
        Me.lblX.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(109, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 13)
        Me.Label4.TabIndex = 33
        Me.Label4.Text = "Error Type"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(276, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(14, 13)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Y"
        '
        'lblLayerType
        '
        Me.lblLayerType.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblLayerType.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLayerType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLayerType.Location = New System.Drawing.Point(6, 33)
        Me.lblLayerType.Name = "lblLayerType"
        Me.lblLayerType.Size = New System.Drawing.Size(100, 23)
        Me.lblLayerType.TabIndex = 32
        Me.lblLayerType.Text = "TBD"
        Me.lblLayerType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(4, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Layer Type"
        '
        'lblElement1_X1
        '
        Me.lblElement1_X1.AutoSize = True
        Me.lblElement1_X1.Location = New System.Drawing.Point(200, 15)
        Me.lblElement1_X1.Name = "lblElement1_X1"
        Me.lblElement1_X1.Size = New System.Drawing.Size(14, 13)
        Me.lblElement1_X1.TabIndex = 12
        Me.lblElement1_X1.Text = "X"
        '
        'grpWhichErrorsToDisplay
        '
        Me.grpWhichErrorsToDisplay.Controls.Add(Me.optPlatedErrors)
        Me.grpWhichErrorsToDisplay.Controls.Add(Me.optNonPlatedErrors)
        Me.grpWhichErrorsToDisplay.Controls.Add(Me.optNotNCErrors)
        Me.grpWhichErrorsToDisplay.Controls.Add(Me.optUnmappedErrors)
        Me.grpWhichErrorsToDisplay.Controls.Add(Me.lblUnmappedErrorQty)
        Me.grpWhichErrorsToDisplay.Controls.Add(Me.lblNotNCErrorQty)
        Me.grpWhichErrorsToDisplay.Controls.Add(Me.lblNonPlatedErrorQty)
        Me.grpWhichErrorsToDisplay.Controls.Add(Me.lblPlatedErrorQty)
        Me.grpWhichErrorsToDisplay.Controls.Add(Me.Label3)
        Me.grpWhichErrorsToDisplay.Location = New System.Drawing.Point(6, 4)
        Me.grpWhichErrorsToDisplay.Name = "grpWhichErrorsToDisplay"
        Me.grpWhichErrorsToDisplay.Size = New System.Drawing.Size(355, 140)
        Me.grpWhichErrorsToDisplay.TabIndex = 35
        Me.grpWhichErrorsToDisplay.TabStop = False
        Me.grpWhichErrorsToDisplay.Text = "Which Error Type do you want to display?"
        '
        'optPlatedErrors
        '
        Me.optPlatedErrors.AutoSize = True
        Me.optPlatedErrors.Location = New System.Drawing.Point(63, 84)
        Me.optPlatedErrors.Name = "optPlatedErrors"
        Me.optPlatedErrors.Size = New System.Drawing.Size(260, 17)
        Me.optPlatedErrors.TabIndex = 40
        Me.optPlatedErrors.Text = """Plated"" Holes Found on ""NonPlated Drills"" Layer"
        Me.optPlatedErrors.UseVisualStyleBackColor = True
        '
        'optNonPlatedErrors
        '
        Me.optNonPlatedErrors.AutoSize = True
        Me.optNonPlatedErrors.Location = New System.Drawing.Point(63, 109)
        Me.optNonPlatedErrors.Name = "optNonPlatedErrors"
        Me.optNonPlatedErrors.Size = New System.Drawing.Size(260, 17)
        Me.optNonPlatedErrors.TabIndex = 39
        Me.optNonPlatedErrors.Text = """NonPlated"" Holes Found on ""Plated Drills"" Layer"
        Me.optNonPlatedErrors.UseVisualStyleBackColor = True
        '
        'optNotNCErrors
        '
        Me.optNotNCErrors.AutoSize = True
        Me.optNotNCErrors.Location = New System.Drawing.Point(63, 34)
        Me.optNotNCErrors.Name = "optNotNCErrors"
        Me.optNotNCErrors.Size = New System.Drawing.Size(97, 17)
        Me.optNotNCErrors.TabIndex = 38
        Me.optNotNCErrors.Text = """NotNC"" Errors"
        Me.optNotNCErrors.UseVisualStyleBackColor = True
        '
        'optUnmappedErrors
        '
        Me.optUnmappedErrors.AutoSize = True
        Me.optUnmappedErrors.Location = New System.Drawing.Point(63, 59)
        Me.optUnmappedErrors.Name = "optUnmappedErrors"
        Me.optUnmappedErrors.Size = New System.Drawing.Size(117, 17)
        Me.optUnmappedErrors.TabIndex = 37
        Me.optUnmappedErrors.Text = """Unmapped"" Errors"
        Me.optUnmappedErrors.UseVisualStyleBackColor = True
        '
        'lblUnmappedErrorQty
        '
        Me.lblUnmappedErrorQty.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblUnmappedErrorQty.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblUnmappedErrorQty.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUnmappedErrorQty.Location = New System.Drawing.Point(6, 59)
        Me.lblUnmappedErrorQty.Name = "lblUnmappedErrorQty"
        Me.lblUnmappedErrorQty.Size = New System.Drawing.Size(48, 17)
        Me.lblUnmappedErrorQty.TabIndex = 36
        Me.lblUnmappedErrorQty.Text = "TBD"
        Me.lblUnmappedErrorQty.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNotNCErrorQty
        '
        Me.lblNotNCErrorQty.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblNotNCErrorQty.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNotNCErrorQty.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNotNCErrorQty.Location = New System.Drawing.Point(6, 34)
        Me.lblNotNCErrorQty.Name = "lblNotNCErrorQty"
        Me.lblNotNCErrorQty.Size = New System.Drawing.Size(48, 17)
        Me.lblNotNCErrorQty.TabIndex = 35
        Me.lblNotNCErrorQty.Text = "TBD"
        Me.lblNotNCErrorQty.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNonPlatedErrorQty
        '
        Me.lblNonPlatedErrorQty.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblNonPlatedErrorQty.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNonPlatedErrorQty.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNonPlatedErrorQty.Location = New System.Drawing.Point(6, 109)
        Me.lblNonPlatedErrorQty.Name = "lblNonPlatedErrorQty"
        Me.lblNonPlatedErrorQty.Size = New System.Drawing.Size(48, 17)
        Me.lblNonPlatedErrorQty.TabIndex = 34
        Me.lblNonPlatedErrorQty.Text = "TBD"
        Me.lblNonPlatedErrorQty.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPlatedErrorQty
        '
        Me.lblPlatedErrorQty.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblPlatedErrorQty.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPlatedErrorQty.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPlatedErrorQty.Location = New System.Drawing.Point(6, 84)
        Me.lblPlatedErrorQty.Name = "lblPlatedErrorQty"
        Me.lblPlatedErrorQty.Size = New System.Drawing.Size(48, 17)
        Me.lblPlatedErrorQty.TabIndex = 33
        Me.lblPlatedErrorQty.Text = "TBD"
        Me.lblPlatedErrorQty.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Error Qty"
        '
        'ShowNextError_OnlyNCTools
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.grpWhichErrorsToDisplay)
        Me.Controls.Add(Me.grpErrorDetails)
        Me.Name = "ShowNextError_OnlyNCTools"
        Me.Size = New System.Drawing.Size(364, 239)
        Me.grpErrorDetails.ResumeLayout(False)
        Me.grpErrorDetails.PerformLayout()
        Me.grpWhichErrorsToDisplay.ResumeLayout(False)
        Me.grpWhichErrorsToDisplay.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpErrorDetails As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblElement1_X1 As System.Windows.Forms.Label
    Friend WithEvents lblY As System.Windows.Forms.Label
    Friend WithEvents lblX As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblLayerType As System.Windows.Forms.Label
    Friend WithEvents lblErrorType As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents grpWhichErrorsToDisplay As System.Windows.Forms.GroupBox
    Friend WithEvents lblNonPlatedErrorQty As System.Windows.Forms.Label
    Friend WithEvents lblPlatedErrorQty As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblUnmappedErrorQty As System.Windows.Forms.Label
    Friend WithEvents lblNotNCErrorQty As System.Windows.Forms.Label
    Friend WithEvents optPlatedErrors As System.Windows.Forms.RadioButton
    Friend WithEvents optNonPlatedErrors As System.Windows.Forms.RadioButton
    Friend WithEvents optNotNCErrors As System.Windows.Forms.RadioButton
    Friend WithEvents optUnmappedErrors As System.Windows.Forms.RadioButton
    Friend WithEvents btnDoNow As System.Windows.Forms.Button
    Friend WithEvents cboAction As System.Windows.Forms.ComboBox

End Class
