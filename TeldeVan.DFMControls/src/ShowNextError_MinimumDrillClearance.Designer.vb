<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ShowNextError_MinimumDrillClearance
    Inherits TeldeVan.DFMControls.ShowNextError

    'Control overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Control Designer
    'It can be modified using the Control Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpCurrentErrorDetails = New System.Windows.Forms.GroupBox
        Me.lblYCoordinate = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.lblXCoordinate = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.lblErrorMargin = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblRequirement = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.lblCD = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.lblLayerType = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblHD = New System.Windows.Forms.Label
        Me.lblToolCode = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.grpCurrentErrorDetails.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpCurrentErrorDetails
        '
        Me.grpCurrentErrorDetails.Controls.Add(Me.lblYCoordinate)
        Me.grpCurrentErrorDetails.Controls.Add(Me.Label17)
        Me.grpCurrentErrorDetails.Controls.Add(Me.lblXCoordinate)
        Me.grpCurrentErrorDetails.Controls.Add(Me.Label15)
        Me.grpCurrentErrorDetails.Controls.Add(Me.lblErrorMargin)
        Me.grpCurrentErrorDetails.Controls.Add(Me.Label8)
        Me.grpCurrentErrorDetails.Controls.Add(Me.lblRequirement)
        Me.grpCurrentErrorDetails.Controls.Add(Me.Label12)
        Me.grpCurrentErrorDetails.Controls.Add(Me.lblCD)
        Me.grpCurrentErrorDetails.Controls.Add(Me.Label10)
        Me.grpCurrentErrorDetails.Controls.Add(Me.lblLayerType)
        Me.grpCurrentErrorDetails.Controls.Add(Me.Label6)
        Me.grpCurrentErrorDetails.Controls.Add(Me.lblHD)
        Me.grpCurrentErrorDetails.Controls.Add(Me.lblToolCode)
        Me.grpCurrentErrorDetails.Controls.Add(Me.Label3)
        Me.grpCurrentErrorDetails.Controls.Add(Me.Label4)
        Me.grpCurrentErrorDetails.Location = New System.Drawing.Point(48, 18)
        Me.grpCurrentErrorDetails.Name = "grpCurrentErrorDetails"
        Me.grpCurrentErrorDetails.Size = New System.Drawing.Size(212, 190)
        Me.grpCurrentErrorDetails.TabIndex = 17
        Me.grpCurrentErrorDetails.TabStop = False
        Me.grpCurrentErrorDetails.Text = "Current Error Details"
        '
        'lblYCoordinate
        '
        Me.lblYCoordinate.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblYCoordinate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblYCoordinate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblYCoordinate.Location = New System.Drawing.Point(107, 116)
        Me.lblYCoordinate.Name = "lblYCoordinate"
        Me.lblYCoordinate.Size = New System.Drawing.Size(95, 23)
        Me.lblYCoordinate.TabIndex = 15
        Me.lblYCoordinate.Text = "TBD"
        Me.lblYCoordinate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(104, 100)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(68, 13)
        Me.Label17.TabIndex = 14
        Me.Label17.Text = "Y Coordinate"
        '
        'lblXCoordinate
        '
        Me.lblXCoordinate.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblXCoordinate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblXCoordinate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblXCoordinate.Location = New System.Drawing.Point(107, 74)
        Me.lblXCoordinate.Name = "lblXCoordinate"
        Me.lblXCoordinate.Size = New System.Drawing.Size(95, 23)
        Me.lblXCoordinate.TabIndex = 13
        Me.lblXCoordinate.Text = "TBD"
        Me.lblXCoordinate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(104, 58)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(68, 13)
        Me.Label15.TabIndex = 12
        Me.Label15.Text = "X Coordinate"
        '
        'lblErrorMargin
        '
        Me.lblErrorMargin.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblErrorMargin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblErrorMargin.ForeColor = System.Drawing.Color.Red
        Me.lblErrorMargin.Location = New System.Drawing.Point(107, 159)
        Me.lblErrorMargin.Name = "lblErrorMargin"
        Me.lblErrorMargin.Size = New System.Drawing.Size(95, 23)
        Me.lblErrorMargin.TabIndex = 11
        Me.lblErrorMargin.Text = "TBD"
        Me.lblErrorMargin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(3, 142)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(67, 13)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "Requirement"
        '
        'lblRequirement
        '
        Me.lblRequirement.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblRequirement.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRequirement.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRequirement.Location = New System.Drawing.Point(6, 159)
        Me.lblRequirement.Name = "lblRequirement"
        Me.lblRequirement.Size = New System.Drawing.Size(95, 23)
        Me.lblRequirement.TabIndex = 7
        Me.lblRequirement.Text = "TBD"
        Me.lblRequirement.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(104, 142)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(64, 13)
        Me.Label12.TabIndex = 10
        Me.Label12.Text = "Error Margin"
        '
        'lblCD
        '
        Me.lblCD.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCD.Location = New System.Drawing.Point(6, 116)
        Me.lblCD.Name = "lblCD"
        Me.lblCD.Size = New System.Drawing.Size(95, 23)
        Me.lblCD.TabIndex = 9
        Me.lblCD.Text = "TBD"
        Me.lblCD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 100)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(22, 13)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "CD"
        '
        'lblLayerType
        '
        Me.lblLayerType.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblLayerType.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLayerType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLayerType.Location = New System.Drawing.Point(107, 32)
        Me.lblLayerType.Name = "lblLayerType"
        Me.lblLayerType.Size = New System.Drawing.Size(95, 23)
        Me.lblLayerType.TabIndex = 5
        Me.lblLayerType.Text = "TBD"
        Me.lblLayerType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(104, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(60, 13)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Layer Type"
        '
        'lblHD
        '
        Me.lblHD.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblHD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHD.Location = New System.Drawing.Point(6, 74)
        Me.lblHD.Name = "lblHD"
        Me.lblHD.Size = New System.Drawing.Size(95, 23)
        Me.lblHD.TabIndex = 3
        Me.lblHD.Text = "TBD"
        Me.lblHD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblToolCode
        '
        Me.lblToolCode.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblToolCode.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblToolCode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblToolCode.Location = New System.Drawing.Point(6, 32)
        Me.lblToolCode.Name = "lblToolCode"
        Me.lblToolCode.Size = New System.Drawing.Size(95, 23)
        Me.lblToolCode.TabIndex = 2
        Me.lblToolCode.Text = "TBD"
        Me.lblToolCode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 58)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(23, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "HD"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Tool Code"
        '
        'ShowNextError_MinimumDrillClearance
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.grpCurrentErrorDetails)
        Me.Name = "ShowNextError_MinimumDrillClearance"
        Me.grpCurrentErrorDetails.ResumeLayout(False)
        Me.grpCurrentErrorDetails.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpCurrentErrorDetails As System.Windows.Forms.GroupBox
    Friend WithEvents lblYCoordinate As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lblXCoordinate As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lblErrorMargin As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblRequirement As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblCD As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblLayerType As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblHD As System.Windows.Forms.Label
    Friend WithEvents lblToolCode As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label

End Class
