<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CMST_Generate_Reports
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
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.btnSaveBinFile = New System.Windows.Forms.Button()
        Me.grpDFMReportFile = New System.Windows.Forms.GroupBox()
        Me.grpIncludeGraphicSketches = New System.Windows.Forms.GroupBox()
        Me.optIncludeGraphicSketches_TopOnly = New System.Windows.Forms.RadioButton()
        Me.optIncludeGraphicSketches_All = New System.Windows.Forms.RadioButton()
        Me.optIncludeGraphicSketches_TopAndBottomOnly = New System.Windows.Forms.RadioButton()
        Me.optIncludeGraphicSketches_None = New System.Windows.Forms.RadioButton()
        Me.grpSketchParameters = New System.Windows.Forms.GroupBox()
        Me.optSketchParameters_WhiteOnBlack = New System.Windows.Forms.RadioButton()
        Me.optSketchParameters_BlackOnWhite = New System.Windows.Forms.RadioButton()
        Me.optSketchParameters_ScreenColors = New System.Windows.Forms.RadioButton()
        Me.btnDFMReportFile_View = New System.Windows.Forms.Button()
        Me.grpXMLParametersFile = New System.Windows.Forms.GroupBox()
        Me.btnXMLParametersFile_View = New System.Windows.Forms.Button()
        Me.pnlMain.SuspendLayout()
        Me.grpDFMReportFile.SuspendLayout()
        Me.grpIncludeGraphicSketches.SuspendLayout()
        Me.grpSketchParameters.SuspendLayout()
        Me.grpXMLParametersFile.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.btnSaveBinFile)
        Me.pnlMain.Controls.Add(Me.grpDFMReportFile)
        Me.pnlMain.Controls.Add(Me.grpXMLParametersFile)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlMain.Size = New System.Drawing.Size(380, 370)
        Me.pnlMain.TabIndex = 0
        '
        'btnSaveBinFile
        '
        Me.btnSaveBinFile.Location = New System.Drawing.Point(183, 29)
        Me.btnSaveBinFile.Name = "btnSaveBinFile"
        Me.btnSaveBinFile.Size = New System.Drawing.Size(117, 23)
        Me.btnSaveBinFile.TabIndex = 2
        Me.btnSaveBinFile.Text = "&Save Bin File"
        Me.btnSaveBinFile.UseVisualStyleBackColor = True
        '
        'grpDFMReportFile
        '
        Me.grpDFMReportFile.Controls.Add(Me.grpIncludeGraphicSketches)
        Me.grpDFMReportFile.Controls.Add(Me.grpSketchParameters)
        Me.grpDFMReportFile.Controls.Add(Me.btnDFMReportFile_View)
        Me.grpDFMReportFile.Location = New System.Drawing.Point(10, 68)
        Me.grpDFMReportFile.Name = "grpDFMReportFile"
        Me.grpDFMReportFile.Size = New System.Drawing.Size(306, 179)
        Me.grpDFMReportFile.TabIndex = 1
        Me.grpDFMReportFile.TabStop = False
        Me.grpDFMReportFile.Text = "DFM Report File"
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
        Me.grpSketchParameters.Size = New System.Drawing.Size(117, 112)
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
        Me.btnDFMReportFile_View.Text = "View"
        Me.btnDFMReportFile_View.UseVisualStyleBackColor = True
        '
        'grpXMLParametersFile
        '
        Me.grpXMLParametersFile.Controls.Add(Me.btnXMLParametersFile_View)
        Me.grpXMLParametersFile.Location = New System.Drawing.Point(10, 10)
        Me.grpXMLParametersFile.Name = "grpXMLParametersFile"
        Me.grpXMLParametersFile.Size = New System.Drawing.Size(151, 52)
        Me.grpXMLParametersFile.TabIndex = 0
        Me.grpXMLParametersFile.TabStop = False
        Me.grpXMLParametersFile.Text = "XML Parameters File"
        '
        'btnXMLParametersFile_View
        '
        Me.btnXMLParametersFile_View.Location = New System.Drawing.Point(24, 19)
        Me.btnXMLParametersFile_View.Name = "btnXMLParametersFile_View"
        Me.btnXMLParametersFile_View.Size = New System.Drawing.Size(68, 23)
        Me.btnXMLParametersFile_View.TabIndex = 0
        Me.btnXMLParametersFile_View.Text = "View"
        Me.btnXMLParametersFile_View.UseVisualStyleBackColor = True
        '
        'CMST_Generate_Reports
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlMain)
        Me.Name = "CMST_Generate_Reports"
        Me.Tag = "Common.Standard"
        Me.pnlMain.ResumeLayout(False)
        Me.grpDFMReportFile.ResumeLayout(False)
        Me.grpIncludeGraphicSketches.ResumeLayout(False)
        Me.grpIncludeGraphicSketches.PerformLayout()
        Me.grpSketchParameters.ResumeLayout(False)
        Me.grpSketchParameters.PerformLayout()
        Me.grpXMLParametersFile.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlMain As Panel
    Friend WithEvents grpXMLParametersFile As GroupBox
    Friend WithEvents btnXMLParametersFile_View As Button
    Friend WithEvents grpDFMReportFile As GroupBox
    Friend WithEvents btnDFMReportFile_View As Button
    Friend WithEvents optIncludeGraphicSketches_All As RadioButton
    Friend WithEvents optIncludeGraphicSketches_TopAndBottomOnly As RadioButton
    Friend WithEvents optIncludeGraphicSketches_None As RadioButton
    Friend WithEvents optIncludeGraphicSketches_TopOnly As RadioButton
    Friend WithEvents grpIncludeGraphicSketches As GroupBox
    Friend WithEvents grpSketchParameters As GroupBox
    Friend WithEvents optSketchParameters_WhiteOnBlack As RadioButton
    Friend WithEvents optSketchParameters_BlackOnWhite As RadioButton
    Friend WithEvents optSketchParameters_ScreenColors As RadioButton
    Friend WithEvents btnSaveBinFile As Button
End Class
