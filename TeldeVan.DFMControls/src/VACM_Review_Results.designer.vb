<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VACM_Review_Results
    Inherits TeldeVan.DFMControls.DFMUserControl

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
        Me.lblReviewDFMResults_Details = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button
        Me.optContinueToReportGeneration = New System.Windows.Forms.RadioButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblReviewDFMResults_Header = New System.Windows.Forms.Label
        Me.grpWhatWouldYouLikeToDoNext = New System.Windows.Forms.GroupBox
        Me.optRerunDFMRulesWithErrors = New System.Windows.Forms.RadioButton
        Me.optReviewDFMReport = New System.Windows.Forms.RadioButton
        Me.Panel1.SuspendLayout()
        Me.grpWhatWouldYouLikeToDoNext.SuspendLayout()
        Me.SuspendLayout()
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
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(158, 188)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 57
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'optContinueToReportGeneration
        '
        Me.optContinueToReportGeneration.AutoSize = True
        Me.optContinueToReportGeneration.Location = New System.Drawing.Point(23, 65)
        Me.optContinueToReportGeneration.Name = "optContinueToReportGeneration"
        Me.optContinueToReportGeneration.Size = New System.Drawing.Size(169, 17)
        Me.optContinueToReportGeneration.TabIndex = 2
        Me.optContinueToReportGeneration.TabStop = True
        Me.optContinueToReportGeneration.Text = "Continue to Report Generation"
        Me.optContinueToReportGeneration.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel1.Controls.Add(Me.lblReviewDFMResults_Details)
        Me.Panel1.Controls.Add(Me.lblReviewDFMResults_Header)
        Me.Panel1.Location = New System.Drawing.Point(24, 9)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(333, 75)
        Me.Panel1.TabIndex = 55
        '
        'lblReviewDFMResults_Header
        '
        Me.lblReviewDFMResults_Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblReviewDFMResults_Header.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReviewDFMResults_Header.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblReviewDFMResults_Header.Location = New System.Drawing.Point(0, 0)
        Me.lblReviewDFMResults_Header.Name = "lblReviewDFMResults_Header"
        Me.lblReviewDFMResults_Header.Size = New System.Drawing.Size(333, 33)
        Me.lblReviewDFMResults_Header.TabIndex = 2
        Me.lblReviewDFMResults_Header.Text = "The DFM Review has been completed."
        Me.lblReviewDFMResults_Header.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpWhatWouldYouLikeToDoNext
        '
        Me.grpWhatWouldYouLikeToDoNext.Controls.Add(Me.optContinueToReportGeneration)
        Me.grpWhatWouldYouLikeToDoNext.Controls.Add(Me.optRerunDFMRulesWithErrors)
        Me.grpWhatWouldYouLikeToDoNext.Controls.Add(Me.optReviewDFMReport)
        Me.grpWhatWouldYouLikeToDoNext.Location = New System.Drawing.Point(27, 90)
        Me.grpWhatWouldYouLikeToDoNext.Name = "grpWhatWouldYouLikeToDoNext"
        Me.grpWhatWouldYouLikeToDoNext.Size = New System.Drawing.Size(330, 92)
        Me.grpWhatWouldYouLikeToDoNext.TabIndex = 56
        Me.grpWhatWouldYouLikeToDoNext.TabStop = False
        Me.grpWhatWouldYouLikeToDoNext.Text = "What would you like to do next?"
        '
        'optRerunDFMRulesWithErrors
        '
        Me.optRerunDFMRulesWithErrors.AutoSize = True
        Me.optRerunDFMRulesWithErrors.Location = New System.Drawing.Point(23, 19)
        Me.optRerunDFMRulesWithErrors.Name = "optRerunDFMRulesWithErrors"
        Me.optRerunDFMRulesWithErrors.Size = New System.Drawing.Size(165, 17)
        Me.optRerunDFMRulesWithErrors.TabIndex = 1
        Me.optRerunDFMRulesWithErrors.Text = "Rerun DFM Rules With Errors"
        Me.optRerunDFMRulesWithErrors.UseVisualStyleBackColor = True
        '
        'optReviewDFMReport
        '
        Me.optReviewDFMReport.AutoSize = True
        Me.optReviewDFMReport.Checked = True
        Me.optReviewDFMReport.Location = New System.Drawing.Point(23, 42)
        Me.optReviewDFMReport.Name = "optReviewDFMReport"
        Me.optReviewDFMReport.Size = New System.Drawing.Size(122, 17)
        Me.optReviewDFMReport.TabIndex = 0
        Me.optReviewDFMReport.TabStop = True
        Me.optReviewDFMReport.Text = "Review DFM Report"
        Me.optReviewDFMReport.UseVisualStyleBackColor = True
        '
        'VACM_Review_Results
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.grpWhatWouldYouLikeToDoNext)
        Me.Name = "VACM_Review_Results"
        Me.Tag = "Example Circuit Boards GmbH.Common"
        Me.Panel1.ResumeLayout(False)
        Me.grpWhatWouldYouLikeToDoNext.ResumeLayout(False)
        Me.grpWhatWouldYouLikeToDoNext.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblReviewDFMResults_Details As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents optContinueToReportGeneration As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblReviewDFMResults_Header As System.Windows.Forms.Label
    Friend WithEvents grpWhatWouldYouLikeToDoNext As System.Windows.Forms.GroupBox
    Friend WithEvents optRerunDFMRulesWithErrors As System.Windows.Forms.RadioButton
    Friend WithEvents optReviewDFMReport As System.Windows.Forms.RadioButton

End Class
