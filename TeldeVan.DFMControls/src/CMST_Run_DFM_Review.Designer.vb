<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CMST_Run_DFM_Review
    Inherits DFMUserControl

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CMST_Run_DFM_Review))
        Me.btnStart = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblStatusBottom = New System.Windows.Forms.Label()
        Me.lblCurrentlyVerifying = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.grpDFMRulesToVerify = New System.Windows.Forms.GroupBox()
        Me.tvDFMRulesToVerify = New System.Windows.Forms.TreeView()
        Me.imglstStatus = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1.SuspendLayout()
        Me.grpDFMRulesToVerify.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnStart
        '
        Me.btnStart.Location = New System.Drawing.Point(283, 99)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(75, 23)
        Me.btnStart.TabIndex = 52
        Me.btnStart.Text = "Start"
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(25, 109)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(94, 13)
        Me.Label1.TabIndex = 51
        Me.Label1.Text = "Currently Verifying:"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(283, 128)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 47
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblStatusBottom
        '
        Me.lblStatusBottom.ImageIndex = 0
        Me.lblStatusBottom.Location = New System.Drawing.Point(249, 128)
        Me.lblStatusBottom.Name = "lblStatusBottom"
        Me.lblStatusBottom.Size = New System.Drawing.Size(22, 22)
        Me.lblStatusBottom.TabIndex = 50
        '
        'lblCurrentlyVerifying
        '
        Me.lblCurrentlyVerifying.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblCurrentlyVerifying.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCurrentlyVerifying.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCurrentlyVerifying.Location = New System.Drawing.Point(25, 128)
        Me.lblCurrentlyVerifying.Name = "lblCurrentlyVerifying"
        Me.lblCurrentlyVerifying.Size = New System.Drawing.Size(218, 23)
        Me.lblCurrentlyVerifying.TabIndex = 49
        Me.lblCurrentlyVerifying.Text = "Click on ""Start"" to begin"
        Me.lblCurrentlyVerifying.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel1.Controls.Add(Me.Label27)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Location = New System.Drawing.Point(25, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(333, 75)
        Me.Panel1.TabIndex = 48
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.DarkRed
        Me.Label27.Location = New System.Drawing.Point(14, 33)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(305, 30)
        Me.Label27.TabIndex = 6
        Me.Label27.Text = "Caution" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Clicking on ""Cancel"" will invalidate your Quote."
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(333, 33)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Please wait while DFM Results are verified."
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpDFMRulesToVerify
        '
        Me.grpDFMRulesToVerify.Controls.Add(Me.tvDFMRulesToVerify)
        Me.grpDFMRulesToVerify.Location = New System.Drawing.Point(25, 165)
        Me.grpDFMRulesToVerify.Name = "grpDFMRulesToVerify"
        Me.grpDFMRulesToVerify.Size = New System.Drawing.Size(333, 145)
        Me.grpDFMRulesToVerify.TabIndex = 53
        Me.grpDFMRulesToVerify.TabStop = False
        Me.grpDFMRulesToVerify.Text = "DFM Rules To Verify"
        '
        'tvDFMRulesToVerify
        '
        Me.tvDFMRulesToVerify.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvDFMRulesToVerify.ImageIndex = 0
        Me.tvDFMRulesToVerify.ImageList = Me.imglstStatus
        Me.tvDFMRulesToVerify.Location = New System.Drawing.Point(3, 16)
        Me.tvDFMRulesToVerify.Name = "tvDFMRulesToVerify"
        Me.tvDFMRulesToVerify.SelectedImageIndex = 0
        Me.tvDFMRulesToVerify.ShowLines = False
        Me.tvDFMRulesToVerify.Size = New System.Drawing.Size(327, 126)
        Me.tvDFMRulesToVerify.TabIndex = 0
        '
        'imglstStatus
        '
        Me.imglstStatus.ImageStream = CType(resources.GetObject("imglstStatus.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglstStatus.TransparentColor = System.Drawing.Color.Transparent
        Me.imglstStatus.Images.SetKeyName(0, "Check_OK.ico")
        Me.imglstStatus.Images.SetKeyName(1, "Question.ico")
        Me.imglstStatus.Images.SetKeyName(2, "Warning.ico")
        Me.imglstStatus.Images.SetKeyName(3, "Cross_Error.ico")
        '
        'CMST_Run_DFM_Review
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.grpDFMRulesToVerify)
        Me.Controls.Add(Me.btnStart)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblStatusBottom)
        Me.Controls.Add(Me.lblCurrentlyVerifying)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "CMST_Run_DFM_Review"
        Me.Tag = "Common.Standard"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.grpDFMRulesToVerify.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblStatusBottom As System.Windows.Forms.Label
    Friend WithEvents lblCurrentlyVerifying As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents grpDFMRulesToVerify As System.Windows.Forms.GroupBox
    Friend WithEvents tvDFMRulesToVerify As System.Windows.Forms.TreeView
    Friend WithEvents imglstStatus As System.Windows.Forms.ImageList

End Class
