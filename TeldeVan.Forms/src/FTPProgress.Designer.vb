<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FTPProgress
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
        Me.lblFileName = New System.Windows.Forms.Label
        Me.pbPercentComplete = New System.Windows.Forms.ProgressBar
        Me.lblPercentComplete = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblFileName
        '
        Me.lblFileName.AutoEllipsis = True
        Me.lblFileName.Location = New System.Drawing.Point(12, 12)
        Me.lblFileName.Name = "lblFileName"
        Me.lblFileName.Size = New System.Drawing.Size(320, 13)
        Me.lblFileName.TabIndex = 0
        '
        'pbPercentComplete
        '
        Me.pbPercentComplete.Location = New System.Drawing.Point(15, 34)
        Me.pbPercentComplete.Name = "pbPercentComplete"
        Me.pbPercentComplete.Size = New System.Drawing.Size(270, 20)
        Me.pbPercentComplete.TabIndex = 1
        '
        'lblPercentComplete
        '
        Me.lblPercentComplete.Location = New System.Drawing.Point(291, 37)
        Me.lblPercentComplete.Name = "lblPercentComplete"
        Me.lblPercentComplete.Size = New System.Drawing.Size(41, 13)
        Me.lblPercentComplete.TabIndex = 2
        Me.lblPercentComplete.Text = "0 %"
        Me.lblPercentComplete.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FTPProgress
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(344, 66)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblFileName)
        Me.Controls.Add(Me.pbPercentComplete)
        Me.Controls.Add(Me.lblPercentComplete)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FTPProgress"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "File Transfer"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblFileName As System.Windows.Forms.Label
    Friend WithEvents pbPercentComplete As System.Windows.Forms.ProgressBar
    Friend WithEvents lblPercentComplete As System.Windows.Forms.Label

End Class
