<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Summary_General_PCB_Info
    Inherits System.Windows.Forms.UserControl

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
        Me.lblHeight = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblWidth = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblNumberOfLayers = New System.Windows.Forms.Label()
        Me.lblSolderMaskBottom = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblSolderMaskTop = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblSilkScreenColorBottom = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblSurfaceFinish = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblCuWeight_Outer = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblPCBThickness = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblSilkScreenColorTop = New System.Windows.Forms.Label()
        Me.lblCuWeight_Inner = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblHeight
        '
        Me.lblHeight.BackColor = System.Drawing.SystemColors.Info
        Me.lblHeight.Location = New System.Drawing.Point(91, 73)
        Me.lblHeight.Name = "lblHeight"
        Me.lblHeight.Size = New System.Drawing.Size(85, 23)
        Me.lblHeight.TabIndex = 42
        Me.lblHeight.Text = "8.000 in"
        Me.lblHeight.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(91, 56)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(38, 13)
        Me.Label12.TabIndex = 41
        Me.Label12.Text = "Height"
        '
        'lblWidth
        '
        Me.lblWidth.BackColor = System.Drawing.SystemColors.Info
        Me.lblWidth.Location = New System.Drawing.Point(91, 23)
        Me.lblWidth.Name = "lblWidth"
        Me.lblWidth.Size = New System.Drawing.Size(85, 23)
        Me.lblWidth.TabIndex = 40
        Me.lblWidth.Text = "11.000 in"
        Me.lblWidth.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(91, 6)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(35, 13)
        Me.Label10.TabIndex = 39
        Me.Label10.Text = "Width"
        '
        'lblNumberOfLayers
        '
        Me.lblNumberOfLayers.BackColor = System.Drawing.SystemColors.Info
        Me.lblNumberOfLayers.Location = New System.Drawing.Point(18, 73)
        Me.lblNumberOfLayers.Name = "lblNumberOfLayers"
        Me.lblNumberOfLayers.Size = New System.Drawing.Size(67, 23)
        Me.lblNumberOfLayers.TabIndex = 28
        Me.lblNumberOfLayers.Text = "6"
        Me.lblNumberOfLayers.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSolderMaskBottom
        '
        Me.lblSolderMaskBottom.BackColor = System.Drawing.SystemColors.Info
        Me.lblSolderMaskBottom.Location = New System.Drawing.Point(318, 73)
        Me.lblSolderMaskBottom.Name = "lblSolderMaskBottom"
        Me.lblSolderMaskBottom.Size = New System.Drawing.Size(130, 23)
        Me.lblSolderMaskBottom.TabIndex = 38
        Me.lblSolderMaskBottom.Text = "Green"
        Me.lblSolderMaskBottom.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(318, 56)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(99, 13)
        Me.Label9.TabIndex = 37
        Me.Label9.Text = "SolderMask Bottom"
        '
        'lblSolderMaskTop
        '
        Me.lblSolderMaskTop.BackColor = System.Drawing.SystemColors.Info
        Me.lblSolderMaskTop.Location = New System.Drawing.Point(318, 23)
        Me.lblSolderMaskTop.Name = "lblSolderMaskTop"
        Me.lblSolderMaskTop.Size = New System.Drawing.Size(130, 23)
        Me.lblSolderMaskTop.TabIndex = 36
        Me.lblSolderMaskTop.Text = "Green"
        Me.lblSolderMaskTop.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(318, 6)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(85, 13)
        Me.Label11.TabIndex = 35
        Me.Label11.Text = "SolderMask Top"
        '
        'lblSilkScreenColorBottom
        '
        Me.lblSilkScreenColorBottom.BackColor = System.Drawing.SystemColors.Info
        Me.lblSilkScreenColorBottom.Location = New System.Drawing.Point(182, 73)
        Me.lblSilkScreenColorBottom.Name = "lblSilkScreenColorBottom"
        Me.lblSilkScreenColorBottom.Size = New System.Drawing.Size(130, 23)
        Me.lblSilkScreenColorBottom.TabIndex = 34
        Me.lblSilkScreenColorBottom.Text = "None"
        Me.lblSilkScreenColorBottom.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(182, 56)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(121, 13)
        Me.Label8.TabIndex = 33
        Me.Label8.Text = "SilkScreen Color Bottom"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(182, 6)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(107, 13)
        Me.Label7.TabIndex = 31
        Me.Label7.Text = "SilkScreen Color Top"
        '
        'lblSurfaceFinish
        '
        Me.lblSurfaceFinish.BackColor = System.Drawing.SystemColors.Info
        Me.lblSurfaceFinish.Location = New System.Drawing.Point(18, 123)
        Me.lblSurfaceFinish.Name = "lblSurfaceFinish"
        Me.lblSurfaceFinish.Size = New System.Drawing.Size(158, 23)
        Me.lblSurfaceFinish.TabIndex = 30
        Me.lblSurfaceFinish.Text = "Tin Lead"
        Me.lblSurfaceFinish.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(18, 106)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(74, 13)
        Me.Label6.TabIndex = 29
        Me.Label6.Text = "Surface Finish"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(18, 56)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 13)
        Me.Label5.TabIndex = 27
        Me.Label5.Text = "# of Layers"
        '
        'lblCuWeight_Outer
        '
        Me.lblCuWeight_Outer.BackColor = System.Drawing.SystemColors.Info
        Me.lblCuWeight_Outer.Location = New System.Drawing.Point(182, 123)
        Me.lblCuWeight_Outer.Name = "lblCuWeight_Outer"
        Me.lblCuWeight_Outer.Size = New System.Drawing.Size(130, 23)
        Me.lblCuWeight_Outer.TabIndex = 26
        Me.lblCuWeight_Outer.Text = "1 oz"
        Me.lblCuWeight_Outer.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(182, 106)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(92, 13)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "Cu Weight - Outer"
        '
        'lblPCBThickness
        '
        Me.lblPCBThickness.BackColor = System.Drawing.SystemColors.Info
        Me.lblPCBThickness.Location = New System.Drawing.Point(18, 23)
        Me.lblPCBThickness.Name = "lblPCBThickness"
        Me.lblPCBThickness.Size = New System.Drawing.Size(67, 23)
        Me.lblPCBThickness.TabIndex = 24
        Me.lblPCBThickness.Text = "0.062 in"
        Me.lblPCBThickness.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(18, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 13)
        Me.Label3.TabIndex = 23
        Me.Label3.Text = "Thickness"
        '
        'lblSilkScreenColorTop
        '
        Me.lblSilkScreenColorTop.BackColor = System.Drawing.SystemColors.Info
        Me.lblSilkScreenColorTop.Location = New System.Drawing.Point(182, 23)
        Me.lblSilkScreenColorTop.Name = "lblSilkScreenColorTop"
        Me.lblSilkScreenColorTop.Size = New System.Drawing.Size(130, 23)
        Me.lblSilkScreenColorTop.TabIndex = 32
        Me.lblSilkScreenColorTop.Text = "White"
        Me.lblSilkScreenColorTop.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCuWeight_Inner
        '
        Me.lblCuWeight_Inner.BackColor = System.Drawing.SystemColors.Info
        Me.lblCuWeight_Inner.Location = New System.Drawing.Point(318, 123)
        Me.lblCuWeight_Inner.Name = "lblCuWeight_Inner"
        Me.lblCuWeight_Inner.Size = New System.Drawing.Size(130, 23)
        Me.lblCuWeight_Inner.TabIndex = 44
        Me.lblCuWeight_Inner.Text = "1 oz"
        Me.lblCuWeight_Inner.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(318, 106)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 13)
        Me.Label2.TabIndex = 43
        Me.Label2.Text = "Cu Weight - Inner"
        '
        'Summary_General_PCB_Info
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblCuWeight_Inner)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblHeight)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.lblWidth)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.lblNumberOfLayers)
        Me.Controls.Add(Me.lblSolderMaskBottom)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.lblSolderMaskTop)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.lblSilkScreenColorBottom)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lblSurfaceFinish)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblCuWeight_Outer)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblPCBThickness)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblSilkScreenColorTop)
        Me.Name = "Summary_General_PCB_Info"
        Me.Size = New System.Drawing.Size(560, 525)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblHeight As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblWidth As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblNumberOfLayers As System.Windows.Forms.Label
    Friend WithEvents lblSolderMaskBottom As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblSolderMaskTop As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lblSilkScreenColorBottom As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblSurfaceFinish As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblCuWeight_Outer As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblPCBThickness As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblSilkScreenColorTop As System.Windows.Forms.Label
    Friend WithEvents lblCuWeight_Inner As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label

End Class
