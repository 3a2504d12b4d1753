<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InsertEdgeClearanceVerifyResults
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
        Me.btnOK = New System.Windows.Forms.Button()
        Me.lblWarningMessage = New System.Windows.Forms.Label()
        Me.grpWhatWouldYouLikeToDo = New System.Windows.Forms.GroupBox()
        Me.optRestoreOriginal = New System.Windows.Forms.RadioButton()
        Me.optAcceptResultsForThisLayer = New System.Windows.Forms.RadioButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.grpWhatWouldYouLikeToDo.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(218, 331)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(67, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        '
        'lblWarningMessage
        '
        Me.lblWarningMessage.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblWarningMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWarningMessage.ForeColor = System.Drawing.Color.DarkRed
        Me.lblWarningMessage.Location = New System.Drawing.Point(10, 10)
        Me.lblWarningMessage.Name = "lblWarningMessage"
        Me.lblWarningMessage.Size = New System.Drawing.Size(278, 167)
        Me.lblWarningMessage.TabIndex = 2
        Me.lblWarningMessage.Text = "Warning!"
        '
        'grpWhatWouldYouLikeToDo
        '
        Me.grpWhatWouldYouLikeToDo.Controls.Add(Me.optRestoreOriginal)
        Me.grpWhatWouldYouLikeToDo.Controls.Add(Me.optAcceptResultsForThisLayer)
        Me.grpWhatWouldYouLikeToDo.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpWhatWouldYouLikeToDo.Location = New System.Drawing.Point(10, 177)
        Me.grpWhatWouldYouLikeToDo.Name = "grpWhatWouldYouLikeToDo"
        Me.grpWhatWouldYouLikeToDo.Size = New System.Drawing.Size(278, 101)
        Me.grpWhatWouldYouLikeToDo.TabIndex = 3
        Me.grpWhatWouldYouLikeToDo.TabStop = False
        Me.grpWhatWouldYouLikeToDo.Text = "What would you like to do?"
        '
        'optRestoreOriginal
        '
        Me.optRestoreOriginal.AutoSize = True
        Me.optRestoreOriginal.Location = New System.Drawing.Point(12, 55)
        Me.optRestoreOriginal.Name = "optRestoreOriginal"
        Me.optRestoreOriginal.Size = New System.Drawing.Size(140, 30)
        Me.optRestoreOriginal.TabIndex = 1
        Me.optRestoreOriginal.Text = "Restore the original data" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "for layer number."
        Me.optRestoreOriginal.UseVisualStyleBackColor = True
        '
        'optAcceptResultsForThisLayer
        '
        Me.optAcceptResultsForThisLayer.AutoSize = True
        Me.optAcceptResultsForThisLayer.Checked = True
        Me.optAcceptResultsForThisLayer.Location = New System.Drawing.Point(12, 19)
        Me.optAcceptResultsForThisLayer.Name = "optAcceptResultsForThisLayer"
        Me.optAcceptResultsForThisLayer.Size = New System.Drawing.Size(194, 30)
        Me.optAcceptResultsForThisLayer.TabIndex = 0
        Me.optAcceptResultsForThisLayer.TabStop = True
        Me.optAcceptResultsForThisLayer.Text = "Accept the inserted edge clearance" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "for layer number."
        Me.optAcceptResultsForThisLayer.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.grpWhatWouldYouLikeToDo)
        Me.Panel1.Controls.Add(Me.lblWarningMessage)
        Me.Panel1.Controls.Add(Me.btnOK)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(10)
        Me.Panel1.Size = New System.Drawing.Size(298, 367)
        Me.Panel1.TabIndex = 5
        '
        'InsertEdgeClearanceVerifyResults
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(298, 367)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "InsertEdgeClearanceVerifyResults"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Verify Edge Clearance Results"
        Me.TopMost = True
        Me.grpWhatWouldYouLikeToDo.ResumeLayout(False)
        Me.grpWhatWouldYouLikeToDo.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblWarningMessage As System.Windows.Forms.Label
    Friend WithEvents grpWhatWouldYouLikeToDo As System.Windows.Forms.GroupBox
    Friend WithEvents optAcceptResultsForThisLayer As System.Windows.Forms.RadioButton
    Friend WithEvents optRestoreOriginal As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
