<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TEST_Get_F10_Layer_Names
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
        Me.btnGetF10LayerNames = New System.Windows.Forms.Button()
        Me.lstGetF10LayerNames = New System.Windows.Forms.ListBox()
        Me.btnClearList = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnGetF10LayerNames
        '
        Me.btnGetF10LayerNames.Location = New System.Drawing.Point(14, 15)
        Me.btnGetF10LayerNames.Name = "btnGetF10LayerNames"
        Me.btnGetF10LayerNames.Size = New System.Drawing.Size(163, 23)
        Me.btnGetF10LayerNames.TabIndex = 0
        Me.btnGetF10LayerNames.Text = "&Get F10 Layer Names"
        Me.btnGetF10LayerNames.UseVisualStyleBackColor = True
        '
        'lstGetF10LayerNames
        '
        Me.lstGetF10LayerNames.FormattingEnabled = True
        Me.lstGetF10LayerNames.Location = New System.Drawing.Point(14, 56)
        Me.lstGetF10LayerNames.Name = "lstGetF10LayerNames"
        Me.lstGetF10LayerNames.Size = New System.Drawing.Size(349, 290)
        Me.lstGetF10LayerNames.TabIndex = 1
        '
        'btnClearList
        '
        Me.btnClearList.Location = New System.Drawing.Point(248, 15)
        Me.btnClearList.Name = "btnClearList"
        Me.btnClearList.Size = New System.Drawing.Size(115, 23)
        Me.btnClearList.TabIndex = 2
        Me.btnClearList.Text = "&Clear List"
        Me.btnClearList.UseVisualStyleBackColor = True
        '
        'TEST_Get_F10_Layer_Names
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.btnClearList)
        Me.Controls.Add(Me.lstGetF10LayerNames)
        Me.Controls.Add(Me.btnGetF10LayerNames)
        Me.Name = "TEST_Get_F10_Layer_Names"
        Me.Tag = "DFM.Test"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnGetF10LayerNames As System.Windows.Forms.Button
    Friend WithEvents lstGetF10LayerNames As System.Windows.Forms.ListBox
    Friend WithEvents btnClearList As System.Windows.Forms.Button
End Class
