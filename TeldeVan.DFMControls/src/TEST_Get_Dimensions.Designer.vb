<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TEST_Get_Dimensions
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
        Me.cboLayersToTest = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboVisibility = New System.Windows.Forms.ComboBox()
        Me.cboWidth = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnGetDimensions = New System.Windows.Forms.Button()
        Me.btnClearList = New System.Windows.Forms.Button()
        Me.lstDFMResults = New System.Windows.Forms.ListBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cboLayersToTest
        '
        Me.cboLayersToTest.FormattingEnabled = True
        Me.cboLayersToTest.Location = New System.Drawing.Point(12, 24)
        Me.cboLayersToTest.Name = "cboLayersToTest"
        Me.cboLayersToTest.Size = New System.Drawing.Size(143, 21)
        Me.cboLayersToTest.TabIndex = 8
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Layers To Test"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(164, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Visibility"
        '
        'cboVisibility
        '
        Me.cboVisibility.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboVisibility.FormattingEnabled = True
        Me.cboVisibility.Location = New System.Drawing.Point(167, 24)
        Me.cboVisibility.Name = "cboVisibility"
        Me.cboVisibility.Size = New System.Drawing.Size(100, 21)
        Me.cboVisibility.TabIndex = 10
        '
        'cboWidth
        '
        Me.cboWidth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWidth.FormattingEnabled = True
        Me.cboWidth.Location = New System.Drawing.Point(279, 24)
        Me.cboWidth.Name = "cboWidth"
        Me.cboWidth.Size = New System.Drawing.Size(88, 21)
        Me.cboWidth.TabIndex = 12
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(276, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Width"
        '
        'btnGetDimensions
        '
        Me.btnGetDimensions.Location = New System.Drawing.Point(167, 73)
        Me.btnGetDimensions.Name = "btnGetDimensions"
        Me.btnGetDimensions.Size = New System.Drawing.Size(100, 23)
        Me.btnGetDimensions.TabIndex = 13
        Me.btnGetDimensions.Text = "&Get Dimensions"
        Me.btnGetDimensions.UseVisualStyleBackColor = True
        '
        'btnClearList
        '
        Me.btnClearList.Location = New System.Drawing.Point(279, 73)
        Me.btnClearList.Name = "btnClearList"
        Me.btnClearList.Size = New System.Drawing.Size(88, 23)
        Me.btnClearList.TabIndex = 14
        Me.btnClearList.Text = "&Clear List"
        Me.btnClearList.UseVisualStyleBackColor = True
        '
        'lstDFMResults
        '
        Me.lstDFMResults.FormattingEnabled = True
        Me.lstDFMResults.Location = New System.Drawing.Point(12, 112)
        Me.lstDFMResults.Name = "lstDFMResults"
        Me.lstDFMResults.Size = New System.Drawing.Size(355, 225)
        Me.lstDFMResults.TabIndex = 15
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(9, 93)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(68, 13)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "DFM Results"
        '
        'TEST_Get_Dimensions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lstDFMResults)
        Me.Controls.Add(Me.btnClearList)
        Me.Controls.Add(Me.btnGetDimensions)
        Me.Controls.Add(Me.cboWidth)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cboVisibility)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cboLayersToTest)
        Me.Controls.Add(Me.Label1)
        Me.Name = "TEST_Get_Dimensions"
        Me.Tag = "DFM.Test"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboLayersToTest As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboVisibility As System.Windows.Forms.ComboBox
    Friend WithEvents cboWidth As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnGetDimensions As System.Windows.Forms.Button
    Friend WithEvents btnClearList As System.Windows.Forms.Button
    Friend WithEvents lstDFMResults As System.Windows.Forms.ListBox
    Friend WithEvents Label4 As System.Windows.Forms.Label

End Class
