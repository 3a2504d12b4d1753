<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GenerateReports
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GenerateReports))
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.pnlBottom = New System.Windows.Forms.Panel
        Me.pnlMain = New System.Windows.Forms.Panel
        Me.grpDFMReport = New System.Windows.Forms.GroupBox
        Me.grpIncludeGraphicSketches = New System.Windows.Forms.GroupBox
        Me.optIncludeGraphicSketches_TopOnly = New System.Windows.Forms.RadioButton
        Me.optIncludeGraphicSketches_All = New System.Windows.Forms.RadioButton
        Me.optIncludeGraphicSketches_TopAndBottomOnly = New System.Windows.Forms.RadioButton
        Me.optIncludeGraphicSketches_None = New System.Windows.Forms.RadioButton
        Me.grpSketchParameters = New System.Windows.Forms.GroupBox
        Me.optSketchParameters_WhiteOnBlack = New System.Windows.Forms.RadioButton
        Me.optSketchParameters_BlackOnWhite = New System.Windows.Forms.RadioButton
        Me.optSketchParameters_ScreenColors = New System.Windows.Forms.RadioButton
        Me.btnDFMReportFile_View = New System.Windows.Forms.Button
        Me.grpExcelXMLParametersFile = New System.Windows.Forms.GroupBox
        Me.btnExcelXMLParamtersFile_OpenInExcel = New System.Windows.Forms.Button
        Me.btnExcelXMLParametersFile_View = New System.Windows.Forms.Button
        Me.grpXMLParametersFile = New System.Windows.Forms.GroupBox
        Me.btnXMLParametersFile_ViewExtendedParameters = New System.Windows.Forms.Button
        Me.btnXMLParametersFile_ViewQuoteParameters = New System.Windows.Forms.Button
        Me.pnlBottom.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Me.grpDFMReport.SuspendLayout()
        Me.grpIncludeGraphicSketches.SuspendLayout()
        Me.grpSketchParameters.SuspendLayout()
        Me.grpExcelXMLParametersFile.SuspendLayout()
        Me.grpXMLParametersFile.SuspendLayout()
        Me.SuspendLayout()
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(231, 15)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.Cancel_Button)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 317)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(315, 50)
        Me.pnlBottom.TabIndex = 1
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.grpExcelXMLParametersFile)
        Me.pnlMain.Controls.Add(Me.grpXMLParametersFile)
        Me.pnlMain.Controls.Add(Me.grpDFMReport)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlMain.Size = New System.Drawing.Size(315, 317)
        Me.pnlMain.TabIndex = 2
        '
        'grpDFMReport
        '
        Me.grpDFMReport.Controls.Add(Me.grpIncludeGraphicSketches)
        Me.grpDFMReport.Controls.Add(Me.grpSketchParameters)
        Me.grpDFMReport.Controls.Add(Me.btnDFMReportFile_View)
        Me.grpDFMReport.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpDFMReport.Location = New System.Drawing.Point(10, 10)
        Me.grpDFMReport.Name = "grpDFMReport"
        Me.grpDFMReport.Size = New System.Drawing.Size(295, 179)
        Me.grpDFMReport.TabIndex = 3
        Me.grpDFMReport.TabStop = False
        Me.grpDFMReport.Text = "DFM Report"
        '
        'grpIncludeGraphicSketches
        '
        Me.grpIncludeGraphicSketches.Controls.Add(Me.optIncludeGraphicSketches_TopOnly)
        Me.grpIncludeGraphicSketches.Controls.Add(Me.optIncludeGraphicSketches_All)
        Me.grpIncludeGraphicSketches.Controls.Add(Me.optIncludeGraphicSketches_TopAndBottomOnly)
        Me.grpIncludeGraphicSketches.Controls.Add(Me.optIncludeGraphicSketches_None)
        Me.grpIncludeGraphicSketches.Location = New System.Drawing.Point(6, 56)
        Me.grpIncludeGraphicSketches.Name = "grpIncludeGraphicSketches"
        Me.grpIncludeGraphicSketches.Size = New System.Drawing.Size(161, 112)
        Me.grpIncludeGraphicSketches.TabIndex = 7
        Me.grpIncludeGraphicSketches.TabStop = False
        Me.grpIncludeGraphicSketches.Text = "Include Graphic Sketches?"
        '
        'optIncludeGraphicSketches_TopOnly
        '
        Me.optIncludeGraphicSketches_TopOnly.AutoSize = True
        Me.optIncludeGraphicSketches_TopOnly.Location = New System.Drawing.Point(6, 64)
        Me.optIncludeGraphicSketches_TopOnly.Name = "optIncludeGraphicSketches_TopOnly"
        Me.optIncludeGraphicSketches_TopOnly.Size = New System.Drawing.Size(68, 17)
        Me.optIncludeGraphicSketches_TopOnly.TabIndex = 3
        Me.optIncludeGraphicSketches_TopOnly.TabStop = True
        Me.optIncludeGraphicSketches_TopOnly.Text = "Top Only"
        Me.optIncludeGraphicSketches_TopOnly.UseVisualStyleBackColor = True
        '
        'optIncludeGraphicSketches_All
        '
        Me.optIncludeGraphicSketches_All.AutoSize = True
        Me.optIncludeGraphicSketches_All.Location = New System.Drawing.Point(6, 18)
        Me.optIncludeGraphicSketches_All.Name = "optIncludeGraphicSketches_All"
        Me.optIncludeGraphicSketches_All.Size = New System.Drawing.Size(36, 17)
        Me.optIncludeGraphicSketches_All.TabIndex = 2
        Me.optIncludeGraphicSketches_All.TabStop = True
        Me.optIncludeGraphicSketches_All.Text = "All"
        Me.optIncludeGraphicSketches_All.UseVisualStyleBackColor = True
        '
        'optIncludeGraphicSketches_TopAndBottomOnly
        '
        Me.optIncludeGraphicSketches_TopAndBottomOnly.AutoSize = True
        Me.optIncludeGraphicSketches_TopAndBottomOnly.Location = New System.Drawing.Point(6, 87)
        Me.optIncludeGraphicSketches_TopAndBottomOnly.Name = "optIncludeGraphicSketches_TopAndBottomOnly"
        Me.optIncludeGraphicSketches_TopAndBottomOnly.Size = New System.Drawing.Size(125, 17)
        Me.optIncludeGraphicSketches_TopAndBottomOnly.TabIndex = 5
        Me.optIncludeGraphicSketches_TopAndBottomOnly.TabStop = True
        Me.optIncludeGraphicSketches_TopAndBottomOnly.Text = "Top and Bottom Only"
        Me.optIncludeGraphicSketches_TopAndBottomOnly.UseVisualStyleBackColor = True
        '
        'optIncludeGraphicSketches_None
        '
        Me.optIncludeGraphicSketches_None.AutoSize = True
        Me.optIncludeGraphicSketches_None.Location = New System.Drawing.Point(6, 41)
        Me.optIncludeGraphicSketches_None.Name = "optIncludeGraphicSketches_None"
        Me.optIncludeGraphicSketches_None.Size = New System.Drawing.Size(51, 17)
        Me.optIncludeGraphicSketches_None.TabIndex = 4
        Me.optIncludeGraphicSketches_None.TabStop = True
        Me.optIncludeGraphicSketches_None.Text = "None"
        Me.optIncludeGraphicSketches_None.UseVisualStyleBackColor = True
        '
        'grpSketchParameters
        '
        Me.grpSketchParameters.Controls.Add(Me.optSketchParameters_WhiteOnBlack)
        Me.grpSketchParameters.Controls.Add(Me.optSketchParameters_BlackOnWhite)
        Me.grpSketchParameters.Controls.Add(Me.optSketchParameters_ScreenColors)
        Me.grpSketchParameters.Location = New System.Drawing.Point(173, 56)
        Me.grpSketchParameters.Name = "grpSketchParameters"
        Me.grpSketchParameters.Size = New System.Drawing.Size(115, 112)
        Me.grpSketchParameters.TabIndex = 6
        Me.grpSketchParameters.TabStop = False
        Me.grpSketchParameters.Text = "Sketch Parameters"
        '
        'optSketchParameters_WhiteOnBlack
        '
        Me.optSketchParameters_WhiteOnBlack.AutoSize = True
        Me.optSketchParameters_WhiteOnBlack.Location = New System.Drawing.Point(7, 65)
        Me.optSketchParameters_WhiteOnBlack.Name = "optSketchParameters_WhiteOnBlack"
        Me.optSketchParameters_WhiteOnBlack.Size = New System.Drawing.Size(100, 17)
        Me.optSketchParameters_WhiteOnBlack.TabIndex = 2
        Me.optSketchParameters_WhiteOnBlack.TabStop = True
        Me.optSketchParameters_WhiteOnBlack.Text = "White On Black"
        Me.optSketchParameters_WhiteOnBlack.UseVisualStyleBackColor = True
        '
        'optSketchParameters_BlackOnWhite
        '
        Me.optSketchParameters_BlackOnWhite.AutoSize = True
        Me.optSketchParameters_BlackOnWhite.Location = New System.Drawing.Point(7, 42)
        Me.optSketchParameters_BlackOnWhite.Name = "optSketchParameters_BlackOnWhite"
        Me.optSketchParameters_BlackOnWhite.Size = New System.Drawing.Size(100, 17)
        Me.optSketchParameters_BlackOnWhite.TabIndex = 1
        Me.optSketchParameters_BlackOnWhite.TabStop = True
        Me.optSketchParameters_BlackOnWhite.Text = "Black On White"
        Me.optSketchParameters_BlackOnWhite.UseVisualStyleBackColor = True
        '
        'optSketchParameters_ScreenColors
        '
        Me.optSketchParameters_ScreenColors.AutoSize = True
        Me.optSketchParameters_ScreenColors.Location = New System.Drawing.Point(6, 19)
        Me.optSketchParameters_ScreenColors.Name = "optSketchParameters_ScreenColors"
        Me.optSketchParameters_ScreenColors.Size = New System.Drawing.Size(91, 17)
        Me.optSketchParameters_ScreenColors.TabIndex = 0
        Me.optSketchParameters_ScreenColors.TabStop = True
        Me.optSketchParameters_ScreenColors.Text = "Screen Colors"
        Me.optSketchParameters_ScreenColors.UseVisualStyleBackColor = True
        '
        'btnDFMReportFile_View
        '
        Me.btnDFMReportFile_View.Location = New System.Drawing.Point(24, 19)
        Me.btnDFMReportFile_View.Name = "btnDFMReportFile_View"
        Me.btnDFMReportFile_View.Size = New System.Drawing.Size(68, 23)
        Me.btnDFMReportFile_View.TabIndex = 0
        Me.btnDFMReportFile_View.Text = "&View"
        Me.btnDFMReportFile_View.UseVisualStyleBackColor = True
        '
        'grpExcelXMLParametersFile
        '
        Me.grpExcelXMLParametersFile.Controls.Add(Me.btnExcelXMLParamtersFile_OpenInExcel)
        Me.grpExcelXMLParametersFile.Controls.Add(Me.btnExcelXMLParametersFile_View)
        Me.grpExcelXMLParametersFile.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpExcelXMLParametersFile.Location = New System.Drawing.Point(10, 260)
        Me.grpExcelXMLParametersFile.Name = "grpExcelXMLParametersFile"
        Me.grpExcelXMLParametersFile.Size = New System.Drawing.Size(295, 51)
        Me.grpExcelXMLParametersFile.TabIndex = 4
        Me.grpExcelXMLParametersFile.TabStop = False
        Me.grpExcelXMLParametersFile.Text = "Excel XML Parameters File"
        '
        'btnExcelXMLParamtersFile_OpenInExcel
        '
        Me.btnExcelXMLParamtersFile_OpenInExcel.Location = New System.Drawing.Point(132, 19)
        Me.btnExcelXMLParamtersFile_OpenInExcel.Name = "btnExcelXMLParamtersFile_OpenInExcel"
        Me.btnExcelXMLParamtersFile_OpenInExcel.Size = New System.Drawing.Size(109, 23)
        Me.btnExcelXMLParamtersFile_OpenInExcel.TabIndex = 8
        Me.btnExcelXMLParamtersFile_OpenInExcel.Text = "&Open In Excel"
        Me.btnExcelXMLParamtersFile_OpenInExcel.UseVisualStyleBackColor = True
        '
        'btnExcelXMLParametersFile_View
        '
        Me.btnExcelXMLParametersFile_View.Location = New System.Drawing.Point(24, 19)
        Me.btnExcelXMLParametersFile_View.Name = "btnExcelXMLParametersFile_View"
        Me.btnExcelXMLParametersFile_View.Size = New System.Drawing.Size(68, 23)
        Me.btnExcelXMLParametersFile_View.TabIndex = 0
        Me.btnExcelXMLParametersFile_View.Text = "View"
        Me.btnExcelXMLParametersFile_View.UseVisualStyleBackColor = True
        '
        'grpXMLParametersFile
        '
        Me.grpXMLParametersFile.Controls.Add(Me.btnXMLParametersFile_ViewExtendedParameters)
        Me.grpXMLParametersFile.Controls.Add(Me.btnXMLParametersFile_ViewQuoteParameters)
        Me.grpXMLParametersFile.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpXMLParametersFile.Location = New System.Drawing.Point(10, 189)
        Me.grpXMLParametersFile.Name = "grpXMLParametersFile"
        Me.grpXMLParametersFile.Size = New System.Drawing.Size(295, 71)
        Me.grpXMLParametersFile.TabIndex = 2
        Me.grpXMLParametersFile.TabStop = False
        Me.grpXMLParametersFile.Text = "XML Parameters File"
        '
        'btnXMLParametersFile_ViewExtendedParameters
        '
        Me.btnXMLParametersFile_ViewExtendedParameters.Location = New System.Drawing.Point(132, 19)
        Me.btnXMLParametersFile_ViewExtendedParameters.Name = "btnXMLParametersFile_ViewExtendedParameters"
        Me.btnXMLParametersFile_ViewExtendedParameters.Size = New System.Drawing.Size(109, 41)
        Me.btnXMLParametersFile_ViewExtendedParameters.TabIndex = 1
        Me.btnXMLParametersFile_ViewExtendedParameters.Text = "View &Extended" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Parameters"
        Me.btnXMLParametersFile_ViewExtendedParameters.UseVisualStyleBackColor = True
        '
        'btnXMLParametersFile_ViewQuoteParameters
        '
        Me.btnXMLParametersFile_ViewQuoteParameters.Location = New System.Drawing.Point(24, 19)
        Me.btnXMLParametersFile_ViewQuoteParameters.Name = "btnXMLParametersFile_ViewQuoteParameters"
        Me.btnXMLParametersFile_ViewQuoteParameters.Size = New System.Drawing.Size(102, 41)
        Me.btnXMLParametersFile_ViewQuoteParameters.TabIndex = 0
        Me.btnXMLParametersFile_ViewQuoteParameters.Text = "View &Quote" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Parameters"
        Me.btnXMLParametersFile_ViewQuoteParameters.UseVisualStyleBackColor = True
        '
        'GenerateReports
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(315, 367)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlBottom)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "GenerateReports"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Generate Reports"
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        Me.grpDFMReport.ResumeLayout(False)
        Me.grpIncludeGraphicSketches.ResumeLayout(False)
        Me.grpIncludeGraphicSketches.PerformLayout()
        Me.grpSketchParameters.ResumeLayout(False)
        Me.grpSketchParameters.PerformLayout()
        Me.grpExcelXMLParametersFile.ResumeLayout(False)
        Me.grpXMLParametersFile.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents grpDFMReport As System.Windows.Forms.GroupBox
    Friend WithEvents grpIncludeGraphicSketches As System.Windows.Forms.GroupBox
    Friend WithEvents optIncludeGraphicSketches_TopOnly As System.Windows.Forms.RadioButton
    Friend WithEvents optIncludeGraphicSketches_All As System.Windows.Forms.RadioButton
    Friend WithEvents optIncludeGraphicSketches_TopAndBottomOnly As System.Windows.Forms.RadioButton
    Friend WithEvents optIncludeGraphicSketches_None As System.Windows.Forms.RadioButton
    Friend WithEvents grpSketchParameters As System.Windows.Forms.GroupBox
    Friend WithEvents optSketchParameters_WhiteOnBlack As System.Windows.Forms.RadioButton
    Friend WithEvents optSketchParameters_BlackOnWhite As System.Windows.Forms.RadioButton
    Friend WithEvents optSketchParameters_ScreenColors As System.Windows.Forms.RadioButton
    Friend WithEvents btnDFMReportFile_View As System.Windows.Forms.Button
    Friend WithEvents grpXMLParametersFile As System.Windows.Forms.GroupBox
    Friend WithEvents btnXMLParametersFile_ViewQuoteParameters As System.Windows.Forms.Button
    Friend WithEvents btnXMLParametersFile_ViewExtendedParameters As System.Windows.Forms.Button
    Friend WithEvents grpExcelXMLParametersFile As System.Windows.Forms.GroupBox
    Friend WithEvents btnExcelXMLParametersFile_View As System.Windows.Forms.Button
    Friend WithEvents btnExcelXMLParamtersFile_OpenInExcel As System.Windows.Forms.Button
End Class
