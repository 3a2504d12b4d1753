<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ShowNextError_MinimumCharacterThickness
    Inherits TeldeVan.DFMControls.ShowNextError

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
        Me.grpErrorSummary = New System.Windows.Forms.GroupBox()
        Me.lblMS_Requirement = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblY2 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblX2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkShowErrors = New System.Windows.Forms.CheckBox()
        Me.lblWarnings = New System.Windows.Forms.Label()
        Me.lblErrors = New System.Windows.Forms.Label()
        Me.chkShowWarnings = New System.Windows.Forms.CheckBox()
        Me.lblErrorMargin = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblMS = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblY1 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblX1 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblLayerName = New System.Windows.Forms.Label()
        Me.grpErrorSummary.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpErrorSummary
        '
        Me.grpErrorSummary.Controls.Add(Me.lblMS_Requirement)
        Me.grpErrorSummary.Controls.Add(Me.Label3)
        Me.grpErrorSummary.Controls.Add(Me.lblY2)
        Me.grpErrorSummary.Controls.Add(Me.Label2)
        Me.grpErrorSummary.Controls.Add(Me.lblX2)
        Me.grpErrorSummary.Controls.Add(Me.Label5)
        Me.grpErrorSummary.Controls.Add(Me.chkShowErrors)
        Me.grpErrorSummary.Controls.Add(Me.lblWarnings)
        Me.grpErrorSummary.Controls.Add(Me.lblErrors)
        Me.grpErrorSummary.Controls.Add(Me.chkShowWarnings)
        Me.grpErrorSummary.Controls.Add(Me.lblErrorMargin)
        Me.grpErrorSummary.Controls.Add(Me.Label4)
        Me.grpErrorSummary.Controls.Add(Me.lblMS)
        Me.grpErrorSummary.Controls.Add(Me.Label12)
        Me.grpErrorSummary.Controls.Add(Me.lblY1)
        Me.grpErrorSummary.Controls.Add(Me.Label7)
        Me.grpErrorSummary.Controls.Add(Me.lblX1)
        Me.grpErrorSummary.Controls.Add(Me.Label9)
        Me.grpErrorSummary.Controls.Add(Me.Label10)
        Me.grpErrorSummary.Controls.Add(Me.lblLayerName)
        Me.grpErrorSummary.Location = New System.Drawing.Point(8, 19)
        Me.grpErrorSummary.Name = "grpErrorSummary"
        Me.grpErrorSummary.Size = New System.Drawing.Size(314, 200)
        Me.grpErrorSummary.TabIndex = 31
        Me.grpErrorSummary.TabStop = False
        Me.grpErrorSummary.Text = "Error Summary"
        '
        'lblMS_Requirement
        '
        Me.lblMS_Requirement.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblMS_Requirement.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMS_Requirement.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMS_Requirement.Location = New System.Drawing.Point(212, 125)
        Me.lblMS_Requirement.Name = "lblMS_Requirement"
        Me.lblMS_Requirement.Size = New System.Drawing.Size(95, 23)
        Me.lblMS_Requirement.TabIndex = 38
        Me.lblMS_Requirement.Text = "TBD"
        Me.lblMS_Requirement.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(212, 110)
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
        Me.lblY2.Location = New System.Drawing.Point(111, 168)
        Me.lblY2.Name = "lblY2"
        Me.lblY2.Size = New System.Drawing.Size(95, 23)
        Me.lblY2.TabIndex = 36
        Me.lblY2.Text = "TBD"
        Me.lblY2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(111, 153)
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
        Me.lblX2.Location = New System.Drawing.Point(9, 168)
        Me.lblX2.Name = "lblX2"
        Me.lblX2.Size = New System.Drawing.Size(95, 23)
        Me.lblX2.TabIndex = 34
        Me.lblX2.Text = "TBD"
        Me.lblX2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 153)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(20, 13)
        Me.Label5.TabIndex = 33
        Me.Label5.Text = "X2"
        '
        'chkShowErrors
        '
        Me.chkShowErrors.AutoSize = True
        Me.chkShowErrors.Checked = True
        Me.chkShowErrors.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowErrors.Location = New System.Drawing.Point(9, 42)
        Me.chkShowErrors.Name = "chkShowErrors"
        Me.chkShowErrors.Size = New System.Drawing.Size(83, 17)
        Me.chkShowErrors.TabIndex = 32
        Me.chkShowErrors.Text = "Show Errors"
        Me.chkShowErrors.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkShowErrors.UseVisualStyleBackColor = True
        '
        'lblWarnings
        '
        Me.lblWarnings.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblWarnings.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblWarnings.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblWarnings.Location = New System.Drawing.Point(97, 16)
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
        Me.lblErrors.Location = New System.Drawing.Point(9, 16)
        Me.lblErrors.Name = "lblErrors"
        Me.lblErrors.Size = New System.Drawing.Size(83, 21)
        Me.lblErrors.TabIndex = 30
        Me.lblErrors.Text = "0 Errors"
        Me.lblErrors.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkShowWarnings
        '
        Me.chkShowWarnings.AutoSize = True
        Me.chkShowWarnings.Checked = True
        Me.chkShowWarnings.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowWarnings.Location = New System.Drawing.Point(97, 42)
        Me.chkShowWarnings.Name = "chkShowWarnings"
        Me.chkShowWarnings.Size = New System.Drawing.Size(101, 17)
        Me.chkShowWarnings.TabIndex = 29
        Me.chkShowWarnings.Text = "Show Warnings"
        Me.chkShowWarnings.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkShowWarnings.UseVisualStyleBackColor = True
        '
        'lblErrorMargin
        '
        Me.lblErrorMargin.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblErrorMargin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblErrorMargin.ForeColor = System.Drawing.Color.Red
        Me.lblErrorMargin.Location = New System.Drawing.Point(212, 168)
        Me.lblErrorMargin.Name = "lblErrorMargin"
        Me.lblErrorMargin.Size = New System.Drawing.Size(95, 23)
        Me.lblErrorMargin.TabIndex = 27
        Me.lblErrorMargin.Text = "TBD"
        Me.lblErrorMargin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(212, 153)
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
        Me.lblMS.Location = New System.Drawing.Point(212, 80)
        Me.lblMS.Name = "lblMS"
        Me.lblMS.Size = New System.Drawing.Size(95, 23)
        Me.lblMS.TabIndex = 25
        Me.lblMS.Text = "TBD"
        Me.lblMS.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(212, 65)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(30, 13)
        Me.Label12.TabIndex = 24
        Me.Label12.Text = "MCT"
        '
        'lblY1
        '
        Me.lblY1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblY1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblY1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblY1.Location = New System.Drawing.Point(111, 125)
        Me.lblY1.Name = "lblY1"
        Me.lblY1.Size = New System.Drawing.Size(95, 23)
        Me.lblY1.TabIndex = 23
        Me.lblY1.Text = "TBD"
        Me.lblY1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(111, 110)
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
        Me.lblX1.Location = New System.Drawing.Point(9, 125)
        Me.lblX1.Name = "lblX1"
        Me.lblX1.Size = New System.Drawing.Size(95, 23)
        Me.lblX1.TabIndex = 21
        Me.lblX1.Text = "TBD"
        Me.lblX1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(9, 110)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(20, 13)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "X1"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 62)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(64, 13)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "Layer Name"
        '
        'lblLayerName
        '
        Me.lblLayerName.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblLayerName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLayerName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLayerName.Location = New System.Drawing.Point(9, 80)
        Me.lblLayerName.Name = "lblLayerName"
        Me.lblLayerName.Size = New System.Drawing.Size(197, 23)
        Me.lblLayerName.TabIndex = 18
        Me.lblLayerName.Text = "TBD"
        Me.lblLayerName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ShowNextError_MinimumCharacterThickness
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.grpErrorSummary)
        Me.Name = "ShowNextError_MinimumCharacterThickness"
        Me.grpErrorSummary.ResumeLayout(False)
        Me.grpErrorSummary.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpErrorSummary As System.Windows.Forms.GroupBox
    Friend WithEvents lblMS_Requirement As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblY2 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblX2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chkShowErrors As System.Windows.Forms.CheckBox
    Friend WithEvents lblWarnings As System.Windows.Forms.Label
    Friend WithEvents lblErrors As System.Windows.Forms.Label
    Friend WithEvents chkShowWarnings As System.Windows.Forms.CheckBox
    Friend WithEvents lblErrorMargin As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblMS As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblY1 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblX1 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblLayerName As System.Windows.Forms.Label

End Class
