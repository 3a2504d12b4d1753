<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ShowNextError_MinimumSpacing
    Inherits TeldeVan.DFMControls.ShowNextError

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
        Me.grpErrorSummary = New System.Windows.Forms.GroupBox()
        Me.grpCostType = New System.Windows.Forms.GroupBox()
        Me.lblRemainingErrors = New System.Windows.Forms.Label()
        Me.optMediumCostErrors = New System.Windows.Forms.RadioButton()
        Me.optLowestCostErrors = New System.Windows.Forms.RadioButton()
        Me.optHighestCostErrors = New System.Windows.Forms.RadioButton()
        Me.grpShow = New System.Windows.Forms.GroupBox()
        Me.optWarnings = New System.Windows.Forms.RadioButton()
        Me.optErrors = New System.Windows.Forms.RadioButton()
        Me.lblMS_Requirement = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblY2 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblX2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblWarnings = New System.Windows.Forms.Label()
        Me.lblErrors = New System.Windows.Forms.Label()
        Me.lblErrorMargin = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblMS = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblY1 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblX1 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblLayerType = New System.Windows.Forms.Label()
        Me.grpErrorSummary.SuspendLayout()
        Me.grpCostType.SuspendLayout()
        Me.grpShow.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpErrorSummary
        '
        Me.grpErrorSummary.Controls.Add(Me.grpCostType)
        Me.grpErrorSummary.Controls.Add(Me.grpShow)
        Me.grpErrorSummary.Controls.Add(Me.lblMS_Requirement)
        Me.grpErrorSummary.Controls.Add(Me.Label3)
        Me.grpErrorSummary.Controls.Add(Me.lblY2)
        Me.grpErrorSummary.Controls.Add(Me.Label2)
        Me.grpErrorSummary.Controls.Add(Me.lblX2)
        Me.grpErrorSummary.Controls.Add(Me.Label5)
        Me.grpErrorSummary.Controls.Add(Me.lblWarnings)
        Me.grpErrorSummary.Controls.Add(Me.lblErrors)
        Me.grpErrorSummary.Controls.Add(Me.lblErrorMargin)
        Me.grpErrorSummary.Controls.Add(Me.Label4)
        Me.grpErrorSummary.Controls.Add(Me.lblMS)
        Me.grpErrorSummary.Controls.Add(Me.Label12)
        Me.grpErrorSummary.Controls.Add(Me.lblY1)
        Me.grpErrorSummary.Controls.Add(Me.Label7)
        Me.grpErrorSummary.Controls.Add(Me.lblX1)
        Me.grpErrorSummary.Controls.Add(Me.Label9)
        Me.grpErrorSummary.Controls.Add(Me.Label10)
        Me.grpErrorSummary.Controls.Add(Me.lblLayerType)
        Me.grpErrorSummary.Location = New System.Drawing.Point(8, 3)
        Me.grpErrorSummary.Name = "grpErrorSummary"
        Me.grpErrorSummary.Size = New System.Drawing.Size(314, 236)
        Me.grpErrorSummary.TabIndex = 31
        Me.grpErrorSummary.TabStop = False
        Me.grpErrorSummary.Text = "Error Summary"
        '
        'grpCostType
        '
        Me.grpCostType.Controls.Add(Me.lblRemainingErrors)
        Me.grpCostType.Controls.Add(Me.optMediumCostErrors)
        Me.grpCostType.Controls.Add(Me.optLowestCostErrors)
        Me.grpCostType.Controls.Add(Me.optHighestCostErrors)
        Me.grpCostType.Location = New System.Drawing.Point(92, 32)
        Me.grpCostType.Name = "grpCostType"
        Me.grpCostType.Size = New System.Drawing.Size(218, 69)
        Me.grpCostType.TabIndex = 42
        Me.grpCostType.TabStop = False
        Me.grpCostType.Text = "Cost Type"
        '
        'lblRemainingErrors
        '
        Me.lblRemainingErrors.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblRemainingErrors.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRemainingErrors.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRemainingErrors.Location = New System.Drawing.Point(6, 41)
        Me.lblRemainingErrors.Name = "lblRemainingErrors"
        Me.lblRemainingErrors.Size = New System.Drawing.Size(206, 23)
        Me.lblRemainingErrors.TabIndex = 34
        Me.lblRemainingErrors.Text = "TBD"
        Me.lblRemainingErrors.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'optMediumCostErrors
        '
        Me.optMediumCostErrors.AutoSize = True
        Me.optMediumCostErrors.Location = New System.Drawing.Point(74, 19)
        Me.optMediumCostErrors.Name = "optMediumCostErrors"
        Me.optMediumCostErrors.Size = New System.Drawing.Size(62, 17)
        Me.optMediumCostErrors.TabIndex = 31
        Me.optMediumCostErrors.Text = "Medium"
        Me.optMediumCostErrors.UseVisualStyleBackColor = True
        '
        'optLowestCostErrors
        '
        Me.optLowestCostErrors.AutoSize = True
        Me.optLowestCostErrors.Location = New System.Drawing.Point(6, 19)
        Me.optLowestCostErrors.Name = "optLowestCostErrors"
        Me.optLowestCostErrors.Size = New System.Drawing.Size(59, 17)
        Me.optLowestCostErrors.TabIndex = 30
        Me.optLowestCostErrors.Text = "Lowest"
        Me.optLowestCostErrors.UseVisualStyleBackColor = True
        '
        'optHighestCostErrors
        '
        Me.optHighestCostErrors.AutoSize = True
        Me.optHighestCostErrors.Location = New System.Drawing.Point(145, 19)
        Me.optHighestCostErrors.Name = "optHighestCostErrors"
        Me.optHighestCostErrors.Size = New System.Drawing.Size(61, 17)
        Me.optHighestCostErrors.TabIndex = 32
        Me.optHighestCostErrors.Text = "Highest"
        Me.optHighestCostErrors.UseVisualStyleBackColor = True
        '
        'grpShow
        '
        Me.grpShow.Controls.Add(Me.optWarnings)
        Me.grpShow.Controls.Add(Me.optErrors)
        Me.grpShow.Location = New System.Drawing.Point(6, 32)
        Me.grpShow.Name = "grpShow"
        Me.grpShow.Size = New System.Drawing.Size(80, 69)
        Me.grpShow.TabIndex = 41
        Me.grpShow.TabStop = False
        Me.grpShow.Text = "Show"
        '
        'optWarnings
        '
        Me.optWarnings.AutoSize = True
        Me.optWarnings.Location = New System.Drawing.Point(5, 41)
        Me.optWarnings.Name = "optWarnings"
        Me.optWarnings.Size = New System.Drawing.Size(70, 17)
        Me.optWarnings.TabIndex = 36
        Me.optWarnings.Text = "Warnings"
        Me.optWarnings.UseVisualStyleBackColor = True
        '
        'optErrors
        '
        Me.optErrors.AutoSize = True
        Me.optErrors.Checked = True
        Me.optErrors.Location = New System.Drawing.Point(5, 19)
        Me.optErrors.Name = "optErrors"
        Me.optErrors.Size = New System.Drawing.Size(52, 17)
        Me.optErrors.TabIndex = 35
        Me.optErrors.TabStop = True
        Me.optErrors.Text = "Errors"
        Me.optErrors.UseVisualStyleBackColor = True
        '
        'lblMS_Requirement
        '
        Me.lblMS_Requirement.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblMS_Requirement.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMS_Requirement.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMS_Requirement.Location = New System.Drawing.Point(209, 165)
        Me.lblMS_Requirement.Name = "lblMS_Requirement"
        Me.lblMS_Requirement.Size = New System.Drawing.Size(95, 23)
        Me.lblMS_Requirement.TabIndex = 38
        Me.lblMS_Requirement.Text = "TBD"
        Me.lblMS_Requirement.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(209, 150)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 13)
        Me.Label3.TabIndex = 37
        Me.Label3.Text = "Requirement"
        '
        'lblY2
        '
        Me.lblY2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblY2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblY2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblY2.Location = New System.Drawing.Point(108, 208)
        Me.lblY2.Name = "lblY2"
        Me.lblY2.Size = New System.Drawing.Size(95, 23)
        Me.lblY2.TabIndex = 36
        Me.lblY2.Text = "TBD"
        Me.lblY2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(108, 193)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(20, 13)
        Me.Label2.TabIndex = 35
        Me.Label2.Text = "Y2"
        '
        'lblX2
        '
        Me.lblX2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblX2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblX2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblX2.Location = New System.Drawing.Point(6, 208)
        Me.lblX2.Name = "lblX2"
        Me.lblX2.Size = New System.Drawing.Size(95, 23)
        Me.lblX2.TabIndex = 34
        Me.lblX2.Text = "TBD"
        Me.lblX2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 193)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(20, 13)
        Me.Label5.TabIndex = 33
        Me.Label5.Text = "X2"
        '
        'lblWarnings
        '
        Me.lblWarnings.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblWarnings.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblWarnings.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblWarnings.Location = New System.Drawing.Point(209, 10)
        Me.lblWarnings.Name = "lblWarnings"
        Me.lblWarnings.Size = New System.Drawing.Size(101, 21)
        Me.lblWarnings.TabIndex = 31
        Me.lblWarnings.Text = "0 Warnings"
        Me.lblWarnings.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblErrors
        '
        Me.lblErrors.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblErrors.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblErrors.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblErrors.Location = New System.Drawing.Point(108, 10)
        Me.lblErrors.Name = "lblErrors"
        Me.lblErrors.Size = New System.Drawing.Size(95, 21)
        Me.lblErrors.TabIndex = 30
        Me.lblErrors.Text = "0 Errors"
        Me.lblErrors.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblErrorMargin
        '
        Me.lblErrorMargin.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblErrorMargin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblErrorMargin.ForeColor = System.Drawing.Color.Red
        Me.lblErrorMargin.Location = New System.Drawing.Point(209, 208)
        Me.lblErrorMargin.Name = "lblErrorMargin"
        Me.lblErrorMargin.Size = New System.Drawing.Size(95, 23)
        Me.lblErrorMargin.TabIndex = 27
        Me.lblErrorMargin.Text = "TBD"
        Me.lblErrorMargin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(209, 193)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 13)
        Me.Label4.TabIndex = 26
        Me.Label4.Text = "Error Margin"
        '
        'lblMS
        '
        Me.lblMS.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblMS.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMS.Location = New System.Drawing.Point(209, 120)
        Me.lblMS.Name = "lblMS"
        Me.lblMS.Size = New System.Drawing.Size(95, 23)
        Me.lblMS.TabIndex = 25
        Me.lblMS.Text = "TBD"
        Me.lblMS.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(209, 105)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(23, 13)
        Me.Label12.TabIndex = 24
        Me.Label12.Text = "MS"
        '
        'lblY1
        '
        Me.lblY1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblY1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblY1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblY1.Location = New System.Drawing.Point(108, 165)
        Me.lblY1.Name = "lblY1"
        Me.lblY1.Size = New System.Drawing.Size(95, 23)
        Me.lblY1.TabIndex = 23
        Me.lblY1.Text = "TBD"
        Me.lblY1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(108, 150)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(20, 13)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "Y1"
        '
        'lblX1
        '
        Me.lblX1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblX1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblX1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblX1.Location = New System.Drawing.Point(6, 165)
        Me.lblX1.Name = "lblX1"
        Me.lblX1.Size = New System.Drawing.Size(95, 23)
        Me.lblX1.TabIndex = 21
        Me.lblX1.Text = "TBD"
        Me.lblX1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 150)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(20, 13)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "X1"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(3, 102)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(64, 13)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "Layer Name"
        '
        'lblLayerType
        '
        Me.lblLayerType.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblLayerType.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLayerType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLayerType.Location = New System.Drawing.Point(6, 120)
        Me.lblLayerType.Name = "lblLayerType"
        Me.lblLayerType.Size = New System.Drawing.Size(197, 23)
        Me.lblLayerType.TabIndex = 18
        Me.lblLayerType.Text = "TBD"
        Me.lblLayerType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ShowNextError_MinimumSpacing
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.grpErrorSummary)
        Me.Name = "ShowNextError_MinimumSpacing"
        Me.grpErrorSummary.ResumeLayout(False)
        Me.grpErrorSummary.PerformLayout()
        Me.grpCostType.ResumeLayout(False)
        Me.grpCostType.PerformLayout()
        Me.grpShow.ResumeLayout(False)
        Me.grpShow.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grpErrorSummary As System.Windows.Forms.GroupBox
    Friend WithEvents lblMS_Requirement As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblY2 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblX2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblWarnings As System.Windows.Forms.Label
    Friend WithEvents lblErrors As System.Windows.Forms.Label
    Friend WithEvents lblErrorMargin As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblMS As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblY1 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblX1 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblLayerType As System.Windows.Forms.Label
    Friend WithEvents grpCostType As System.Windows.Forms.GroupBox
    Friend WithEvents lblRemainingErrors As System.Windows.Forms.Label
    Friend WithEvents optMediumCostErrors As System.Windows.Forms.RadioButton
    Friend WithEvents optLowestCostErrors As System.Windows.Forms.RadioButton
    Friend WithEvents optHighestCostErrors As System.Windows.Forms.RadioButton
    Friend WithEvents grpShow As System.Windows.Forms.GroupBox
    Friend WithEvents optWarnings As System.Windows.Forms.RadioButton
    Friend WithEvents optErrors As System.Windows.Forms.RadioButton

End Class
