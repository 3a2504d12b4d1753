<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EZPCBQuoteAboutBox
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblFullAssemblyName = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblEditorName = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblVMEZVersionNumber = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblSelectedPCBVendorName = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblSelectedDFMRuleSetName = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblSelectedDFMRuleSetID = New System.Windows.Forms.Label
        Me.OK_Button = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Smart DFM"
        '
        'lblFullAssemblyName
        '
        Me.lblFullAssemblyName.Location = New System.Drawing.Point(110, 12)
        Me.lblFullAssemblyName.Name = "lblFullAssemblyName"
        Me.lblFullAssemblyName.Size = New System.Drawing.Size(300, 30)
        Me.lblFullAssemblyName.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Viewer"
        '
        'lblEditorName
        '
        Me.lblEditorName.Location = New System.Drawing.Point(110, 52)
        Me.lblEditorName.Name = "lblEditorName"
        Me.lblEditorName.Size = New System.Drawing.Size(300, 13)
        Me.lblEditorName.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 75)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Viewer Version"
        '
        'lblVMEZVersionNumber
        '
        Me.lblVMEZVersionNumber.Location = New System.Drawing.Point(110, 75)
        Me.lblVMEZVersionNumber.Name = "lblVMEZVersionNumber"
        Me.lblVMEZVersionNumber.Size = New System.Drawing.Size(300, 13)
        Me.lblVMEZVersionNumber.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 98)
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "PCB Vendor"
        '
        'lblSelectedPCBVendorName
        '
        Me.lblSelectedPCBVendorName.Location = New System.Drawing.Point(110, 98)
        Me.lblSelectedPCBVendorName.Name = "lblSelectedPCBVendorName"
        Me.lblSelectedPCBVendorName.Size = New System.Drawing.Size(300, 13)
        Me.lblSelectedPCBVendorName.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 121)
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "DFM Rule Set"
        '
        'lblSelectedDFMRuleSetName
        '
        Me.lblSelectedDFMRuleSetName.Location = New System.Drawing.Point(110, 121)
        Me.lblSelectedDFMRuleSetName.Name = "lblSelectedDFMRuleSetName"
        Me.lblSelectedDFMRuleSetName.Size = New System.Drawing.Size(300, 13)
        Me.lblSelectedDFMRuleSetName.TabIndex = 9
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 144)
        Me.Label6.Name = "Label6"
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "DFM Rule Set ID"
        '
        'lblSelectedDFMRuleSetID
        '
        Me.lblSelectedDFMRuleSetID.Location = New System.Drawing.Point(110, 144)
        Me.lblSelectedDFMRuleSetID.Name = "lblSelectedDFMRuleSetID"
        Me.lblSelectedDFMRuleSetID.Size = New System.Drawing.Size(300, 13)
        Me.lblSelectedDFMRuleSetID.TabIndex = 11
        '
        'OK_Button
        '
        Me.OK_Button.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OK_Button.Location = New System.Drawing.Point(343, 175)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 12
        Me.OK_Button.Text = "OK"
        '
        'EZPCBQuoteAboutBox
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.OK_Button
        Me.ClientSize = New System.Drawing.Size(422, 210)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblFullAssemblyName)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblEditorName)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblVMEZVersionNumber)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblSelectedPCBVendorName)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblSelectedDFMRuleSetName)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lblSelectedDFMRuleSetID)
        Me.Controls.Add(Me.OK_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EZPCBQuoteAboutBox"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "About Smart DFM"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblFullAssemblyName As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblEditorName As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblVMEZVersionNumber As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblSelectedPCBVendorName As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblSelectedDFMRuleSetName As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblSelectedDFMRuleSetID As System.Windows.Forms.Label
    Friend WithEvents OK_Button As System.Windows.Forms.Button

End Class
