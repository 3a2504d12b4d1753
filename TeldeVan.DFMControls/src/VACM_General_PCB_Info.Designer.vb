<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VACM_General_PCB_Info
    Inherits DFMUserControl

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

        Me.cboSolderMaskBottom = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblNumberOfBoardLayers = New System.Windows.Forms.Label
        Me.grpBoardConstruction = New System.Windows.Forms.GroupBox
        Me.cboSelectSurfaceFinish = New System.Windows.Forms.ComboBox
        Me.lblSelectSurfaceFinish = New System.Windows.Forms.Label
        Me.cboSelectBoardThickness = New System.Windows.Forms.ComboBox
        Me.cboSelectCopperWeight = New System.Windows.Forms.ComboBox
        Me.lblSelectNumberOfBoardLayers = New System.Windows.Forms.Label
        Me.lblSelectCopperThickness = New System.Windows.Forms.Label
        Me.lblSelectBoardThickness = New System.Windows.Forms.Label
        Me.cboSilkScreenColorBottom = New System.Windows.Forms.ComboBox
        Me.lblSilkScreenColorBottom = New System.Windows.Forms.Label
        Me.lblInstruction = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblSilkscreenColorTop = New System.Windows.Forms.Label
        Me.lblSolderMaskBottom = New System.Windows.Forms.Label
        Me.cboSolderMaskTop = New System.Windows.Forms.ComboBox
        Me.grpTopSideOfBoard = New System.Windows.Forms.GroupBox
        Me.lblSolderMaskTop = New System.Windows.Forms.Label
        Me.cboSilkScreenColorTop = New System.Windows.Forms.ComboBox
        Me.grpBottomSideOfBoard = New System.Windows.Forms.GroupBox
        Me.grpBoardConstruction.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.grpTopSideOfBoard.SuspendLayout()
        Me.grpBottomSideOfBoard.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboSolderMaskBottom
        '
        Me.cboSolderMaskBottom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSolderMaskBottom.FormattingEnabled = True
        Me.cboSolderMaskBottom.Items.AddRange(New Object() {"Green", "None"})
        Me.cboSolderMaskBottom.Location = New System.Drawing.Point(26, 87)
        Me.cboSolderMaskBottom.Name = "cboSolderMaskBottom"
        Me.cboSolderMaskBottom.Size = New System.Drawing.Size(138, 21)
        Me.cboSolderMaskBottom.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(367, 33)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Please specify the items requested below."
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNumberOfBoardLayers
        '
        Me.lblNumberOfBoardLayers.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblNumberOfBoardLayers.Location = New System.Drawing.Point(23, 45)
        Me.lblNumberOfBoardLayers.Name = "lblNumberOfBoardLayers"
        Me.lblNumberOfBoardLayers.Size = New System.Drawing.Size(141, 21)
        Me.lblNumberOfBoardLayers.TabIndex = 8
        Me.lblNumberOfBoardLayers.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpBoardConstruction
        '
        Me.grpBoardConstruction.Controls.Add(Me.lblNumberOfBoardLayers)
        Me.grpBoardConstruction.Controls.Add(Me.cboSelectSurfaceFinish)
        Me.grpBoardConstruction.Controls.Add(Me.lblSelectSurfaceFinish)
        Me.grpBoardConstruction.Controls.Add(Me.cboSelectBoardThickness)
        Me.grpBoardConstruction.Controls.Add(Me.cboSelectCopperWeight)
        Me.grpBoardConstruction.Controls.Add(Me.lblSelectNumberOfBoardLayers)
        Me.grpBoardConstruction.Controls.Add(Me.lblSelectCopperThickness)
        Me.grpBoardConstruction.Controls.Add(Me.lblSelectBoardThickness)
        Me.grpBoardConstruction.Location = New System.Drawing.Point(6, 83)
        Me.grpBoardConstruction.Name = "grpBoardConstruction"
        Me.grpBoardConstruction.Size = New System.Drawing.Size(369, 132)
        Me.grpBoardConstruction.TabIndex = 66
        Me.grpBoardConstruction.TabStop = False
        Me.grpBoardConstruction.Text = "Board Construction"
        '
        'cboSelectSurfaceFinish
        '
        Me.cboSelectSurfaceFinish.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSelectSurfaceFinish.FormattingEnabled = True
        Me.cboSelectSurfaceFinish.Items.AddRange(New Object() {"Tin Lead", "Silver (RoHs)"})
        Me.cboSelectSurfaceFinish.Location = New System.Drawing.Point(218, 94)
        Me.cboSelectSurfaceFinish.Name = "cboSelectSurfaceFinish"
        Me.cboSelectSurfaceFinish.Size = New System.Drawing.Size(138, 21)
        Me.cboSelectSurfaceFinish.TabIndex = 7
        '
        'lblSelectSurfaceFinish
        '
        Me.lblSelectSurfaceFinish.AutoSize = True
        Me.lblSelectSurfaceFinish.Location = New System.Drawing.Point(215, 78)
        Me.lblSelectSurfaceFinish.Name = "lblSelectSurfaceFinish"
        Me.lblSelectSurfaceFinish.Size = New System.Drawing.Size(109, 13)
        Me.lblSelectSurfaceFinish.TabIndex = 6
        Me.lblSelectSurfaceFinish.Text = "Select Surface Finisih"
        Me.lblSelectSurfaceFinish.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboSelectBoardThickness
        '
        Me.cboSelectBoardThickness.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSelectBoardThickness.FormattingEnabled = True
        Me.cboSelectBoardThickness.Items.AddRange(New Object() {"0.062 in"})
        Me.cboSelectBoardThickness.Location = New System.Drawing.Point(218, 45)
        Me.cboSelectBoardThickness.Name = "cboSelectBoardThickness"
        Me.cboSelectBoardThickness.Size = New System.Drawing.Size(138, 21)
        Me.cboSelectBoardThickness.TabIndex = 3
        '
        'cboSelectCopperWeight
        '
        Me.cboSelectCopperWeight.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSelectCopperWeight.FormattingEnabled = True
        Me.cboSelectCopperWeight.Items.AddRange(New Object() {"1 oz"})
        Me.cboSelectCopperWeight.Location = New System.Drawing.Point(26, 94)
        Me.cboSelectCopperWeight.Name = "cboSelectCopperWeight"
        Me.cboSelectCopperWeight.Size = New System.Drawing.Size(138, 21)
        Me.cboSelectCopperWeight.TabIndex = 5
        '
        'lblSelectNumberOfBoardLayers
        '
        Me.lblSelectNumberOfBoardLayers.AutoSize = True
        Me.lblSelectNumberOfBoardLayers.Location = New System.Drawing.Point(23, 26)
        Me.lblSelectNumberOfBoardLayers.Name = "lblSelectNumberOfBoardLayers"
        Me.lblSelectNumberOfBoardLayers.Size = New System.Drawing.Size(121, 13)
        Me.lblSelectNumberOfBoardLayers.TabIndex = 0
        Me.lblSelectNumberOfBoardLayers.Text = "Number of Board Layers"
        Me.lblSelectNumberOfBoardLayers.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSelectCopperThickness
        '
        Me.lblSelectCopperThickness.AutoSize = True
        Me.lblSelectCopperThickness.Location = New System.Drawing.Point(23, 78)
        Me.lblSelectCopperThickness.Name = "lblSelectCopperThickness"
        Me.lblSelectCopperThickness.Size = New System.Drawing.Size(126, 13)
        Me.lblSelectCopperThickness.TabIndex = 4
        Me.lblSelectCopperThickness.Text = "Select Copper Thickness"
        Me.lblSelectCopperThickness.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSelectBoardThickness
        '
        Me.lblSelectBoardThickness.AutoSize = True
        Me.lblSelectBoardThickness.Location = New System.Drawing.Point(215, 13)
        Me.lblSelectBoardThickness.Name = "lblSelectBoardThickness"
        Me.lblSelectBoardThickness.Size = New System.Drawing.Size(68, 26)
        Me.lblSelectBoardThickness.TabIndex = 2
        Me.lblSelectBoardThickness.Text = "Select Board" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Thickness"
        Me.lblSelectBoardThickness.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboSilkScreenColorBottom
        '
        Me.cboSilkScreenColorBottom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSilkScreenColorBottom.FormattingEnabled = True
        Me.cboSilkScreenColorBottom.Items.AddRange(New Object() {"White", "None"})
        Me.cboSilkScreenColorBottom.Location = New System.Drawing.Point(26, 38)
        Me.cboSilkScreenColorBottom.Name = "cboSilkScreenColorBottom"
        Me.cboSilkScreenColorBottom.Size = New System.Drawing.Size(138, 21)
        Me.cboSilkScreenColorBottom.TabIndex = 1
        '
        'lblSilkScreenColorBottom
        '
        Me.lblSilkScreenColorBottom.AutoSize = True
        Me.lblSilkScreenColorBottom.Location = New System.Drawing.Point(23, 22)
        Me.lblSilkScreenColorBottom.Name = "lblSilkScreenColorBottom"
        Me.lblSilkScreenColorBottom.Size = New System.Drawing.Size(88, 13)
        Me.lblSilkScreenColorBottom.TabIndex = 0
        Me.lblSilkScreenColorBottom.Text = "Silk Screen Color"
        '
        'lblInstruction
        '
        Me.lblInstruction.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInstruction.ForeColor = System.Drawing.Color.DarkRed
        Me.lblInstruction.Location = New System.Drawing.Point(27, 33)
        Me.lblInstruction.Name = "lblInstruction"
        Me.lblInstruction.Size = New System.Drawing.Size(310, 32)
        Me.lblInstruction.TabIndex = 6
        Me.lblInstruction.Text = "Please Select The Board Thickness"
        Me.lblInstruction.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel1.Controls.Add(Me.lblInstruction)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Location = New System.Drawing.Point(8, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(367, 72)
        Me.Panel1.TabIndex = 69
        '
        'lblSilkscreenColorTop
        '
        Me.lblSilkscreenColorTop.AutoSize = True
        Me.lblSilkscreenColorTop.Location = New System.Drawing.Point(23, 22)
        Me.lblSilkscreenColorTop.Name = "lblSilkscreenColorTop"
        Me.lblSilkscreenColorTop.Size = New System.Drawing.Size(88, 13)
        Me.lblSilkscreenColorTop.TabIndex = 0
        Me.lblSilkscreenColorTop.Text = "Silk Screen Color"
        '
        'lblSolderMaskBottom
        '
        Me.lblSolderMaskBottom.AutoSize = True
        Me.lblSolderMaskBottom.Location = New System.Drawing.Point(23, 71)
        Me.lblSolderMaskBottom.Name = "lblSolderMaskBottom"
        Me.lblSolderMaskBottom.Size = New System.Drawing.Size(66, 13)
        Me.lblSolderMaskBottom.TabIndex = 2
        Me.lblSolderMaskBottom.Text = "Solder Mask"
        '
        'cboSolderMaskTop
        '
        Me.cboSolderMaskTop.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSolderMaskTop.FormattingEnabled = True
        Me.cboSolderMaskTop.Items.AddRange(New Object() {"Green", "None"})
        Me.cboSolderMaskTop.Location = New System.Drawing.Point(26, 87)
        Me.cboSolderMaskTop.Name = "cboSolderMaskTop"
        Me.cboSolderMaskTop.Size = New System.Drawing.Size(138, 21)
        Me.cboSolderMaskTop.TabIndex = 3
        '
        'grpTopSideOfBoard
        '
        Me.grpTopSideOfBoard.Controls.Add(Me.cboSolderMaskTop)
        Me.grpTopSideOfBoard.Controls.Add(Me.lblSolderMaskTop)
        Me.grpTopSideOfBoard.Controls.Add(Me.cboSilkScreenColorTop)
        Me.grpTopSideOfBoard.Controls.Add(Me.lblSilkscreenColorTop)
        Me.grpTopSideOfBoard.Location = New System.Drawing.Point(6, 221)
        Me.grpTopSideOfBoard.Name = "grpTopSideOfBoard"
        Me.grpTopSideOfBoard.Size = New System.Drawing.Size(177, 119)
        Me.grpTopSideOfBoard.TabIndex = 67
        Me.grpTopSideOfBoard.TabStop = False
        Me.grpTopSideOfBoard.Text = "Top Side Of Board"
        '
        'lblSolderMaskTop
        '
        Me.lblSolderMaskTop.AutoSize = True
        Me.lblSolderMaskTop.Location = New System.Drawing.Point(23, 71)
        Me.lblSolderMaskTop.Name = "lblSolderMaskTop"
        Me.lblSolderMaskTop.Size = New System.Drawing.Size(66, 13)
        Me.lblSolderMaskTop.TabIndex = 2
        Me.lblSolderMaskTop.Text = "Solder Mask"
        '
        'cboSilkScreenColorTop
        '
        Me.cboSilkScreenColorTop.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSilkScreenColorTop.FormattingEnabled = True
        Me.cboSilkScreenColorTop.Items.AddRange(New Object() {"White", "None"})
        Me.cboSilkScreenColorTop.Location = New System.Drawing.Point(26, 38)
        Me.cboSilkScreenColorTop.Name = "cboSilkScreenColorTop"
        Me.cboSilkScreenColorTop.Size = New System.Drawing.Size(138, 21)
        Me.cboSilkScreenColorTop.TabIndex = 1
        '
        'grpBottomSideOfBoard
        '
        Me.grpBottomSideOfBoard.Controls.Add(Me.cboSolderMaskBottom)
        Me.grpBottomSideOfBoard.Controls.Add(Me.lblSolderMaskBottom)
        Me.grpBottomSideOfBoard.Controls.Add(Me.cboSilkScreenColorBottom)
        Me.grpBottomSideOfBoard.Controls.Add(Me.lblSilkScreenColorBottom)
        Me.grpBottomSideOfBoard.Location = New System.Drawing.Point(198, 221)
        Me.grpBottomSideOfBoard.Name = "grpBottomSideOfBoard"
        Me.grpBottomSideOfBoard.Size = New System.Drawing.Size(177, 119)
        Me.grpBottomSideOfBoard.TabIndex = 68
        Me.grpBottomSideOfBoard.TabStop = False
        Me.grpBottomSideOfBoard.Text = "Bottom Side Of Board"
        '
        'VACM_General_PCB_Info
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grpBoardConstruction)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.grpTopSideOfBoard)
        Me.Controls.Add(Me.grpBottomSideOfBoard)
        Me.Name = "VACM_General_PCB_Info"
        Me.Tag = "Example Boards Ltd.Common"
        Me.grpBoardConstruction.ResumeLayout(False)
        Me.grpBoardConstruction.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.grpTopSideOfBoard.ResumeLayout(False)
        Me.grpTopSideOfBoard.PerformLayout()
        Me.grpBottomSideOfBoard.ResumeLayout(False)
        Me.grpBottomSideOfBoard.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents cboSolderMaskBottom As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblNumberOfBoardLayers As System.Windows.Forms.Label
    Friend WithEvents grpBoardConstruction As System.Windows.Forms.GroupBox
    Friend WithEvents cboSelectSurfaceFinish As System.Windows.Forms.ComboBox
    Friend WithEvents lblSelectSurfaceFinish As System.Windows.Forms.Label
    Friend WithEvents cboSelectBoardThickness As System.Windows.Forms.ComboBox
    Friend WithEvents cboSelectCopperWeight As System.Windows.Forms.ComboBox
    Friend WithEvents lblSelectNumberOfBoardLayers As System.Windows.Forms.Label
    Friend WithEvents lblSelectCopperThickness As System.Windows.Forms.Label
    Friend WithEvents lblSelectBoardThickness As System.Windows.Forms.Label
    Friend WithEvents cboSilkScreenColorBottom As System.Windows.Forms.ComboBox
    Friend WithEvents lblSilkScreenColorBottom As System.Windows.Forms.Label
    Friend WithEvents lblInstruction As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblSilkscreenColorTop As System.Windows.Forms.Label
    Friend WithEvents lblSolderMaskBottom As System.Windows.Forms.Label
    Friend WithEvents cboSolderMaskTop As System.Windows.Forms.ComboBox
    Friend WithEvents grpTopSideOfBoard As System.Windows.Forms.GroupBox
    Friend WithEvents lblSolderMaskTop As System.Windows.Forms.Label
    Friend WithEvents cboSilkScreenColorTop As System.Windows.Forms.ComboBox
    Friend WithEvents grpBottomSideOfBoard As System.Windows.Forms.GroupBox

End Class
