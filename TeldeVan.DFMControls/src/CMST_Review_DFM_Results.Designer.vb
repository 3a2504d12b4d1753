<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CMST_Review_DFM_Results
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblReviewDFMResults_Details = New System.Windows.Forms.Label()
        Me.lblReviewDFMResults_Header = New System.Windows.Forms.Label()
        Me.btnReviewDFMReport = New System.Windows.Forms.Button()
        Me.btnRerunDFMCheck = New System.Windows.Forms.Button()
        Me.btnGetAQuote = New System.Windows.Forms.Button()
        Me.btnSaveData = New System.Windows.Forms.Button()
        Me.grpWhatDoYouWantToDoNext = New System.Windows.Forms.GroupBox()
        Me.btnStartNewJob = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.grpWhatDoYouWantToDoNext.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel1.Controls.Add(Me.lblReviewDFMResults_Details)
        Me.Panel1.Controls.Add(Me.lblReviewDFMResults_Header)
        Me.Panel1.Location = New System.Drawing.Point(12, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(345, 75)
        Me.Panel1.TabIndex = 49
        '
        'lblReviewDFMResults_Details
        '
        Me.lblReviewDFMResults_Details.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReviewDFMResults_Details.ForeColor = System.Drawing.Color.DarkRed
        Me.lblReviewDFMResults_Details.Location = New System.Drawing.Point(14, 33)
        Me.lblReviewDFMResults_Details.Name = "lblReviewDFMResults_Details"
        Me.lblReviewDFMResults_Details.Size = New System.Drawing.Size(305, 30)
        Me.lblReviewDFMResults_Details.TabIndex = 6
        Me.lblReviewDFMResults_Details.Text = "All DFM Rules passed."
        Me.lblReviewDFMResults_Details.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblReviewDFMResults_Header
        '
        Me.lblReviewDFMResults_Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblReviewDFMResults_Header.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReviewDFMResults_Header.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblReviewDFMResults_Header.Location = New System.Drawing.Point(0, 0)
        Me.lblReviewDFMResults_Header.Name = "lblReviewDFMResults_Header"
        Me.lblReviewDFMResults_Header.Size = New System.Drawing.Size(345, 33)
        Me.lblReviewDFMResults_Header.TabIndex = 2
        Me.lblReviewDFMResults_Header.Text = "The DFM Review has been completed."
        Me.lblReviewDFMResults_Header.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnReviewDFMReport
        '
        Me.btnReviewDFMReport.Location = New System.Drawing.Point(6, 19)
        Me.btnReviewDFMReport.Name = "btnReviewDFMReport"
        Me.btnReviewDFMReport.Size = New System.Drawing.Size(118, 23)
        Me.btnReviewDFMReport.TabIndex = 3
        Me.btnReviewDFMReport.Text = "Review DFM Report"
        Me.btnReviewDFMReport.UseVisualStyleBackColor = True
        '
        'btnRerunDFMCheck
        '
        Me.btnRerunDFMCheck.Location = New System.Drawing.Point(134, 19)
        Me.btnRerunDFMCheck.Name = "btnRerunDFMCheck"
        Me.btnRerunDFMCheck.Size = New System.Drawing.Size(111, 23)
        Me.btnRerunDFMCheck.TabIndex = 4
        Me.btnRerunDFMCheck.Text = "Rerun DFM Check"
        Me.btnRerunDFMCheck.UseVisualStyleBackColor = True
        '
        'btnGetAQuote
        '
        Me.btnGetAQuote.Location = New System.Drawing.Point(134, 58)
        Me.btnGetAQuote.Name = "btnGetAQuote"
        Me.btnGetAQuote.Size = New System.Drawing.Size(111, 23)
        Me.btnGetAQuote.TabIndex = 0
        Me.btnGetAQuote.Text = "Get a Quote"
        Me.btnGetAQuote.UseVisualStyleBackColor = True
        '
        'btnSaveData
        '
        Me.btnSaveData.Location = New System.Drawing.Point(6, 58)
        Me.btnSaveData.Name = "btnSaveData"
        Me.btnSaveData.Size = New System.Drawing.Size(118, 23)
        Me.btnSaveData.TabIndex = 5
        Me.btnSaveData.Text = "Save Data"
        Me.btnSaveData.UseVisualStyleBackColor = True
        '
        'grpWhatDoYouWantToDoNext
        '
        Me.grpWhatDoYouWantToDoNext.Controls.Add(Me.btnStartNewJob)
        Me.grpWhatDoYouWantToDoNext.Controls.Add(Me.btnReviewDFMReport)
        Me.grpWhatDoYouWantToDoNext.Controls.Add(Me.btnRerunDFMCheck)
        Me.grpWhatDoYouWantToDoNext.Controls.Add(Me.btnGetAQuote)
        Me.grpWhatDoYouWantToDoNext.Controls.Add(Me.btnSaveData)
        Me.grpWhatDoYouWantToDoNext.Location = New System.Drawing.Point(12, 85)
        Me.grpWhatDoYouWantToDoNext.Name = "grpWhatDoYouWantToDoNext"
        Me.grpWhatDoYouWantToDoNext.Size = New System.Drawing.Size(354, 94)
        Me.grpWhatDoYouWantToDoNext.TabIndex = 0
        Me.grpWhatDoYouWantToDoNext.TabStop = False
        Me.grpWhatDoYouWantToDoNext.Text = "What Do You Want To Do Next?"
        '
        'btnStartNewJob
        '
        Me.btnStartNewJob.Location = New System.Drawing.Point(255, 19)
        Me.btnStartNewJob.Name = "btnStartNewJob"
        Me.btnStartNewJob.Size = New System.Drawing.Size(90, 23)
        Me.btnStartNewJob.TabIndex = 8
        Me.btnStartNewJob.Text = "Start New Job"
        Me.btnStartNewJob.UseVisualStyleBackColor = True
        '
        'CMST_Review_DFM_Results
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.grpWhatDoYouWantToDoNext)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "CMST_Review_DFM_Results"
        Me.Tag = "Common.Standard"
        Me.Panel1.ResumeLayout(False)
        Me.grpWhatDoYouWantToDoNext.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblReviewDFMResults_Details As System.Windows.Forms.Label
    Friend WithEvents lblReviewDFMResults_Header As System.Windows.Forms.Label
    Friend WithEvents btnReviewDFMReport As System.Windows.Forms.Button
    Friend WithEvents btnRerunDFMCheck As System.Windows.Forms.Button
    Friend WithEvents btnGetAQuote As System.Windows.Forms.Button
    Friend WithEvents btnSaveData As System.Windows.Forms.Button
    Friend WithEvents grpWhatDoYouWantToDoNext As System.Windows.Forms.GroupBox
    Friend WithEvents btnStartNewJob As System.Windows.Forms.Button

End Class
