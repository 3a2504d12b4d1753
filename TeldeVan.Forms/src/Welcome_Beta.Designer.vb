<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Welcome_Beta
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pnlStep1 = New System.Windows.Forms.Panel()
        Me.lnkStep1_WhatsThis = New System.Windows.Forms.LinkLabel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cboStopAfter = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.optAnalyzeMyDesign = New System.Windows.Forms.RadioButton()
        Me.optManual = New System.Windows.Forms.RadioButton()
        Me.optAutomatic = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboSelectedDFMRuleSet = New System.Windows.Forms.ComboBox()
        Me.lnkHelpMeChoose_DFMRuleSet = New System.Windows.Forms.LinkLabel()
        Me.pnlStep3 = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.pnlStep2 = New System.Windows.Forms.Panel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lnkHelpMeChoose_PCBSource = New System.Windows.Forms.LinkLabel()
        Me.cboSelectedPCBSource = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.pnlVendorBanner = New System.Windows.Forms.Panel()
        Me.lblWelcomeMessage = New System.Windows.Forms.Label()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.pnlStep1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.pnlStep3.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Me.pnlStep2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(19, 62)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(119, 13)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Selected DFM Rule Set"
        '
        'pnlStep1
        '
        Me.pnlStep1.Controls.Add(Me.lnkStep1_WhatsThis)
        Me.pnlStep1.Controls.Add(Me.GroupBox1)
        Me.pnlStep1.Controls.Add(Me.Label1)
        Me.pnlStep1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlStep1.Location = New System.Drawing.Point(0, 0)
        Me.pnlStep1.Name = "pnlStep1"
        Me.pnlStep1.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlStep1.Size = New System.Drawing.Size(287, 130)
        Me.pnlStep1.TabIndex = 0
        '
        'lnkStep1_WhatsThis
        '
        Me.lnkStep1_WhatsThis.AutoSize = True
        Me.lnkStep1_WhatsThis.Location = New System.Drawing.Point(70, 12)
        Me.lnkStep1_WhatsThis.Name = "lnkStep1_WhatsThis"
        Me.lnkStep1_WhatsThis.Size = New System.Drawing.Size(69, 13)
        Me.lnkStep1_WhatsThis.TabIndex = 2
        Me.lnkStep1_WhatsThis.TabStop = True
        Me.lnkStep1_WhatsThis.Text = "What's This?"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cboStopAfter)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.optAnalyzeMyDesign)
        Me.GroupBox1.Controls.Add(Me.optManual)
        Me.GroupBox1.Controls.Add(Me.optAutomatic)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(5, 29)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(277, 96)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Select Smart DFM Flow"
        '
        'cboStopAfter
        '
        Me.cboStopAfter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStopAfter.DropDownWidth = 250
        Me.cboStopAfter.FormattingEnabled = True
        Me.cboStopAfter.Location = New System.Drawing.Point(87, 38)
        Me.cboStopAfter.MaxDropDownItems = 30
        Me.cboStopAfter.Name = "cboStopAfter"
        Me.cboStopAfter.Size = New System.Drawing.Size(172, 21)
        Me.cboStopAfter.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(84, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Stop After"
        '
        'optAnalyzeMyDesign
        '
        Me.optAnalyzeMyDesign.AutoSize = True
        Me.optAnalyzeMyDesign.Location = New System.Drawing.Point(6, 76)
        Me.optAnalyzeMyDesign.Name = "optAnalyzeMyDesign"
        Me.optAnalyzeMyDesign.Size = New System.Drawing.Size(184, 17)
        Me.optAnalyzeMyDesign.TabIndex = 2
        Me.optAnalyzeMyDesign.TabStop = True
        Me.optAnalyzeMyDesign.Text = "Analyze Design and Report Errors"
        Me.optAnalyzeMyDesign.UseVisualStyleBackColor = True
        '
        'optManual
        '
        Me.optManual.AutoSize = True
        Me.optManual.Location = New System.Drawing.Point(6, 54)
        Me.optManual.Name = "optManual"
        Me.optManual.Size = New System.Drawing.Size(60, 17)
        Me.optManual.TabIndex = 1
        Me.optManual.TabStop = True
        Me.optManual.Text = "Manual"
        Me.optManual.UseVisualStyleBackColor = True
        '
        'optAutomatic
        '
        Me.optAutomatic.AutoSize = True
        Me.optAutomatic.Location = New System.Drawing.Point(6, 19)
        Me.optAutomatic.Name = "optAutomatic"
        Me.optAutomatic.Size = New System.Drawing.Size(72, 17)
        Me.optAutomatic.TabIndex = 0
        Me.optAutomatic.TabStop = True
        Me.optAutomatic.Text = "Automatic"
        Me.optAutomatic.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(5, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(277, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Step 1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(5, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(277, 24)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Step 2"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboSelectedDFMRuleSet
        '
        Me.cboSelectedDFMRuleSet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSelectedDFMRuleSet.FormattingEnabled = True
        Me.cboSelectedDFMRuleSet.Location = New System.Drawing.Point(19, 80)
        Me.cboSelectedDFMRuleSet.Name = "cboSelectedDFMRuleSet"
        Me.cboSelectedDFMRuleSet.Size = New System.Drawing.Size(138, 21)
        Me.cboSelectedDFMRuleSet.TabIndex = 12
        '
        'lnkHelpMeChoose_DFMRuleSet
        '
        Me.lnkHelpMeChoose_DFMRuleSet.AutoSize = True
        Me.lnkHelpMeChoose_DFMRuleSet.Location = New System.Drawing.Point(163, 83)
        Me.lnkHelpMeChoose_DFMRuleSet.Name = "lnkHelpMeChoose_DFMRuleSet"
        Me.lnkHelpMeChoose_DFMRuleSet.Size = New System.Drawing.Size(86, 13)
        Me.lnkHelpMeChoose_DFMRuleSet.TabIndex = 13
        Me.lnkHelpMeChoose_DFMRuleSet.TabStop = True
        Me.lnkHelpMeChoose_DFMRuleSet.Text = "Help Me Choose"
        '
        'pnlStep3
        '
        Me.pnlStep3.Controls.Add(Me.Label7)
        Me.pnlStep3.Controls.Add(Me.Label5)
        Me.pnlStep3.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlStep3.Location = New System.Drawing.Point(0, 271)
        Me.pnlStep3.Name = "pnlStep3"
        Me.pnlStep3.Size = New System.Drawing.Size(287, 45)
        Me.pnlStep3.TabIndex = 13
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(3, 24)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(259, 13)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "Click Start to run Smart DFM and get an instant quote"
        '
        'Label5
        '
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(287, 24)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Step 3"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlMain
        '
        Me.pnlMain.AutoScroll = True
        Me.pnlMain.Controls.Add(Me.pnlStep3)
        Me.pnlMain.Controls.Add(Me.pnlStep2)
        Me.pnlMain.Controls.Add(Me.pnlStep1)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 42)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(287, 366)
        Me.pnlMain.TabIndex = 5
        '
        'pnlStep2
        '
        Me.pnlStep2.Controls.Add(Me.GroupBox2)
        Me.pnlStep2.Controls.Add(Me.Label6)
        Me.pnlStep2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlStep2.Location = New System.Drawing.Point(0, 130)
        Me.pnlStep2.Name = "pnlStep2"
        Me.pnlStep2.Padding = New System.Windows.Forms.Padding(5, 0, 5, 5)
        Me.pnlStep2.Size = New System.Drawing.Size(287, 141)
        Me.pnlStep2.TabIndex = 2
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lnkHelpMeChoose_PCBSource)
        Me.GroupBox2.Controls.Add(Me.cboSelectedPCBSource)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.lnkHelpMeChoose_DFMRuleSet)
        Me.GroupBox2.Controls.Add(Me.cboSelectedDFMRuleSet)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(5, 24)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(277, 112)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Choose PCB Source and select DFM Rule Set"
        '
        'lnkHelpMeChoose_PCBSource
        '
        Me.lnkHelpMeChoose_PCBSource.AutoSize = True
        Me.lnkHelpMeChoose_PCBSource.Location = New System.Drawing.Point(163, 41)
        Me.lnkHelpMeChoose_PCBSource.Name = "lnkHelpMeChoose_PCBSource"
        Me.lnkHelpMeChoose_PCBSource.Size = New System.Drawing.Size(86, 13)
        Me.lnkHelpMeChoose_PCBSource.TabIndex = 16
        Me.lnkHelpMeChoose_PCBSource.TabStop = True
        Me.lnkHelpMeChoose_PCBSource.Text = "Help Me Choose"
        '
        'cboSelectedPCBSource
        '
        Me.cboSelectedPCBSource.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSelectedPCBSource.FormattingEnabled = True
        Me.cboSelectedPCBSource.Location = New System.Drawing.Point(19, 38)
        Me.cboSelectedPCBSource.Name = "cboSelectedPCBSource"
        Me.cboSelectedPCBSource.Size = New System.Drawing.Size(138, 21)
        Me.cboSelectedPCBSource.TabIndex = 15
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(19, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 13)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "Selected PCB Source"
        '
        'pnlVendorBanner
        '
        Me.pnlVendorBanner.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlVendorBanner.Location = New System.Drawing.Point(287, 42)
        Me.pnlVendorBanner.Name = "pnlVendorBanner"
        Me.pnlVendorBanner.Size = New System.Drawing.Size(93, 366)
        Me.pnlVendorBanner.TabIndex = 4
        '
        'lblWelcomeMessage
        '
        Me.lblWelcomeMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblWelcomeMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWelcomeMessage.Location = New System.Drawing.Point(0, 0)
        Me.lblWelcomeMessage.Name = "lblWelcomeMessage"
        Me.lblWelcomeMessage.Size = New System.Drawing.Size(380, 42)
        Me.lblWelcomeMessage.TabIndex = 0
        Me.lblWelcomeMessage.Text = "Welcome"
        Me.lblWelcomeMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.lblWelcomeMessage)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(380, 42)
        Me.pnlTop.TabIndex = 3
        '
        'Welcome_Beta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlVendorBanner)
        Me.Controls.Add(Me.pnlTop)
        Me.Name = "Welcome_Beta"
        Me.Size = New System.Drawing.Size(380, 408)
        Me.pnlStep1.ResumeLayout(False)
        Me.pnlStep1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.pnlStep3.ResumeLayout(False)
        Me.pnlStep3.PerformLayout()
        Me.pnlMain.ResumeLayout(False)
        Me.pnlStep2.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.pnlTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents pnlStep1 As System.Windows.Forms.Panel
    Friend WithEvents lnkStep1_WhatsThis As System.Windows.Forms.LinkLabel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cboStopAfter As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents optAnalyzeMyDesign As System.Windows.Forms.RadioButton
    Friend WithEvents optManual As System.Windows.Forms.RadioButton
    Friend WithEvents optAutomatic As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cboSelectedDFMRuleSet As System.Windows.Forms.ComboBox
    Friend WithEvents lnkHelpMeChoose_DFMRuleSet As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlStep3 As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents pnlStep2 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents pnlVendorBanner As System.Windows.Forms.Panel
    Friend WithEvents lblWelcomeMessage As System.Windows.Forms.Label
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents lnkHelpMeChoose_PCBSource As System.Windows.Forms.LinkLabel
    Friend WithEvents cboSelectedPCBSource As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label

End Class
