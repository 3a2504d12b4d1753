<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AMEU_Select_Specs
    Inherits TeldeVan.DFMControls.DFMUserControl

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
        Me.opt1LayerCopperOnTopWithMask = New System.Windows.Forms.RadioButton()
        Me.grpMyPCBContains = New System.Windows.Forms.GroupBox()
        Me.chkNonPlatedInternalRouts = New System.Windows.Forms.CheckBox()
        Me.chkPlatedInternalRouts = New System.Windows.Forms.CheckBox()
        Me.chkNonPlatedThroughHoles = New System.Windows.Forms.CheckBox()
        Me.chkPlatedThroughHoles = New System.Windows.Forms.CheckBox()
        Me.opt10LayerWithMask = New System.Windows.Forms.RadioButton()
        Me.opt6LayerWithMask = New System.Windows.Forms.RadioButton()
        Me.opt1LayerCopperOnBottomWithMask = New System.Windows.Forms.RadioButton()
        Me.grpPCBWithMask = New System.Windows.Forms.GroupBox()
        Me.opt2LayerWithMask = New System.Windows.Forms.RadioButton()
        Me.opt8LayerWithMask = New System.Windows.Forms.RadioButton()
        Me.opt4LayerWithMask = New System.Windows.Forms.RadioButton()
        Me.opt1LayerCopperOnBottomWithoutMask = New System.Windows.Forms.RadioButton()
        Me.opt2LayerWithoutMask = New System.Windows.Forms.RadioButton()
        Me.opt1LayerCopperOnTopWithoutMask = New System.Windows.Forms.RadioButton()
        Me.grpPCBWithoutMask = New System.Windows.Forms.GroupBox()
        Me.grpMyPCBContains.SuspendLayout()
        Me.grpPCBWithMask.SuspendLayout()
        Me.grpPCBWithoutMask.SuspendLayout()
        Me.SuspendLayout()
        '
        'opt1LayerCopperOnTopWithMask
        '
        Me.opt1LayerCopperOnTopWithMask.AutoSize = True
        Me.opt1LayerCopperOnTopWithMask.Location = New System.Drawing.Point(15, 27)
        Me.opt1LayerCopperOnTopWithMask.Name = "opt1LayerCopperOnTopWithMask"
        Me.opt1LayerCopperOnTopWithMask.Size = New System.Drawing.Size(136, 17)
        Me.opt1LayerCopperOnTopWithMask.TabIndex = 18
        Me.opt1LayerCopperOnTopWithMask.TabStop = True
        Me.opt1LayerCopperOnTopWithMask.Tag = "LeitOn.Standard"
        Me.opt1LayerCopperOnTopWithMask.Text = "1 Layer Copper On Top"
        Me.opt1LayerCopperOnTopWithMask.UseVisualStyleBackColor = True
        '
        'grpMyPCBContains
        '
        Me.grpMyPCBContains.Controls.Add(Me.chkNonPlatedInternalRouts)
        Me.grpMyPCBContains.Controls.Add(Me.chkPlatedInternalRouts)
        Me.grpMyPCBContains.Controls.Add(Me.chkNonPlatedThroughHoles)
        Me.grpMyPCBContains.Controls.Add(Me.chkPlatedThroughHoles)
        Me.grpMyPCBContains.Location = New System.Drawing.Point(7, 183)
        Me.grpMyPCBContains.Name = "grpMyPCBContains"
        Me.grpMyPCBContains.Size = New System.Drawing.Size(367, 67)
        Me.grpMyPCBContains.TabIndex = 23
        Me.grpMyPCBContains.TabStop = False
        Me.grpMyPCBContains.Text = "My PCB Contains"
        '
        'chkNonPlatedInternalRouts
        '
        Me.chkNonPlatedInternalRouts.AutoSize = True
        Me.chkNonPlatedInternalRouts.Location = New System.Drawing.Point(202, 42)
        Me.chkNonPlatedInternalRouts.Name = "chkNonPlatedInternalRouts"
        Me.chkNonPlatedInternalRouts.Size = New System.Drawing.Size(148, 17)
        Me.chkNonPlatedInternalRouts.TabIndex = 3
        Me.chkNonPlatedInternalRouts.Text = "Non Plated Internal Routs"
        Me.chkNonPlatedInternalRouts.UseVisualStyleBackColor = True
        '
        'chkPlatedInternalRouts
        '
        Me.chkPlatedInternalRouts.AutoSize = True
        Me.chkPlatedInternalRouts.Location = New System.Drawing.Point(202, 19)
        Me.chkPlatedInternalRouts.Name = "chkPlatedInternalRouts"
        Me.chkPlatedInternalRouts.Size = New System.Drawing.Size(125, 17)
        Me.chkPlatedInternalRouts.TabIndex = 2
        Me.chkPlatedInternalRouts.Text = "Plated Internal Routs"
        Me.chkPlatedInternalRouts.UseVisualStyleBackColor = True
        '
        'chkNonPlatedThroughHoles
        '
        Me.chkNonPlatedThroughHoles.AutoSize = True
        Me.chkNonPlatedThroughHoles.Location = New System.Drawing.Point(15, 42)
        Me.chkNonPlatedThroughHoles.Name = "chkNonPlatedThroughHoles"
        Me.chkNonPlatedThroughHoles.Size = New System.Drawing.Size(152, 17)
        Me.chkNonPlatedThroughHoles.TabIndex = 1
        Me.chkNonPlatedThroughHoles.Text = "Non Plated Through Holes"
        Me.chkNonPlatedThroughHoles.UseVisualStyleBackColor = True
        '
        'chkPlatedThroughHoles
        '
        Me.chkPlatedThroughHoles.AutoSize = True
        Me.chkPlatedThroughHoles.Checked = True
        Me.chkPlatedThroughHoles.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPlatedThroughHoles.Location = New System.Drawing.Point(15, 19)
        Me.chkPlatedThroughHoles.Name = "chkPlatedThroughHoles"
        Me.chkPlatedThroughHoles.Size = New System.Drawing.Size(129, 17)
        Me.chkPlatedThroughHoles.TabIndex = 0
        Me.chkPlatedThroughHoles.Text = "Plated Through Holes"
        Me.chkPlatedThroughHoles.UseVisualStyleBackColor = True
        '
        'opt10LayerWithMask
        '
        Me.opt10LayerWithMask.AutoSize = True
        Me.opt10LayerWithMask.Location = New System.Drawing.Point(15, 147)
        Me.opt10LayerWithMask.Name = "opt10LayerWithMask"
        Me.opt10LayerWithMask.Size = New System.Drawing.Size(66, 17)
        Me.opt10LayerWithMask.TabIndex = 17
        Me.opt10LayerWithMask.TabStop = True
        Me.opt10LayerWithMask.Tag = "LeitOn.Standard"
        Me.opt10LayerWithMask.Text = "10 Layer"
        Me.opt10LayerWithMask.UseVisualStyleBackColor = True
        '
        'opt6LayerWithMask
        '
        Me.opt6LayerWithMask.AutoSize = True
        Me.opt6LayerWithMask.Location = New System.Drawing.Point(15, 107)
        Me.opt6LayerWithMask.Name = "opt6LayerWithMask"
        Me.opt6LayerWithMask.Size = New System.Drawing.Size(60, 17)
        Me.opt6LayerWithMask.TabIndex = 15
        Me.opt6LayerWithMask.TabStop = True
        Me.opt6LayerWithMask.Tag = "Sunstone Circuits.QuickTurn"
        Me.opt6LayerWithMask.Text = "6 Layer"
        Me.opt6LayerWithMask.UseVisualStyleBackColor = True
        '
        'opt1LayerCopperOnBottomWithMask
        '
        Me.opt1LayerCopperOnBottomWithMask.AutoSize = True
        Me.opt1LayerCopperOnBottomWithMask.Location = New System.Drawing.Point(14, 47)
        Me.opt1LayerCopperOnBottomWithMask.Name = "opt1LayerCopperOnBottomWithMask"
        Me.opt1LayerCopperOnBottomWithMask.Size = New System.Drawing.Size(150, 17)
        Me.opt1LayerCopperOnBottomWithMask.TabIndex = 19
        Me.opt1LayerCopperOnBottomWithMask.TabStop = True
        Me.opt1LayerCopperOnBottomWithMask.Tag = ""
        Me.opt1LayerCopperOnBottomWithMask.Text = "1 Layer Copper On Bottom"
        Me.opt1LayerCopperOnBottomWithMask.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.opt1LayerCopperOnBottomWithMask.UseVisualStyleBackColor = True
        '
        'grpPCBWithMask
        '
        Me.grpPCBWithMask.Controls.Add(Me.opt1LayerCopperOnBottomWithMask)
        Me.grpPCBWithMask.Controls.Add(Me.opt1LayerCopperOnTopWithMask)
        Me.grpPCBWithMask.Controls.Add(Me.opt10LayerWithMask)
        Me.grpPCBWithMask.Controls.Add(Me.opt6LayerWithMask)
        Me.grpPCBWithMask.Controls.Add(Me.opt2LayerWithMask)
        Me.grpPCBWithMask.Controls.Add(Me.opt8LayerWithMask)
        Me.grpPCBWithMask.Controls.Add(Me.opt4LayerWithMask)
        Me.grpPCBWithMask.Location = New System.Drawing.Point(194, 3)
        Me.grpPCBWithMask.Name = "grpPCBWithMask"
        Me.grpPCBWithMask.Size = New System.Drawing.Size(180, 174)
        Me.grpPCBWithMask.TabIndex = 22
        Me.grpPCBWithMask.TabStop = False
        Me.grpPCBWithMask.Text = "PCB With Mask"
        '
        'opt2LayerWithMask
        '
        Me.opt2LayerWithMask.AutoSize = True
        Me.opt2LayerWithMask.Checked = True
        Me.opt2LayerWithMask.Location = New System.Drawing.Point(15, 67)
        Me.opt2LayerWithMask.Name = "opt2LayerWithMask"
        Me.opt2LayerWithMask.Size = New System.Drawing.Size(60, 17)
        Me.opt2LayerWithMask.TabIndex = 13
        Me.opt2LayerWithMask.TabStop = True
        Me.opt2LayerWithMask.Tag = "Sunstone Circuits.QuickTurn"
        Me.opt2LayerWithMask.Text = "2 Layer"
        Me.opt2LayerWithMask.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.opt2LayerWithMask.UseVisualStyleBackColor = True
        '
        'opt8LayerWithMask
        '
        Me.opt8LayerWithMask.AutoSize = True
        Me.opt8LayerWithMask.Location = New System.Drawing.Point(15, 127)
        Me.opt8LayerWithMask.Name = "opt8LayerWithMask"
        Me.opt8LayerWithMask.Size = New System.Drawing.Size(60, 17)
        Me.opt8LayerWithMask.TabIndex = 16
        Me.opt8LayerWithMask.TabStop = True
        Me.opt8LayerWithMask.Tag = "Sunstone Circuits.QuickTurn"
        Me.opt8LayerWithMask.Text = "8 Layer"
        Me.opt8LayerWithMask.UseVisualStyleBackColor = True
        '
        'opt4LayerWithMask
        '
        Me.opt4LayerWithMask.AutoSize = True
        Me.opt4LayerWithMask.Location = New System.Drawing.Point(15, 87)
        Me.opt4LayerWithMask.Name = "opt4LayerWithMask"
        Me.opt4LayerWithMask.Size = New System.Drawing.Size(60, 17)
        Me.opt4LayerWithMask.TabIndex = 14
        Me.opt4LayerWithMask.TabStop = True
        Me.opt4LayerWithMask.Tag = "Sunstone Circuits.QuickTurn"
        Me.opt4LayerWithMask.Text = "4 Layer"
        Me.opt4LayerWithMask.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.opt4LayerWithMask.UseVisualStyleBackColor = True
        '
        'opt1LayerCopperOnBottomWithoutMask
        '
        Me.opt1LayerCopperOnBottomWithoutMask.AutoSize = True
        Me.opt1LayerCopperOnBottomWithoutMask.Location = New System.Drawing.Point(15, 47)
        Me.opt1LayerCopperOnBottomWithoutMask.Name = "opt1LayerCopperOnBottomWithoutMask"
        Me.opt1LayerCopperOnBottomWithoutMask.Size = New System.Drawing.Size(150, 17)
        Me.opt1LayerCopperOnBottomWithoutMask.TabIndex = 18
        Me.opt1LayerCopperOnBottomWithoutMask.TabStop = True
        Me.opt1LayerCopperOnBottomWithoutMask.Tag = ""
        Me.opt1LayerCopperOnBottomWithoutMask.Text = "1 Layer Copper On Bottom"
        Me.opt1LayerCopperOnBottomWithoutMask.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.opt1LayerCopperOnBottomWithoutMask.UseVisualStyleBackColor = True
        '
        'opt2LayerWithoutMask
        '
        Me.opt2LayerWithoutMask.AutoSize = True
        Me.opt2LayerWithoutMask.Location = New System.Drawing.Point(15, 67)
        Me.opt2LayerWithoutMask.Name = "opt2LayerWithoutMask"
        Me.opt2LayerWithoutMask.Size = New System.Drawing.Size(63, 17)
        Me.opt2LayerWithoutMask.TabIndex = 12
        Me.opt2LayerWithoutMask.TabStop = True
        Me.opt2LayerWithoutMask.Tag = ""
        Me.opt2LayerWithoutMask.Text = " 2 Layer"
        Me.opt2LayerWithoutMask.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.opt2LayerWithoutMask.UseVisualStyleBackColor = True
        '
        'opt1LayerCopperOnTopWithoutMask
        '
        Me.opt1LayerCopperOnTopWithoutMask.AutoSize = True
        Me.opt1LayerCopperOnTopWithoutMask.Location = New System.Drawing.Point(15, 27)
        Me.opt1LayerCopperOnTopWithoutMask.Name = "opt1LayerCopperOnTopWithoutMask"
        Me.opt1LayerCopperOnTopWithoutMask.Size = New System.Drawing.Size(136, 17)
        Me.opt1LayerCopperOnTopWithoutMask.TabIndex = 17
        Me.opt1LayerCopperOnTopWithoutMask.TabStop = True
        Me.opt1LayerCopperOnTopWithoutMask.Tag = ""
        Me.opt1LayerCopperOnTopWithoutMask.Text = "1 Layer Copper On Top"
        Me.opt1LayerCopperOnTopWithoutMask.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.opt1LayerCopperOnTopWithoutMask.UseVisualStyleBackColor = True
        '
        'grpPCBWithoutMask
        '
        Me.grpPCBWithoutMask.Controls.Add(Me.opt1LayerCopperOnBottomWithoutMask)
        Me.grpPCBWithoutMask.Controls.Add(Me.opt2LayerWithoutMask)
        Me.grpPCBWithoutMask.Controls.Add(Me.opt1LayerCopperOnTopWithoutMask)
        Me.grpPCBWithoutMask.Location = New System.Drawing.Point(7, 3)
        Me.grpPCBWithoutMask.Name = "grpPCBWithoutMask"
        Me.grpPCBWithoutMask.Size = New System.Drawing.Size(180, 174)
        Me.grpPCBWithoutMask.TabIndex = 21
        Me.grpPCBWithoutMask.TabStop = False
        Me.grpPCBWithoutMask.Text = "PCB Without Mask"
        '
        'AMEU_Select_Specs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.grpMyPCBContains)
        Me.Controls.Add(Me.grpPCBWithMask)
        Me.Controls.Add(Me.grpPCBWithoutMask)
        Me.Name = "AMEU_Select_Specs"
        Me.Tag = "All Manufacturers.Europe"
        Me.grpMyPCBContains.ResumeLayout(False)
        Me.grpMyPCBContains.PerformLayout()
        Me.grpPCBWithMask.ResumeLayout(False)
        Me.grpPCBWithMask.PerformLayout()
        Me.grpPCBWithoutMask.ResumeLayout(False)
        Me.grpPCBWithoutMask.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents opt1LayerCopperOnTopWithMask As System.Windows.Forms.RadioButton
    Friend WithEvents grpMyPCBContains As System.Windows.Forms.GroupBox
    Friend WithEvents chkNonPlatedInternalRouts As System.Windows.Forms.CheckBox
    Friend WithEvents chkPlatedInternalRouts As System.Windows.Forms.CheckBox
    Friend WithEvents chkNonPlatedThroughHoles As System.Windows.Forms.CheckBox
    Friend WithEvents chkPlatedThroughHoles As System.Windows.Forms.CheckBox
    Friend WithEvents opt10LayerWithMask As System.Windows.Forms.RadioButton
    Friend WithEvents opt6LayerWithMask As System.Windows.Forms.RadioButton
    Friend WithEvents opt1LayerCopperOnBottomWithMask As System.Windows.Forms.RadioButton
    Friend WithEvents grpPCBWithMask As System.Windows.Forms.GroupBox
    Friend WithEvents opt2LayerWithMask As System.Windows.Forms.RadioButton
    Friend WithEvents opt8LayerWithMask As System.Windows.Forms.RadioButton
    Friend WithEvents opt4LayerWithMask As System.Windows.Forms.RadioButton
    Friend WithEvents opt1LayerCopperOnBottomWithoutMask As System.Windows.Forms.RadioButton
    Friend WithEvents opt2LayerWithoutMask As System.Windows.Forms.RadioButton
    Friend WithEvents opt1LayerCopperOnTopWithoutMask As System.Windows.Forms.RadioButton
    Friend WithEvents grpPCBWithoutMask As System.Windows.Forms.GroupBox

End Class
