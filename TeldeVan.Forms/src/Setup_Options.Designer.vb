<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Setup_Options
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkAutoSaveEZPCBQuoteFile = New System.Windows.Forms.CheckBox
        Me.chkAutoLoadLastLoadedEZPCBQuoteFile = New System.Windows.Forms.CheckBox
        Me.chkAutoCorrectDrillVoids = New System.Windows.Forms.CheckBox
        Me.chkAutomaticallyMaximizeQuoteWindow = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.optAutomatic = New System.Windows.Forms.RadioButton
        Me.optManual = New System.Windows.Forms.RadioButton
        Me.optAnalyzeMyDesign = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboStopAfter = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.nudStopAfterXErrors = New System.Windows.Forms.NumericUpDown
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.nudStopAfterXErrors, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkAutoSaveEZPCBQuoteFile)
        Me.GroupBox1.Controls.Add(Me.chkAutoLoadLastLoadedEZPCBQuoteFile)
        Me.GroupBox1.Controls.Add(Me.chkAutoCorrectDrillVoids)
        Me.GroupBox1.Controls.Add(Me.chkAutomaticallyMaximizeQuoteWindow)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(360, 116)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Quote Files and Windows"
        '
        'chkAutoSaveEZPCBQuoteFile
        '
        Me.chkAutoSaveEZPCBQuoteFile.AutoSize = True
        Me.chkAutoSaveEZPCBQuoteFile.Location = New System.Drawing.Point(10, 20)
        Me.chkAutoSaveEZPCBQuoteFile.Name = "chkAutoSaveEZPCBQuoteFile"
        Me.chkAutoSaveEZPCBQuoteFile.Size = New System.Drawing.Size(190, 17)
        Me.chkAutoSaveEZPCBQuoteFile.TabIndex = 0
        Me.chkAutoSaveEZPCBQuoteFile.Text = "Automatically save the quote file"
        Me.chkAutoSaveEZPCBQuoteFile.UseVisualStyleBackColor = True
        '
        'chkAutoLoadLastLoadedEZPCBQuoteFile
        '
        Me.chkAutoLoadLastLoadedEZPCBQuoteFile.AutoSize = True
        Me.chkAutoLoadLastLoadedEZPCBQuoteFile.Location = New System.Drawing.Point(10, 43)
        Me.chkAutoLoadLastLoadedEZPCBQuoteFile.Name = "chkAutoLoadLastLoadedEZPCBQuoteFile"
        Me.chkAutoLoadLastLoadedEZPCBQuoteFile.Size = New System.Drawing.Size(250, 17)
        Me.chkAutoLoadLastLoadedEZPCBQuoteFile.TabIndex = 1
        Me.chkAutoLoadLastLoadedEZPCBQuoteFile.Text = "Load the last loaded quote file at start-up"
        Me.chkAutoLoadLastLoadedEZPCBQuoteFile.UseVisualStyleBackColor = True
        '
        'chkAutoCorrectDrillVoids
        '
        Me.chkAutoCorrectDrillVoids.AutoSize = True
        Me.chkAutoCorrectDrillVoids.Location = New System.Drawing.Point(10, 66)
        Me.chkAutoCorrectDrillVoids.Name = "chkAutoCorrectDrillVoids"
        Me.chkAutoCorrectDrillVoids.Size = New System.Drawing.Size(190, 17)
        Me.chkAutoCorrectDrillVoids.TabIndex = 2
        Me.chkAutoCorrectDrillVoids.Text = "Automatically correct drill voids"
        Me.chkAutoCorrectDrillVoids.UseVisualStyleBackColor = True
        '
        'chkAutomaticallyMaximizeQuoteWindow
        '
        Me.chkAutomaticallyMaximizeQuoteWindow.AutoSize = True
        Me.chkAutomaticallyMaximizeQuoteWindow.Location = New System.Drawing.Point(10, 89)
        Me.chkAutomaticallyMaximizeQuoteWindow.Name = "chkAutomaticallyMaximizeQuoteWindow"
        Me.chkAutomaticallyMaximizeQuoteWindow.Size = New System.Drawing.Size(240, 17)
        Me.chkAutomaticallyMaximizeQuoteWindow.TabIndex = 3
        Me.chkAutomaticallyMaximizeQuoteWindow.Text = "Automatically maximize the quote window"
        Me.chkAutomaticallyMaximizeQuoteWindow.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.optAutomatic)
        Me.GroupBox2.Controls.Add(Me.optManual)
        Me.GroupBox2.Controls.Add(Me.optAnalyzeMyDesign)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.cboStopAfter)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.nudStopAfterXErrors)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 134)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(360, 128)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "DFM Flow"
        '
        'optAutomatic
        '
        Me.optAutomatic.AutoSize = True
        Me.optAutomatic.Location = New System.Drawing.Point(10, 20)
        Me.optAutomatic.Name = "optAutomatic"
        Me.optAutomatic.Size = New System.Drawing.Size(72, 17)
        Me.optAutomatic.TabIndex = 0
        Me.optAutomatic.Text = "Automatic"
        Me.optAutomatic.UseVisualStyleBackColor = True
        '
        'optManual
        '
        Me.optManual.AutoSize = True
        Me.optManual.Location = New System.Drawing.Point(10, 43)
        Me.optManual.Name = "optManual"
        Me.optManual.Size = New System.Drawing.Size(60, 17)
        Me.optManual.TabIndex = 1
        Me.optManual.Text = "Manual"
        Me.optManual.UseVisualStyleBackColor = True
        '
        'optAnalyzeMyDesign
        '
        Me.optAnalyzeMyDesign.AutoSize = True
        Me.optAnalyzeMyDesign.Location = New System.Drawing.Point(10, 66)
        Me.optAnalyzeMyDesign.Name = "optAnalyzeMyDesign"
        Me.optAnalyzeMyDesign.Size = New System.Drawing.Size(184, 17)
        Me.optAnalyzeMyDesign.TabIndex = 2
        Me.optAnalyzeMyDesign.Text = "Analyze Design and Report Errors"
        Me.optAnalyzeMyDesign.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(180, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Stop After"
        '
        'cboStopAfter
        '
        Me.cboStopAfter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStopAfter.DropDownWidth = 250
        Me.cboStopAfter.FormattingEnabled = True
        Me.cboStopAfter.Location = New System.Drawing.Point(180, 37)
        Me.cboStopAfter.MaxDropDownItems = 30
        Me.cboStopAfter.Name = "cboStopAfter"
        Me.cboStopAfter.Size = New System.Drawing.Size(172, 21)
        Me.cboStopAfter.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 100)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(150, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Stop after this many errors"
        '
        'nudStopAfterXErrors
        '
        Me.nudStopAfterXErrors.Location = New System.Drawing.Point(180, 98)
        Me.nudStopAfterXErrors.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudStopAfterXErrors.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudStopAfterXErrors.Name = "nudStopAfterXErrors"
        Me.nudStopAfterXErrors.Size = New System.Drawing.Size(80, 20)
        Me.nudStopAfterXErrors.TabIndex = 6
        Me.nudStopAfterXErrors.Value = New Decimal(New Integer() {5000, 0, 0, 0})
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK_Button.Location = New System.Drawing.Point(232, 272)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 2
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(305, 272)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 3
        Me.Cancel_Button.Text = "Cancel"
        '
        'Setup_Options
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(384, 307)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.Cancel_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Setup_Options"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.nudStopAfterXErrors, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkAutoSaveEZPCBQuoteFile As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutoLoadLastLoadedEZPCBQuoteFile As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutoCorrectDrillVoids As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutomaticallyMaximizeQuoteWindow As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents optAutomatic As System.Windows.Forms.RadioButton
    Friend WithEvents optManual As System.Windows.Forms.RadioButton
    Friend WithEvents optAnalyzeMyDesign As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboStopAfter As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents nudStopAfterXErrors As System.Windows.Forms.NumericUpDown
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button

End Class
