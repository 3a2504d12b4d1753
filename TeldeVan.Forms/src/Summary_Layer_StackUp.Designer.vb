<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Summary_Layer_StackUp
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
        Me.lblOriginalLayerNumberAndName = New System.Windows.Forms.Label()
        Me.lblLayerScratch = New System.Windows.Forms.Label()
        Me.pnlLayerStackUp_Header = New System.Windows.Forms.Panel()
        Me.lblLayerType = New System.Windows.Forms.Label()
        Me.lblLayerPolarity = New System.Windows.Forms.Label()
        Me.lblLayerDescription = New System.Windows.Forms.Label()
        Me.pnlLayerStackUp_Body = New System.Windows.Forms.Panel()
        Me.pnlLayerStackUp_Header.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblOriginalLayerNumberAndName
        '
        Me.lblOriginalLayerNumberAndName.BackColor = System.Drawing.SystemColors.HotTrack
        Me.lblOriginalLayerNumberAndName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblOriginalLayerNumberAndName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOriginalLayerNumberAndName.ForeColor = System.Drawing.Color.Yellow
        Me.lblOriginalLayerNumberAndName.Location = New System.Drawing.Point(129, 0)
        Me.lblOriginalLayerNumberAndName.Name = "lblOriginalLayerNumberAndName"
        Me.lblOriginalLayerNumberAndName.Size = New System.Drawing.Size(179, 31)
        Me.lblOriginalLayerNumberAndName.TabIndex = 23
        Me.lblOriginalLayerNumberAndName.Text = "Original Layer #, Layer Name"
        Me.lblOriginalLayerNumberAndName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLayerScratch
        '
        Me.lblLayerScratch.BackColor = System.Drawing.SystemColors.HotTrack
        Me.lblLayerScratch.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblLayerScratch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLayerScratch.ForeColor = System.Drawing.Color.Yellow
        Me.lblLayerScratch.Location = New System.Drawing.Point(471, 0)
        Me.lblLayerScratch.Name = "lblLayerScratch"
        Me.lblLayerScratch.Size = New System.Drawing.Size(89, 31)
        Me.lblLayerScratch.TabIndex = 49
        Me.lblLayerScratch.Text = "Layer Scratch"
        Me.lblLayerScratch.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlLayerStackUp_Header
        '
        Me.pnlLayerStackUp_Header.Controls.Add(Me.lblOriginalLayerNumberAndName)
        Me.pnlLayerStackUp_Header.Controls.Add(Me.lblLayerType)
        Me.pnlLayerStackUp_Header.Controls.Add(Me.lblLayerPolarity)
        Me.pnlLayerStackUp_Header.Controls.Add(Me.lblLayerDescription)
        Me.pnlLayerStackUp_Header.Controls.Add(Me.lblLayerScratch)
        Me.pnlLayerStackUp_Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlLayerStackUp_Header.Location = New System.Drawing.Point(0, 0)
        Me.pnlLayerStackUp_Header.Name = "pnlLayerStackUp_Header"
        Me.pnlLayerStackUp_Header.Size = New System.Drawing.Size(560, 31)
        Me.pnlLayerStackUp_Header.TabIndex = 75
        '
        'lblLayerType
        '
        Me.lblLayerType.BackColor = System.Drawing.SystemColors.HotTrack
        Me.lblLayerType.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblLayerType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLayerType.ForeColor = System.Drawing.Color.Yellow
        Me.lblLayerType.Location = New System.Drawing.Point(308, 0)
        Me.lblLayerType.Name = "lblLayerType"
        Me.lblLayerType.Size = New System.Drawing.Size(74, 31)
        Me.lblLayerType.TabIndex = 65
        Me.lblLayerType.Text = "Layer Type"
        Me.lblLayerType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLayerPolarity
        '
        Me.lblLayerPolarity.BackColor = System.Drawing.SystemColors.HotTrack
        Me.lblLayerPolarity.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblLayerPolarity.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLayerPolarity.ForeColor = System.Drawing.Color.Yellow
        Me.lblLayerPolarity.Location = New System.Drawing.Point(382, 0)
        Me.lblLayerPolarity.Name = "lblLayerPolarity"
        Me.lblLayerPolarity.Size = New System.Drawing.Size(89, 31)
        Me.lblLayerPolarity.TabIndex = 64
        Me.lblLayerPolarity.Text = "Layer Polarity"
        Me.lblLayerPolarity.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLayerDescription
        '
        Me.lblLayerDescription.BackColor = System.Drawing.SystemColors.HotTrack
        Me.lblLayerDescription.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblLayerDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLayerDescription.ForeColor = System.Drawing.Color.Yellow
        Me.lblLayerDescription.Location = New System.Drawing.Point(0, 0)
        Me.lblLayerDescription.Name = "lblLayerDescription"
        Me.lblLayerDescription.Size = New System.Drawing.Size(129, 31)
        Me.lblLayerDescription.TabIndex = 63
        Me.lblLayerDescription.Text = "Layer Description"
        Me.lblLayerDescription.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlLayerStackUp_Body
        '
        Me.pnlLayerStackUp_Body.AutoScroll = True
        Me.pnlLayerStackUp_Body.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlLayerStackUp_Body.Location = New System.Drawing.Point(0, 31)
        Me.pnlLayerStackUp_Body.Name = "pnlLayerStackUp_Body"
        Me.pnlLayerStackUp_Body.Size = New System.Drawing.Size(560, 494)
        Me.pnlLayerStackUp_Body.TabIndex = 76
        '
        'Summary_Layer_StackUp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlLayerStackUp_Body)
        Me.Controls.Add(Me.pnlLayerStackUp_Header)
        Me.Name = "Summary_Layer_StackUp"
        Me.Size = New System.Drawing.Size(560, 525)
        Me.pnlLayerStackUp_Header.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblOriginalLayerNumberAndName As System.Windows.Forms.Label
    Friend WithEvents lblLayerScratch As System.Windows.Forms.Label
    Friend WithEvents pnlLayerStackUp_Header As System.Windows.Forms.Panel
    Friend WithEvents pnlLayerStackUp_Body As System.Windows.Forms.Panel
    Friend WithEvents lblLayerDescription As System.Windows.Forms.Label
    Friend WithEvents lblLayerType As System.Windows.Forms.Label
    Friend WithEvents lblLayerPolarity As System.Windows.Forms.Label
    
End Class
