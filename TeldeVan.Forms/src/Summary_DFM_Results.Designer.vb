<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Summary_DFM_Results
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Summary_DFM_Results))
        Me.lblDFMRulesTitle = New System.Windows.Forms.Label
        Me.pnlHeader = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.tvDFM = New System.Windows.Forms.TreeView
        Me.imglstFolders = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlDFMRulesWithErrorsOrWarnings = New System.Windows.Forms.Panel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblDFMRuleName = New System.Windows.Forms.Label
        Me.lblWarningCount = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblErrorCount = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.lblTotalWarningCount = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblTotalErrorCount = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.pnlHeader.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlDFMRulesWithErrorsOrWarnings.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblDFMRulesTitle
        '
        Me.lblDFMRulesTitle.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblDFMRulesTitle.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblDFMRulesTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDFMRulesTitle.Location = New System.Drawing.Point(0, 0)
        Me.lblDFMRulesTitle.Name = "lblDFMRulesTitle"
        Me.lblDFMRulesTitle.Size = New System.Drawing.Size(259, 25)
        Me.lblDFMRulesTitle.TabIndex = 1
        Me.lblDFMRulesTitle.Text = "DFM Rules"
        Me.lblDFMRulesTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlHeader
        '
        Me.pnlHeader.Controls.Add(Me.Label2)
        Me.pnlHeader.Controls.Add(Me.lblDFMRulesTitle)
        Me.pnlHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(560, 25)
        Me.pnlHeader.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(259, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(301, 25)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "DFM Results"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Panel1.Controls.Add(Me.tvDFM)
        Me.Panel1.Controls.Add(Me.pnlDFMRulesWithErrorsOrWarnings)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(10, 10, 10, 0)
        Me.Panel1.Size = New System.Drawing.Size(560, 500)
        Me.Panel1.TabIndex = 3
        '
        'tvDFM
        '
        Me.tvDFM.ImageIndex = 0
        Me.tvDFM.ImageList = Me.imglstFolders
        Me.tvDFM.Location = New System.Drawing.Point(10, 10)
        Me.tvDFM.Name = "tvDFM"
        Me.tvDFM.SelectedImageIndex = 0
        Me.tvDFM.ShowLines = False
        Me.tvDFM.ShowPlusMinus = False
        Me.tvDFM.ShowRootLines = False
        Me.tvDFM.Size = New System.Drawing.Size(269, 470)
        Me.tvDFM.TabIndex = 2
        '
        'imglstFolders
        '
        Me.imglstFolders.ImageStream = CType(resources.GetObject("imglstFolders.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglstFolders.TransparentColor = System.Drawing.Color.Transparent
        Me.imglstFolders.Images.SetKeyName(0, "Check_OK.ico")
        Me.imglstFolders.Images.SetKeyName(1, "Question.ico")
        Me.imglstFolders.Images.SetKeyName(2, "Warning.ico")
        Me.imglstFolders.Images.SetKeyName(3, "Cross_Error.ico")
        Me.imglstFolders.Images.SetKeyName(4, "ClosedFolder_OK.ico")
        Me.imglstFolders.Images.SetKeyName(5, "ClosedFolder_Question.ico")
        Me.imglstFolders.Images.SetKeyName(6, "ClosedFolder_Warning.ico")
        Me.imglstFolders.Images.SetKeyName(7, "ClosedFolder_Error.ico")
        Me.imglstFolders.Images.SetKeyName(8, "OpenFolder_OK.ico")
        Me.imglstFolders.Images.SetKeyName(9, "OpenFolder_Question.ico")
        Me.imglstFolders.Images.SetKeyName(10, "OpenFolder_Warning.ico")
        Me.imglstFolders.Images.SetKeyName(11, "OpenFolder_Error.ico")
        Me.imglstFolders.Images.SetKeyName(12, "Blank.ico")
        '
        'pnlDFMRulesWithErrorsOrWarnings
        '
        Me.pnlDFMRulesWithErrorsOrWarnings.AutoScroll = True
        Me.pnlDFMRulesWithErrorsOrWarnings.BackColor = System.Drawing.SystemColors.Control
        Me.pnlDFMRulesWithErrorsOrWarnings.Controls.Add(Me.GroupBox1)
        Me.pnlDFMRulesWithErrorsOrWarnings.Controls.Add(Me.lblTotalWarningCount)
        Me.pnlDFMRulesWithErrorsOrWarnings.Controls.Add(Me.Label5)
        Me.pnlDFMRulesWithErrorsOrWarnings.Controls.Add(Me.lblTotalErrorCount)
        Me.pnlDFMRulesWithErrorsOrWarnings.Controls.Add(Me.Label1)
        Me.pnlDFMRulesWithErrorsOrWarnings.Location = New System.Drawing.Point(290, 10)
        Me.pnlDFMRulesWithErrorsOrWarnings.Name = "pnlDFMRulesWithErrorsOrWarnings"
        Me.pnlDFMRulesWithErrorsOrWarnings.Size = New System.Drawing.Size(260, 470)
        Me.pnlDFMRulesWithErrorsOrWarnings.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblDFMRuleName)
        Me.GroupBox1.Controls.Add(Me.lblWarningCount)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.lblErrorCount)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 90)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(235, 135)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Selected DFM Rule"
        '
        'lblDFMRuleName
        '
        Me.lblDFMRuleName.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblDFMRuleName.Location = New System.Drawing.Point(6, 42)
        Me.lblDFMRuleName.Name = "lblDFMRuleName"
        Me.lblDFMRuleName.Size = New System.Drawing.Size(220, 23)
        Me.lblDFMRuleName.TabIndex = 6
        Me.lblDFMRuleName.Text = "No DFM Rule Selected"
        Me.lblDFMRuleName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblWarningCount
        '
        Me.lblWarningCount.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblWarningCount.Location = New System.Drawing.Point(125, 96)
        Me.lblWarningCount.Name = "lblWarningCount"
        Me.lblWarningCount.Size = New System.Drawing.Size(104, 23)
        Me.lblWarningCount.TabIndex = 7
        Me.lblWarningCount.Text = "N/A"
        Me.lblWarningCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(125, 77)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(78, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Warning Count"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 25)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(86, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "DFM Rule Name"
        '
        'lblErrorCount
        '
        Me.lblErrorCount.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblErrorCount.Location = New System.Drawing.Point(6, 96)
        Me.lblErrorCount.Name = "lblErrorCount"
        Me.lblErrorCount.Size = New System.Drawing.Size(104, 23)
        Me.lblErrorCount.TabIndex = 5
        Me.lblErrorCount.Text = "N/A"
        Me.lblErrorCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 77)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(60, 13)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "Error Count"
        '
        'lblTotalWarningCount
        '
        Me.lblTotalWarningCount.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblTotalWarningCount.Location = New System.Drawing.Point(137, 42)
        Me.lblTotalWarningCount.Name = "lblTotalWarningCount"
        Me.lblTotalWarningCount.Size = New System.Drawing.Size(104, 23)
        Me.lblTotalWarningCount.TabIndex = 3
        Me.lblTotalWarningCount.Text = "0"
        Me.lblTotalWarningCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(137, 23)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(105, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Total Warning Count"
        '
        'lblTotalErrorCount
        '
        Me.lblTotalErrorCount.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblTotalErrorCount.Location = New System.Drawing.Point(18, 42)
        Me.lblTotalErrorCount.Name = "lblTotalErrorCount"
        Me.lblTotalErrorCount.Size = New System.Drawing.Size(104, 23)
        Me.lblTotalErrorCount.TabIndex = 1
        Me.lblTotalErrorCount.Text = "0"
        Me.lblTotalErrorCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(87, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Total Error Count"
        '
        'Summary_DFM_Results
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlHeader)
        Me.Name = "Summary_DFM_Results"
        Me.Size = New System.Drawing.Size(560, 525)
        Me.pnlHeader.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.pnlDFMRulesWithErrorsOrWarnings.ResumeLayout(False)
        Me.pnlDFMRulesWithErrorsOrWarnings.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblDFMRulesTitle As System.Windows.Forms.Label
    Friend WithEvents pnlHeader As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pnlDFMRulesWithErrorsOrWarnings As System.Windows.Forms.Panel
    Friend WithEvents tvDFM As System.Windows.Forms.TreeView
    Friend WithEvents lblTotalErrorCount As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblTotalWarningCount As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents imglstFolders As System.Windows.Forms.ImageList
    Friend WithEvents lblWarningCount As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblErrorCount As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblDFMRuleName As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label

End Class
