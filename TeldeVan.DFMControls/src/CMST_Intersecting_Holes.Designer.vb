<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CMST_Intersecting_Holes
    Inherits TeldeVan.DFMControls.DFMUserControl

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
        Me.grpCurrentErrorDetails = New System.Windows.Forms.GroupBox()
        Me.grpRemainingErrors = New System.Windows.Forms.GroupBox()
        Me.btnReCheck = New System.Windows.Forms.Button()
        Me.lblRemainingErrors = New System.Windows.Forms.Label()
        Me.btnShowNext = New System.Windows.Forms.Button()
        Me.grpHole2 = New System.Windows.Forms.GroupBox()
        Me.lblYCoordinate2 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblXCoordinate2 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblHD2 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.grpHole1 = New System.Windows.Forms.GroupBox()
        Me.lblYCoordinate1 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblXCoordinate1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblHD1 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblLayerType = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.grpCurrentErrorDetails.SuspendLayout()
        Me.grpRemainingErrors.SuspendLayout()
        Me.grpHole2.SuspendLayout()
        Me.grpHole1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpCurrentErrorDetails
        '
        Me.grpCurrentErrorDetails.Controls.Add(Me.btnReCheck)
        Me.grpCurrentErrorDetails.Controls.Add(Me.btnShowNext)
        Me.grpCurrentErrorDetails.Controls.Add(Me.grpRemainingErrors)
        Me.grpCurrentErrorDetails.Controls.Add(Me.grpHole2)
        Me.grpCurrentErrorDetails.Controls.Add(Me.grpHole1)
        Me.grpCurrentErrorDetails.Location = New System.Drawing.Point(3, 135)
        Me.grpCurrentErrorDetails.Name = "grpCurrentErrorDetails"
        Me.grpCurrentErrorDetails.Size = New System.Drawing.Size(373, 208)
        Me.grpCurrentErrorDetails.TabIndex = 25
        Me.grpCurrentErrorDetails.TabStop = False
        Me.grpCurrentErrorDetails.Text = "Current Error Details"
        '
        'grpRemainingErrors
        '
        Me.grpRemainingErrors.Controls.Add(Me.lblLayerType)
        Me.grpRemainingErrors.Controls.Add(Me.Label5)
        Me.grpRemainingErrors.Controls.Add(Me.lblRemainingErrors)
        Me.grpRemainingErrors.Location = New System.Drawing.Point(238, 18)
        Me.grpRemainingErrors.Name = "grpRemainingErrors"
        Me.grpRemainingErrors.Size = New System.Drawing.Size(129, 184)
        Me.grpRemainingErrors.TabIndex = 26
        Me.grpRemainingErrors.TabStop = False
        Me.grpRemainingErrors.Text = "Remaining Errors"
        '
        'btnReCheck
        '
        Me.btnReCheck.Location = New System.Drawing.Point(9, 18)
        Me.btnReCheck.Name = "btnReCheck"
        Me.btnReCheck.Size = New System.Drawing.Size(95, 23)
        Me.btnReCheck.TabIndex = 8
        Me.btnReCheck.Text = "ReCheck"
        Me.btnReCheck.UseVisualStyleBackColor = True
        '
        'lblRemainingErrors
        '
        Me.lblRemainingErrors.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblRemainingErrors.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRemainingErrors.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRemainingErrors.Location = New System.Drawing.Point(7, 16)
        Me.lblRemainingErrors.Name = "lblRemainingErrors"
        Me.lblRemainingErrors.Size = New System.Drawing.Size(116, 23)
        Me.lblRemainingErrors.TabIndex = 6
        Me.lblRemainingErrors.Text = "TBD"
        Me.lblRemainingErrors.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnShowNext
        '
        Me.btnShowNext.Location = New System.Drawing.Point(128, 18)
        Me.btnShowNext.Name = "btnShowNext"
        Me.btnShowNext.Size = New System.Drawing.Size(95, 23)
        Me.btnShowNext.TabIndex = 7
        Me.btnShowNext.Text = "Show Next"
        Me.btnShowNext.UseVisualStyleBackColor = True
        '
        'grpHole2
        '
        Me.grpHole2.Controls.Add(Me.lblYCoordinate2)
        Me.grpHole2.Controls.Add(Me.Label8)
        Me.grpHole2.Controls.Add(Me.lblXCoordinate2)
        Me.grpHole2.Controls.Add(Me.Label12)
        Me.grpHole2.Controls.Add(Me.lblHD2)
        Me.grpHole2.Controls.Add(Me.Label14)
        Me.grpHole2.Location = New System.Drawing.Point(122, 50)
        Me.grpHole2.Name = "grpHole2"
        Me.grpHole2.Size = New System.Drawing.Size(110, 152)
        Me.grpHole2.TabIndex = 11
        Me.grpHole2.TabStop = False
        Me.grpHole2.Text = "Hole 2"
        '
        'lblYCoordinate2
        '
        Me.lblYCoordinate2.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblYCoordinate2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblYCoordinate2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblYCoordinate2.Location = New System.Drawing.Point(6, 121)
        Me.lblYCoordinate2.Name = "lblYCoordinate2"
        Me.lblYCoordinate2.Size = New System.Drawing.Size(95, 23)
        Me.lblYCoordinate2.TabIndex = 13
        Me.lblYCoordinate2.Text = "TBD"
        Me.lblYCoordinate2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 106)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(68, 13)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "Y Coordinate"
        '
        'lblXCoordinate2
        '
        Me.lblXCoordinate2.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblXCoordinate2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblXCoordinate2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblXCoordinate2.Location = New System.Drawing.Point(6, 78)
        Me.lblXCoordinate2.Name = "lblXCoordinate2"
        Me.lblXCoordinate2.Size = New System.Drawing.Size(95, 23)
        Me.lblXCoordinate2.TabIndex = 11
        Me.lblXCoordinate2.Text = "TBD"
        Me.lblXCoordinate2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 63)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(68, 13)
        Me.Label12.TabIndex = 10
        Me.Label12.Text = "X Coordinate"
        '
        'lblHD2
        '
        Me.lblHD2.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblHD2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHD2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHD2.Location = New System.Drawing.Point(6, 36)
        Me.lblHD2.Name = "lblHD2"
        Me.lblHD2.Size = New System.Drawing.Size(95, 23)
        Me.lblHD2.TabIndex = 9
        Me.lblHD2.Text = "TBD"
        Me.lblHD2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(6, 21)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(49, 13)
        Me.Label14.TabIndex = 8
        Me.Label14.Text = "Diameter"
        '
        'grpHole1
        '
        Me.grpHole1.Controls.Add(Me.lblYCoordinate1)
        Me.grpHole1.Controls.Add(Me.Label6)
        Me.grpHole1.Controls.Add(Me.lblXCoordinate1)
        Me.grpHole1.Controls.Add(Me.Label4)
        Me.grpHole1.Controls.Add(Me.lblHD1)
        Me.grpHole1.Controls.Add(Me.Label10)
        Me.grpHole1.Location = New System.Drawing.Point(3, 50)
        Me.grpHole1.Name = "grpHole1"
        Me.grpHole1.Size = New System.Drawing.Size(110, 152)
        Me.grpHole1.TabIndex = 10
        Me.grpHole1.TabStop = False
        Me.grpHole1.Text = "Hole 1"
        '
        'lblYCoordinate1
        '
        Me.lblYCoordinate1.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblYCoordinate1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblYCoordinate1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblYCoordinate1.Location = New System.Drawing.Point(6, 121)
        Me.lblYCoordinate1.Name = "lblYCoordinate1"
        Me.lblYCoordinate1.Size = New System.Drawing.Size(95, 23)
        Me.lblYCoordinate1.TabIndex = 13
        Me.lblYCoordinate1.Text = "TBD"
        Me.lblYCoordinate1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 106)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(68, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Y Coordinate"
        '
        'lblXCoordinate1
        '
        Me.lblXCoordinate1.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblXCoordinate1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblXCoordinate1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblXCoordinate1.Location = New System.Drawing.Point(6, 78)
        Me.lblXCoordinate1.Name = "lblXCoordinate1"
        Me.lblXCoordinate1.Size = New System.Drawing.Size(95, 23)
        Me.lblXCoordinate1.TabIndex = 11
        Me.lblXCoordinate1.Text = "TBD"
        Me.lblXCoordinate1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 63)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(68, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "X Coordinate"
        '
        'lblHD1
        '
        Me.lblHD1.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblHD1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHD1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHD1.Location = New System.Drawing.Point(6, 36)
        Me.lblHD1.Name = "lblHD1"
        Me.lblHD1.Size = New System.Drawing.Size(95, 23)
        Me.lblHD1.TabIndex = 9
        Me.lblHD1.Text = "TBD"
        Me.lblHD1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 21)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(49, 13)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "Diameter"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(132, 7)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(244, 122)
        Me.Panel1.TabIndex = 24
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.DarkRed
        Me.Label2.Location = New System.Drawing.Point(20, 71)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(173, 32)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Holes must not intersect" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "or overlap each other."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(20, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 32)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "1 = Hole 1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2 = Hole 2"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PictureBox1.Image = My.Resources.Resources.IntersectingHoles
        Me.PictureBox1.Location = New System.Drawing.Point(6, 7)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Padding = New System.Windows.Forms.Padding(7)
        Me.PictureBox1.Size = New System.Drawing.Size(120, 122)
        Me.PictureBox1.TabIndex = 23
        Me.PictureBox1.TabStop = False
        '
        'lblLayerType
        '
        Me.lblLayerType.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblLayerType.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLayerType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLayerType.Location = New System.Drawing.Point(7, 68)
        Me.lblLayerType.Name = "lblLayerType"
        Me.lblLayerType.Size = New System.Drawing.Size(116, 23)
        Me.lblLayerType.TabIndex = 11
        Me.lblLayerType.Text = "TBD"
        Me.lblLayerType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(7, 53)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Layer Type"
        '
        'CMST_Intersecting_Holes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.grpCurrentErrorDetails)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Name = "CMST_Intersecting_Holes"
        Me.Tag = "Common.Standard"
        Me.grpCurrentErrorDetails.ResumeLayout(False)
        Me.grpRemainingErrors.ResumeLayout(False)
        Me.grpRemainingErrors.PerformLayout()
        Me.grpHole2.ResumeLayout(False)
        Me.grpHole2.PerformLayout()
        Me.grpHole1.ResumeLayout(False)
        Me.grpHole1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpCurrentErrorDetails As System.Windows.Forms.GroupBox
    Friend WithEvents grpHole2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblYCoordinate2 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblXCoordinate2 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblHD2 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents grpHole1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblYCoordinate1 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblXCoordinate1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblHD1 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents grpRemainingErrors As System.Windows.Forms.GroupBox
    Friend WithEvents btnReCheck As System.Windows.Forms.Button
    Friend WithEvents lblRemainingErrors As System.Windows.Forms.Label
    Friend WithEvents btnShowNext As System.Windows.Forms.Button
    Friend WithEvents lblLayerType As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label

End Class
