<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CMST_Format_Rout_Data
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
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlDetails = New System.Windows.Forms.Panel()
        Me.btnReCheck = New System.Windows.Forms.Button()
        Me.btnAcceptResults = New System.Windows.Forms.Button()
        Me.grpWarningMarkers = New System.Windows.Forms.GroupBox()
        Me.txtErrorMarkers = New System.Windows.Forms.TextBox()
        Me.btnShowNext = New System.Windows.Forms.Button()
        Me.optErrorMarkers_Hide = New System.Windows.Forms.RadioButton()
        Me.optErrorMakers_Show = New System.Windows.Forms.RadioButton()
        Me.grpShow = New System.Windows.Forms.GroupBox()
        Me.optPlatedInternalRouts = New System.Windows.Forms.RadioButton()
        Me.optNonPlatedInternalRouts = New System.Windows.Forms.RadioButton()
        Me.optBoardOutlinePath = New System.Windows.Forms.RadioButton()
        Me.optCompositeView = New System.Windows.Forms.RadioButton()
        Me.optPCBViewWithCutouts = New System.Windows.Forms.RadioButton()
        Me.grpSelectToolSize = New System.Windows.Forms.GroupBox()
        Me.optSmallest = New System.Windows.Forms.RadioButton()
        Me.optDefault = New System.Windows.Forms.RadioButton()
        Me.grpSelectCutDirection = New System.Windows.Forms.GroupBox()
        Me.cboInternalRoutsCWCCW = New System.Windows.Forms.ComboBox()
        Me.cboBoardOutlineCWCCW = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblBoardOutline = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pnlnBottom = New System.Windows.Forms.Panel()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.pnlDetails.SuspendLayout()
        Me.grpWarningMarkers.SuspendLayout()
        Me.grpShow.SuspendLayout()
        Me.grpSelectToolSize.SuspendLayout()
        Me.grpSelectCutDirection.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlnBottom.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.DarkRed
        Me.Label27.Location = New System.Drawing.Point(6, 51)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(245, 30)
        Me.Label27.TabIndex = 7
        Me.Label27.Text = "Please review warnings (if any)." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click on ""Accept Results"" to continue." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(6, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(302, 32)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Choose the ""Default"" tool for lowest cost." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Choose the ""Smallest"" tool f" & _
            "or best results."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlDetails
        '
        Me.pnlDetails.AutoScroll = True
        Me.pnlDetails.BackColor = System.Drawing.SystemColors.Control
        Me.pnlDetails.Controls.Add(Me.btnReCheck)
        Me.pnlDetails.Controls.Add(Me.btnAcceptResults)
        Me.pnlDetails.Controls.Add(Me.grpWarningMarkers)
        Me.pnlDetails.Controls.Add(Me.grpShow)
        Me.pnlDetails.Controls.Add(Me.grpSelectToolSize)
        Me.pnlDetails.Controls.Add(Me.grpSelectCutDirection)
        Me.pnlDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDetails.Location = New System.Drawing.Point(0, 0)
        Me.pnlDetails.Name = "pnlDetails"
        Me.pnlDetails.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlDetails.Size = New System.Drawing.Size(380, 271)
        Me.pnlDetails.TabIndex = 31
        '
        'btnReCheck
        '
        Me.btnReCheck.Location = New System.Drawing.Point(247, 136)
        Me.btnReCheck.Name = "btnReCheck"
        Me.btnReCheck.Size = New System.Drawing.Size(113, 23)
        Me.btnReCheck.TabIndex = 7
        Me.btnReCheck.Text = "ReCheck"
        Me.btnReCheck.UseVisualStyleBackColor = True
        '
        'btnAcceptResults
        '
        Me.btnAcceptResults.Location = New System.Drawing.Point(247, 107)
        Me.btnAcceptResults.Name = "btnAcceptResults"
        Me.btnAcceptResults.Size = New System.Drawing.Size(113, 23)
        Me.btnAcceptResults.TabIndex = 6
        Me.btnAcceptResults.Text = "Accept Results"
        Me.btnAcceptResults.UseVisualStyleBackColor = True
        '
        'grpWarningMarkers
        '
        Me.grpWarningMarkers.Controls.Add(Me.txtErrorMarkers)
        Me.grpWarningMarkers.Controls.Add(Me.btnShowNext)
        Me.grpWarningMarkers.Controls.Add(Me.optErrorMarkers_Hide)
        Me.grpWarningMarkers.Controls.Add(Me.optErrorMakers_Show)
        Me.grpWarningMarkers.Location = New System.Drawing.Point(183, 163)
        Me.grpWarningMarkers.Name = "grpWarningMarkers"
        Me.grpWarningMarkers.Size = New System.Drawing.Size(187, 71)
        Me.grpWarningMarkers.TabIndex = 5
        Me.grpWarningMarkers.TabStop = False
        Me.grpWarningMarkers.Text = "Warning Markers"
        '
        'txtErrorMarkers
        '
        Me.txtErrorMarkers.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.txtErrorMarkers.Location = New System.Drawing.Point(64, 45)
        Me.txtErrorMarkers.Name = "txtErrorMarkers"
        Me.txtErrorMarkers.ReadOnly = True
        Me.txtErrorMarkers.Size = New System.Drawing.Size(113, 20)
        Me.txtErrorMarkers.TabIndex = 3
        Me.txtErrorMarkers.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnShowNext
        '
        Me.btnShowNext.Location = New System.Drawing.Point(64, 16)
        Me.btnShowNext.Name = "btnShowNext"
        Me.btnShowNext.Size = New System.Drawing.Size(113, 23)
        Me.btnShowNext.TabIndex = 2
        Me.btnShowNext.Text = "Show Next"
        Me.btnShowNext.UseVisualStyleBackColor = True
        '
        'optErrorMarkers_Hide
        '
        Me.optErrorMarkers_Hide.AutoSize = True
        Me.optErrorMarkers_Hide.Location = New System.Drawing.Point(6, 42)
        Me.optErrorMarkers_Hide.Name = "optErrorMarkers_Hide"
        Me.optErrorMarkers_Hide.Size = New System.Drawing.Size(47, 17)
        Me.optErrorMarkers_Hide.TabIndex = 1
        Me.optErrorMarkers_Hide.Text = "Hide"
        Me.optErrorMarkers_Hide.UseVisualStyleBackColor = True
        '
        'optErrorMakers_Show
        '
        Me.optErrorMakers_Show.AutoSize = True
        Me.optErrorMakers_Show.Checked = True
        Me.optErrorMakers_Show.Location = New System.Drawing.Point(6, 19)
        Me.optErrorMakers_Show.Name = "optErrorMakers_Show"
        Me.optErrorMakers_Show.Size = New System.Drawing.Size(52, 17)
        Me.optErrorMakers_Show.TabIndex = 0
        Me.optErrorMakers_Show.TabStop = True
        Me.optErrorMakers_Show.Text = "Show"
        Me.optErrorMakers_Show.UseVisualStyleBackColor = True
        '
        'grpShow
        '
        Me.grpShow.Controls.Add(Me.optPlatedInternalRouts)
        Me.grpShow.Controls.Add(Me.optNonPlatedInternalRouts)
        Me.grpShow.Controls.Add(Me.optBoardOutlinePath)
        Me.grpShow.Controls.Add(Me.optCompositeView)
        Me.grpShow.Controls.Add(Me.optPCBViewWithCutouts)
        Me.grpShow.Location = New System.Drawing.Point(3, 97)
        Me.grpShow.Name = "grpShow"
        Me.grpShow.Size = New System.Drawing.Size(174, 137)
        Me.grpShow.TabIndex = 4
        Me.grpShow.TabStop = False
        Me.grpShow.Text = "Show"
        '
        'optPlatedInternalRouts
        '
        Me.optPlatedInternalRouts.AutoSize = True
        Me.optPlatedInternalRouts.Location = New System.Drawing.Point(9, 111)
        Me.optPlatedInternalRouts.Name = "optPlatedInternalRouts"
        Me.optPlatedInternalRouts.Size = New System.Drawing.Size(124, 17)
        Me.optPlatedInternalRouts.TabIndex = 4
        Me.optPlatedInternalRouts.Text = "Plated Internal Routs"
        Me.optPlatedInternalRouts.UseVisualStyleBackColor = True
        '
        'optNonPlatedInternalRouts
        '
        Me.optNonPlatedInternalRouts.AutoSize = True
        Me.optNonPlatedInternalRouts.Location = New System.Drawing.Point(9, 88)
        Me.optNonPlatedInternalRouts.Name = "optNonPlatedInternalRouts"
        Me.optNonPlatedInternalRouts.Size = New System.Drawing.Size(144, 17)
        Me.optNonPlatedInternalRouts.TabIndex = 3
        Me.optNonPlatedInternalRouts.Text = "NonPlated Internal Routs"
        Me.optNonPlatedInternalRouts.UseVisualStyleBackColor = True
        '
        'optBoardOutlinePath
        '
        Me.optBoardOutlinePath.AutoSize = True
        Me.optBoardOutlinePath.Location = New System.Drawing.Point(9, 65)
        Me.optBoardOutlinePath.Name = "optBoardOutlinePath"
        Me.optBoardOutlinePath.Size = New System.Drawing.Size(114, 17)
        Me.optBoardOutlinePath.TabIndex = 2
        Me.optBoardOutlinePath.Text = "Board Outline Path"
        Me.optBoardOutlinePath.UseVisualStyleBackColor = True
        '
        'optCompositeView
        '
        Me.optCompositeView.AutoSize = True
        Me.optCompositeView.Location = New System.Drawing.Point(9, 42)
        Me.optCompositeView.Name = "optCompositeView"
        Me.optCompositeView.Size = New System.Drawing.Size(100, 17)
        Me.optCompositeView.TabIndex = 1
        Me.optCompositeView.Text = "Composite View"
        Me.optCompositeView.UseVisualStyleBackColor = True
        '
        'optPCBViewWithCutouts
        '
        Me.optPCBViewWithCutouts.AutoSize = True
        Me.optPCBViewWithCutouts.Checked = True
        Me.optPCBViewWithCutouts.Location = New System.Drawing.Point(9, 19)
        Me.optPCBViewWithCutouts.Name = "optPCBViewWithCutouts"
        Me.optPCBViewWithCutouts.Size = New System.Drawing.Size(136, 17)
        Me.optPCBViewWithCutouts.TabIndex = 0
        Me.optPCBViewWithCutouts.TabStop = True
        Me.optPCBViewWithCutouts.Text = "PCB View With Cutouts"
        Me.optPCBViewWithCutouts.UseVisualStyleBackColor = True
        '
        'grpSelectToolSize
        '
        Me.grpSelectToolSize.Controls.Add(Me.optSmallest)
        Me.grpSelectToolSize.Controls.Add(Me.optDefault)
        Me.grpSelectToolSize.Location = New System.Drawing.Point(209, 2)
        Me.grpSelectToolSize.Name = "grpSelectToolSize"
        Me.grpSelectToolSize.Size = New System.Drawing.Size(161, 89)
        Me.grpSelectToolSize.TabIndex = 1
        Me.grpSelectToolSize.TabStop = False
        Me.grpSelectToolSize.Text = "Select Tool Size"
        '
        'optSmallest
        '
        Me.optSmallest.AutoSize = True
        Me.optSmallest.Location = New System.Drawing.Point(7, 50)
        Me.optSmallest.Name = "optSmallest"
        Me.optSmallest.Size = New System.Drawing.Size(110, 30)
        Me.optSmallest.TabIndex = 1
        Me.optSmallest.Text = "Smallest Available" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Higher Cost)"
        Me.optSmallest.UseVisualStyleBackColor = True
        '
        'optDefault
        '
        Me.optDefault.AutoSize = True
        Me.optDefault.Checked = True
        Me.optDefault.Location = New System.Drawing.Point(7, 18)
        Me.optDefault.Name = "optDefault"
        Me.optDefault.Size = New System.Drawing.Size(89, 30)
        Me.optDefault.TabIndex = 0
        Me.optDefault.TabStop = True
        Me.optDefault.Text = "Default" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Lowest Cost)"
        Me.optDefault.UseVisualStyleBackColor = True
        '
        'grpSelectCutDirection
        '
        Me.grpSelectCutDirection.Controls.Add(Me.cboInternalRoutsCWCCW)
        Me.grpSelectCutDirection.Controls.Add(Me.cboBoardOutlineCWCCW)
        Me.grpSelectCutDirection.Controls.Add(Me.Label2)
        Me.grpSelectCutDirection.Controls.Add(Me.lblBoardOutline)
        Me.grpSelectCutDirection.Location = New System.Drawing.Point(3, 2)
        Me.grpSelectCutDirection.Name = "grpSelectCutDirection"
        Me.grpSelectCutDirection.Size = New System.Drawing.Size(200, 89)
        Me.grpSelectCutDirection.TabIndex = 0
        Me.grpSelectCutDirection.TabStop = False
        Me.grpSelectCutDirection.Text = "Select Cut Direction"
        '
        'cboInternalRoutsCWCCW
        '
        Me.cboInternalRoutsCWCCW.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInternalRoutsCWCCW.FormattingEnabled = True
        Me.cboInternalRoutsCWCCW.Items.AddRange(New Object() {"CW", "CCW"})
        Me.cboInternalRoutsCWCCW.Location = New System.Drawing.Point(136, 56)
        Me.cboInternalRoutsCWCCW.Name = "cboInternalRoutsCWCCW"
        Me.cboInternalRoutsCWCCW.Size = New System.Drawing.Size(58, 21)
        Me.cboInternalRoutsCWCCW.TabIndex = 3
        '
        'cboBoardOutlineCWCCW
        '
        Me.cboBoardOutlineCWCCW.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBoardOutlineCWCCW.FormattingEnabled = True
        Me.cboBoardOutlineCWCCW.Items.AddRange(New Object() {"CCW", "CW"})
        Me.cboBoardOutlineCWCCW.Location = New System.Drawing.Point(136, 24)
        Me.cboBoardOutlineCWCCW.Name = "cboBoardOutlineCWCCW"
        Me.cboBoardOutlineCWCCW.Size = New System.Drawing.Size(58, 21)
        Me.cboBoardOutlineCWCCW.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.PaleTurquoise
        Me.Label2.Location = New System.Drawing.Point(6, 54)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(127, 23)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Internal Routs"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBoardOutline
        '
        Me.lblBoardOutline.BackColor = System.Drawing.Color.LightPink
        Me.lblBoardOutline.Location = New System.Drawing.Point(6, 22)
        Me.lblBoardOutline.Name = "lblBoardOutline"
        Me.lblBoardOutline.Size = New System.Drawing.Size(127, 23)
        Me.lblBoardOutline.TabIndex = 0
        Me.lblBoardOutline.Text = "BoardOutline"
        Me.lblBoardOutline.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.pnlnBottom)
        Me.Panel1.Controls.Add(Me.pnlTop)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(380, 370)
        Me.Panel1.TabIndex = 32
        '
        'pnlnBottom
        '
        Me.pnlnBottom.Controls.Add(Me.pnlDetails)
        Me.pnlnBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlnBottom.Location = New System.Drawing.Point(0, 99)
        Me.pnlnBottom.Name = "pnlnBottom"
        Me.pnlnBottom.Size = New System.Drawing.Size(380, 271)
        Me.pnlnBottom.TabIndex = 1
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlTop.Controls.Add(Me.Label27)
        Me.pnlTop.Controls.Add(Me.Label1)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(380, 99)
        Me.pnlTop.TabIndex = 0
        '
        'CMST_Format_Rout_Data
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel1)
        Me.Name = "CMST_Format_Rout_Data"
        Me.Tag = "Common.Standard"
        Me.pnlDetails.ResumeLayout(False)
        Me.grpWarningMarkers.ResumeLayout(False)
        Me.grpWarningMarkers.PerformLayout()
        Me.grpShow.ResumeLayout(False)
        Me.grpShow.PerformLayout()
        Me.grpSelectToolSize.ResumeLayout(False)
        Me.grpSelectToolSize.PerformLayout()
        Me.grpSelectCutDirection.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.pnlnBottom.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlDetails As System.Windows.Forms.Panel
    Friend WithEvents grpSelectCutDirection As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblBoardOutline As System.Windows.Forms.Label
    Friend WithEvents cboBoardOutlineCWCCW As System.Windows.Forms.ComboBox
    Friend WithEvents cboInternalRoutsCWCCW As System.Windows.Forms.ComboBox
    Friend WithEvents grpSelectToolSize As System.Windows.Forms.GroupBox
    Friend WithEvents optDefault As System.Windows.Forms.RadioButton
    Friend WithEvents optSmallest As System.Windows.Forms.RadioButton
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents btnReCheck As System.Windows.Forms.Button
    Friend WithEvents btnAcceptResults As System.Windows.Forms.Button
    Friend WithEvents grpWarningMarkers As System.Windows.Forms.GroupBox
    Friend WithEvents txtErrorMarkers As System.Windows.Forms.TextBox
    Friend WithEvents btnShowNext As System.Windows.Forms.Button
    Friend WithEvents optErrorMarkers_Hide As System.Windows.Forms.RadioButton
    Friend WithEvents optErrorMakers_Show As System.Windows.Forms.RadioButton
    Friend WithEvents grpShow As System.Windows.Forms.GroupBox
    Friend WithEvents optPlatedInternalRouts As System.Windows.Forms.RadioButton
    Friend WithEvents optNonPlatedInternalRouts As System.Windows.Forms.RadioButton
    Friend WithEvents optBoardOutlinePath As System.Windows.Forms.RadioButton
    Friend WithEvents optCompositeView As System.Windows.Forms.RadioButton
    Friend WithEvents optPCBViewWithCutouts As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents pnlnBottom As System.Windows.Forms.Panel
End Class
