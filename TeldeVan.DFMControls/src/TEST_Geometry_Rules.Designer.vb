<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class TEST_Geometry_Rules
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
            Me.Label2 = New System.Windows.Forms.Label()
            Me.lstDFMResults = New System.Windows.Forms.ListBox()
            Me.btnPerformTest = New System.Windows.Forms.Button()
            Me.cboLayersToTest = New System.Windows.Forms.ComboBox()
            Me.Label1 = New System.Windows.Forms.Label()
            Me.cboSelectGeometryRule = New System.Windows.Forms.ComboBox()
            Me.Label3 = New System.Windows.Forms.Label()
            Me.btnClearList = New System.Windows.Forms.Button()
            Me.lblRequirement = New System.Windows.Forms.Label()
            Me.txtEnterRequiredValue = New System.Windows.Forms.TextBox()
            Me.SuspendLayout()
            '
            'Label2
            '
            Me.Label2.AutoSize = True
            Me.Label2.Location = New System.Drawing.Point(13, 105)
            Me.Label2.Name = "Label2"
            Me.Label2.Size = New System.Drawing.Size(68, 13)
            Me.Label2.TabIndex = 9
            Me.Label2.Text = "DFM Results"
            '
            'lstDFMResults
            '
            Me.lstDFMResults.FormattingEnabled = True
            Me.lstDFMResults.Location = New System.Drawing.Point(16, 123)
            Me.lstDFMResults.Name = "lstDFMResults"
            Me.lstDFMResults.Size = New System.Drawing.Size(352, 225)
            Me.lstDFMResults.TabIndex = 8
            '
            'btnPerformTest
            '
            Me.btnPerformTest.Location = New System.Drawing.Point(249, 46)
            Me.btnPerformTest.Name = "btnPerformTest"
            Me.btnPerformTest.Size = New System.Drawing.Size(119, 23)
            Me.btnPerformTest.TabIndex = 7
            Me.btnPerformTest.Text = "&Perform Test"
            Me.btnPerformTest.UseVisualStyleBackColor = True
            '
            'cboLayersToTest
            '
            Me.cboLayersToTest.FormattingEnabled = True
            Me.cboLayersToTest.Location = New System.Drawing.Point(16, 21)
            Me.cboLayersToTest.Name = "cboLayersToTest"
            Me.cboLayersToTest.Size = New System.Drawing.Size(188, 21)
            Me.cboLayersToTest.TabIndex = 6
            '
            'Label1
            '
            Me.Label1.AutoSize = True
            Me.Label1.Location = New System.Drawing.Point(13, 5)
            Me.Label1.Name = "Label1"
            Me.Label1.Size = New System.Drawing.Size(78, 13)
            Me.Label1.TabIndex = 5
            Me.Label1.Text = "Layers To Test"
            '
            'cboSelectGeometryRule
            '
            Me.cboSelectGeometryRule.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.cboSelectGeometryRule.FormattingEnabled = True
            Me.cboSelectGeometryRule.Location = New System.Drawing.Point(16, 75)
            Me.cboSelectGeometryRule.Name = "cboSelectGeometryRule"
            Me.cboSelectGeometryRule.Size = New System.Drawing.Size(188, 21)
            Me.cboSelectGeometryRule.TabIndex = 11
            '
            'Label3
            '
            Me.Label3.AutoSize = True
            Me.Label3.Location = New System.Drawing.Point(13, 59)
            Me.Label3.Name = "Label3"
            Me.Label3.Size = New System.Drawing.Size(110, 13)
            Me.Label3.TabIndex = 10
            Me.Label3.Text = "Select Geometry Rule"
            '
            'btnClearList
            '
            Me.btnClearList.Location = New System.Drawing.Point(249, 75)
            Me.btnClearList.Name = "btnClearList"
            Me.btnClearList.Size = New System.Drawing.Size(119, 23)
            Me.btnClearList.TabIndex = 12
            Me.btnClearList.Text = "&Clear List"
            Me.btnClearList.UseVisualStyleBackColor = True
            '
            'lblRequirement
            '
            Me.lblRequirement.AutoSize = True
            Me.lblRequirement.Location = New System.Drawing.Point(246, 5)
            Me.lblRequirement.Name = "lblRequirement"
            Me.lblRequirement.Size = New System.Drawing.Size(108, 13)
            Me.lblRequirement.TabIndex = 13
            Me.lblRequirement.Text = "Enter Required Value"
            '
            'txtEnterRequiredValue
            '
            Me.txtEnterRequiredValue.Location = New System.Drawing.Point(249, 21)
            Me.txtEnterRequiredValue.Name = "txtEnterRequiredValue"
            Me.txtEnterRequiredValue.Size = New System.Drawing.Size(117, 20)
            Me.txtEnterRequiredValue.TabIndex = 14
            '
            'TEST_Geometry_Rules
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.Controls.Add(Me.txtEnterRequiredValue)
            Me.Controls.Add(Me.lblRequirement)
            Me.Controls.Add(Me.btnClearList)
            Me.Controls.Add(Me.cboSelectGeometryRule)
            Me.Controls.Add(Me.Label3)
            Me.Controls.Add(Me.Label2)
            Me.Controls.Add(Me.lstDFMResults)
            Me.Controls.Add(Me.btnPerformTest)
            Me.Controls.Add(Me.cboLayersToTest)
            Me.Controls.Add(Me.Label1)
            Me.Name = "TEST_Geometry_Rules"
            Me.Tag = "DFM.Test"
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub
        Friend WithEvents Label2 As System.Windows.Forms.Label
        Friend WithEvents lstDFMResults As System.Windows.Forms.ListBox
        Friend WithEvents btnPerformTest As System.Windows.Forms.Button
        Friend WithEvents cboLayersToTest As System.Windows.Forms.ComboBox
        Friend WithEvents Label1 As System.Windows.Forms.Label
        Friend WithEvents cboSelectGeometryRule As System.Windows.Forms.ComboBox
        Friend WithEvents Label3 As System.Windows.Forms.Label
        Friend WithEvents btnClearList As System.Windows.Forms.Button
        Friend WithEvents lblRequirement As System.Windows.Forms.Label
        Friend WithEvents txtEnterRequiredValue As System.Windows.Forms.TextBox
    End Class
