<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ShowNextError_DrillVoids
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
        Me.grpCurrentErrorDetails = New System.Windows.Forms.GroupBox()
        Me.lblYCoordinate = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.lblXCoordinate = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblHD = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblLayerNumber = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblToolCode = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.grpCurrentErrorDetails.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpCurrentErrorDetails
        '
        Me.grpCurrentErrorDetails.Controls.Add(Me.lblYCoordinate)
        Me.grpCurrentErrorDetails.Controls.Add(Me.Label17)
        Me.grpCurrentErrorDetails.Controls.Add(Me.lblXCoordinate)
        Me.grpCurrentErrorDetails.Controls.Add(Me.Label15)
        Me.grpCurrentErrorDetails.Controls.Add(Me.lblHD)
        Me.grpCurrentErrorDetails.Controls.Add(Me.Label10)
        Me.grpCurrentErrorDetails.Controls.Add(Me.lblLayerNumber)
        Me.grpCurrentErrorDetails.Controls.Add(Me.Label6)
        Me.grpCurrentErrorDetails.Controls.Add(Me.lblToolCode)
        Me.grpCurrentErrorDetails.Controls.Add(Me.Label14)
        Me.grpCurrentErrorDetails.Location = New System.Drawing.Point(51, 31)
        Me.grpCurrentErrorDetails.Name = "grpCurrentErrorDetails"
        Me.grpCurrentErrorDetails.Size = New System.Drawing.Size(212, 149)
        Me.grpCurrentErrorDetails.TabIndex = 29
        Me.grpCurrentErrorDetails.TabStop = False
        Me.grpCurrentErrorDetails.Text = "Current Error Details"
        '
        'lblYCoordinate
        '
        Me.lblYCoordinate.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblYCoordinate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblYCoordinate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblYCoordinate.Location = New System.Drawing.Point(110, 116)
        Me.lblYCoordinate.Name = "lblYCoordinate"
        Me.lblYCoordinate.Size = New System.Drawing.Size(95, 23)
        Me.lblYCoordinate.TabIndex = 15
        Me.lblYCoordinate.Text = "TBD"
        Me.lblYCoordinate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(108, 101)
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
        Me.lblXCoordinate.Location = New System.Drawing.Point(110, 74)
        Me.lblXCoordinate.Name = "lblXCoordinate"
        Me.lblXCoordinate.Size = New System.Drawing.Size(95, 23)
        Me.lblXCoordinate.TabIndex = 13
        Me.lblXCoordinate.Text = "TBD"
        Me.lblXCoordinate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(107, 58)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(68, 13)
        Me.Label15.TabIndex = 12
        Me.Label15.Text = "X Coordinate"
        '
        'lblHD
        '
        Me.lblHD.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblHD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHD.Location = New System.Drawing.Point(6, 74)
        Me.lblHD.Name = "lblHD"
        Me.lblHD.Size = New System.Drawing.Size(95, 23)
        Me.lblHD.TabIndex = 9
        Me.lblHD.Text = "TBD"
        Me.lblHD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 60)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(23, 13)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "HD"
        '
        'lblLayerNumber
        '
        Me.lblLayerNumber.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblLayerNumber.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLayerNumber.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLayerNumber.Location = New System.Drawing.Point(110, 32)
        Me.lblLayerNumber.Name = "lblLayerNumber"
        Me.lblLayerNumber.Size = New System.Drawing.Size(95, 23)
        Me.lblLayerNumber.TabIndex = 5
        Me.lblLayerNumber.Text = "TBD"
        Me.lblLayerNumber.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(108, 18)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(73, 13)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Layer Number"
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
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(3, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(56, 13)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Tool Code"
        '
        'ShowNextError_DrillVoids
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.grpCurrentErrorDetails)
        Me.Name = "ShowNextError_DrillVoids"
        Me.grpCurrentErrorDetails.ResumeLayout(False)
        Me.grpCurrentErrorDetails.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpCurrentErrorDetails As System.Windows.Forms.GroupBox
    Friend WithEvents lblYCoordinate As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lblXCoordinate As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lblHD As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblLayerNumber As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblToolCode As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label

End Class
