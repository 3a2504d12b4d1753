<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CMST_Only_Drill_Tools_On_Drill_Layers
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CMST_Only_Drill_Tools_On_Drill_Layers))
        Me.grpErrorStatus = New System.Windows.Forms.GroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblNPTHonlyNPTH_Status = New System.Windows.Forms.Label()
        Me.imglstOnlyNCTools = New System.Windows.Forms.ImageList(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblPTHonlyPTHStatus = New System.Windows.Forms.Label()
        Me.pnlAllToolsMapped = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblAllToolsMapped_Status = New System.Windows.Forms.Label()
        Me.pnlOnlyNCTools = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblOnlyNC_Status = New System.Windows.Forms.Label()
        Me.grpErrors = New System.Windows.Forms.GroupBox()
        Me.btnCorrectErrors = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblWrongLayer_PlatedDrills = New System.Windows.Forms.Label()
        Me.lblWrongLayer_NonPlatedDrills = New System.Windows.Forms.Label()
        Me.lblWrongLayer_Total = New System.Windows.Forms.Label()
        Me.lblStatus_TotalErrors = New System.Windows.Forms.Label()
        Me.lblStatus_NonPlatedDrills = New System.Windows.Forms.Label()
        Me.lblStatus_PlatedDrills = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblUnmappedErrors_PlatedDrills = New System.Windows.Forms.Label()
        Me.lblNotNCErrors_PlatedDrills = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblUnmappedErrors_NonPlatedDrills = New System.Windows.Forms.Label()
        Me.lblNotNCErrors_NonPlatedDrills = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblSelectedLayerType = New System.Windows.Forms.Label()
        Me.btnReCheck = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblUnmappedErrors_Total = New System.Windows.Forms.Label()
        Me.lblNotNCErrors_Total = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.grpErrorStatus.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlAllToolsMapped.SuspendLayout()
        Me.pnlOnlyNCTools.SuspendLayout()
        Me.grpErrors.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpErrorStatus
        '
        Me.grpErrorStatus.Controls.Add(Me.Panel1)
        Me.grpErrorStatus.Controls.Add(Me.pnlAllToolsMapped)
        Me.grpErrorStatus.Controls.Add(Me.pnlOnlyNCTools)
        Me.grpErrorStatus.Location = New System.Drawing.Point(5, 3)
        Me.grpErrorStatus.Name = "grpErrorStatus"
        Me.grpErrorStatus.Size = New System.Drawing.Size(363, 176)
        Me.grpErrorStatus.TabIndex = 18
        Me.grpErrorStatus.TabStop = False
        Me.grpErrorStatus.Text = "Error Status"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.lblNPTHonlyNPTH_Status)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.lblPTHonlyPTHStatus)
        Me.Panel1.Location = New System.Drawing.Point(6, 109)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(350, 61)
        Me.Panel1.TabIndex = 28
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(37, 35)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(309, 16)
        Me.Label8.TabIndex = 25
        Me.Label8.Text = "NonPlated Drills Layer contains only NPTH."
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNPTHonlyNPTH_Status
        '
        Me.lblNPTHonlyNPTH_Status.ImageIndex = 0
        Me.lblNPTHonlyNPTH_Status.ImageList = Me.imglstOnlyNCTools
        Me.lblNPTHonlyNPTH_Status.Location = New System.Drawing.Point(9, 35)
        Me.lblNPTHonlyNPTH_Status.Name = "lblNPTHonlyNPTH_Status"
        Me.lblNPTHonlyNPTH_Status.Size = New System.Drawing.Size(22, 22)
        Me.lblNPTHonlyNPTH_Status.TabIndex = 24
        '
        'imglstOnlyNCTools
        '
        Me.imglstOnlyNCTools.ImageStream = CType(resources.GetObject("imglstOnlyNCTools.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglstOnlyNCTools.TransparentColor = System.Drawing.Color.Transparent
        Me.imglstOnlyNCTools.Images.SetKeyName(0, "MyDrillSizesOK.png")
        Me.imglstOnlyNCTools.Images.SetKeyName(1, "MyDrillSizesError.png")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(37, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(270, 16)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "Plated Drills Layer contains only PTH."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPTHonlyPTHStatus
        '
        Me.lblPTHonlyPTHStatus.ImageIndex = 0
        Me.lblPTHonlyPTHStatus.ImageList = Me.imglstOnlyNCTools
        Me.lblPTHonlyPTHStatus.Location = New System.Drawing.Point(9, 8)
        Me.lblPTHonlyPTHStatus.Name = "lblPTHonlyPTHStatus"
        Me.lblPTHonlyPTHStatus.Size = New System.Drawing.Size(22, 22)
        Me.lblPTHonlyPTHStatus.TabIndex = 22
        '
        'pnlAllToolsMapped
        '
        Me.pnlAllToolsMapped.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlAllToolsMapped.Controls.Add(Me.Label2)
        Me.pnlAllToolsMapped.Controls.Add(Me.lblAllToolsMapped_Status)
        Me.pnlAllToolsMapped.Location = New System.Drawing.Point(7, 65)
        Me.pnlAllToolsMapped.Name = "pnlAllToolsMapped"
        Me.pnlAllToolsMapped.Size = New System.Drawing.Size(350, 38)
        Me.pnlAllToolsMapped.TabIndex = 27
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(36, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(201, 16)
        Me.Label2.TabIndex = 23
        Me.Label2.Text = "All Tool codes are mapped."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAllToolsMapped_Status
        '
        Me.lblAllToolsMapped_Status.ImageIndex = 0
        Me.lblAllToolsMapped_Status.ImageList = Me.imglstOnlyNCTools
        Me.lblAllToolsMapped_Status.Location = New System.Drawing.Point(8, 11)
        Me.lblAllToolsMapped_Status.Name = "lblAllToolsMapped_Status"
        Me.lblAllToolsMapped_Status.Size = New System.Drawing.Size(22, 22)
        Me.lblAllToolsMapped_Status.TabIndex = 22
        '
        'pnlOnlyNCTools
        '
        Me.pnlOnlyNCTools.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlOnlyNCTools.Controls.Add(Me.Label6)
        Me.pnlOnlyNCTools.Controls.Add(Me.lblOnlyNC_Status)
        Me.pnlOnlyNCTools.Location = New System.Drawing.Point(7, 16)
        Me.pnlOnlyNCTools.Name = "pnlOnlyNCTools"
        Me.pnlOnlyNCTools.Size = New System.Drawing.Size(350, 43)
        Me.pnlOnlyNCTools.TabIndex = 26
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(36, 5)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(250, 32)
        Me.Label6.TabIndex = 23
        Me.Label6.Text = "The drill data contains only NC tool" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "infomation (no tr" & _
    "aces, pads, etc.)."
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOnlyNC_Status
        '
        Me.lblOnlyNC_Status.ImageIndex = 0
        Me.lblOnlyNC_Status.ImageList = Me.imglstOnlyNCTools
        Me.lblOnlyNC_Status.Location = New System.Drawing.Point(8, 12)
        Me.lblOnlyNC_Status.Name = "lblOnlyNC_Status"
        Me.lblOnlyNC_Status.Size = New System.Drawing.Size(22, 22)
        Me.lblOnlyNC_Status.TabIndex = 22
        '
        'grpErrors
        '
        Me.grpErrors.Controls.Add(Me.btnCorrectErrors)
        Me.grpErrors.Controls.Add(Me.Label12)
        Me.grpErrors.Controls.Add(Me.lblWrongLayer_PlatedDrills)
        Me.grpErrors.Controls.Add(Me.lblWrongLayer_NonPlatedDrills)
        Me.grpErrors.Controls.Add(Me.lblWrongLayer_Total)
        Me.grpErrors.Controls.Add(Me.lblStatus_TotalErrors)
        Me.grpErrors.Controls.Add(Me.lblStatus_NonPlatedDrills)
        Me.grpErrors.Controls.Add(Me.lblStatus_PlatedDrills)
        Me.grpErrors.Controls.Add(Me.Label10)
        Me.grpErrors.Controls.Add(Me.lblUnmappedErrors_PlatedDrills)
        Me.grpErrors.Controls.Add(Me.lblNotNCErrors_PlatedDrills)
        Me.grpErrors.Controls.Add(Me.Label7)
        Me.grpErrors.Controls.Add(Me.lblUnmappedErrors_NonPlatedDrills)
        Me.grpErrors.Controls.Add(Me.lblNotNCErrors_NonPlatedDrills)
        Me.grpErrors.Controls.Add(Me.Label3)
        Me.grpErrors.Controls.Add(Me.lblSelectedLayerType)
        Me.grpErrors.Controls.Add(Me.btnReCheck)
        Me.grpErrors.Controls.Add(Me.Label5)
        Me.grpErrors.Controls.Add(Me.Label4)
        Me.grpErrors.Controls.Add(Me.lblUnmappedErrors_Total)
        Me.grpErrors.Controls.Add(Me.lblNotNCErrors_Total)
        Me.grpErrors.Location = New System.Drawing.Point(11, 191)
        Me.grpErrors.Name = "grpErrors"
        Me.grpErrors.Size = New System.Drawing.Size(363, 146)
        Me.grpErrors.TabIndex = 25
        Me.grpErrors.TabStop = False
        Me.grpErrors.Text = "Errors"
        '
        'btnCorrectErrors
        '
        Me.btnCorrectErrors.Location = New System.Drawing.Point(146, 112)
        Me.btnCorrectErrors.Name = "btnCorrectErrors"
        Me.btnCorrectErrors.Size = New System.Drawing.Size(128, 23)
        Me.btnCorrectErrors.TabIndex = 43
        Me.btnCorrectErrors.Text = "Correct Errors"
        Me.btnCorrectErrors.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(269, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(68, 13)
        Me.Label12.TabIndex = 42
        Me.Label12.Text = "Wrong Layer"
        '
        'lblWrongLayer_PlatedDrills
        '
        Me.lblWrongLayer_PlatedDrills.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblWrongLayer_PlatedDrills.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblWrongLayer_PlatedDrills.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblWrongLayer_PlatedDrills.Location = New System.Drawing.Point(272, 35)
        Me.lblWrongLayer_PlatedDrills.Name = "lblWrongLayer_PlatedDrills"
        Me.lblWrongLayer_PlatedDrills.Size = New System.Drawing.Size(60, 23)
        Me.lblWrongLayer_PlatedDrills.TabIndex = 41
        Me.lblWrongLayer_PlatedDrills.Text = "TBD"
        Me.lblWrongLayer_PlatedDrills.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblWrongLayer_NonPlatedDrills
        '
        Me.lblWrongLayer_NonPlatedDrills.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblWrongLayer_NonPlatedDrills.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblWrongLayer_NonPlatedDrills.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblWrongLayer_NonPlatedDrills.Location = New System.Drawing.Point(272, 59)
        Me.lblWrongLayer_NonPlatedDrills.Name = "lblWrongLayer_NonPlatedDrills"
        Me.lblWrongLayer_NonPlatedDrills.Size = New System.Drawing.Size(60, 23)
        Me.lblWrongLayer_NonPlatedDrills.TabIndex = 40
        Me.lblWrongLayer_NonPlatedDrills.Text = "TBD"
        Me.lblWrongLayer_NonPlatedDrills.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblWrongLayer_Total
        '
        Me.lblWrongLayer_Total.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblWrongLayer_Total.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblWrongLayer_Total.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblWrongLayer_Total.Location = New System.Drawing.Point(272, 83)
        Me.lblWrongLayer_Total.Name = "lblWrongLayer_Total"
        Me.lblWrongLayer_Total.Size = New System.Drawing.Size(60, 23)
        Me.lblWrongLayer_Total.TabIndex = 39
        Me.lblWrongLayer_Total.Text = "TBD"
        Me.lblWrongLayer_Total.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStatus_TotalErrors
        '
        Me.lblStatus_TotalErrors.ImageIndex = 0
        Me.lblStatus_TotalErrors.ImageList = Me.imglstOnlyNCTools
        Me.lblStatus_TotalErrors.Location = New System.Drawing.Point(335, 84)
        Me.lblStatus_TotalErrors.Name = "lblStatus_TotalErrors"
        Me.lblStatus_TotalErrors.Size = New System.Drawing.Size(22, 22)
        Me.lblStatus_TotalErrors.TabIndex = 38
        '
        'lblStatus_NonPlatedDrills
        '
        Me.lblStatus_NonPlatedDrills.ImageIndex = 0
        Me.lblStatus_NonPlatedDrills.ImageList = Me.imglstOnlyNCTools
        Me.lblStatus_NonPlatedDrills.Location = New System.Drawing.Point(335, 61)
        Me.lblStatus_NonPlatedDrills.Name = "lblStatus_NonPlatedDrills"
        Me.lblStatus_NonPlatedDrills.Size = New System.Drawing.Size(22, 22)
        Me.lblStatus_NonPlatedDrills.TabIndex = 37
        '
        'lblStatus_PlatedDrills
        '
        Me.lblStatus_PlatedDrills.ImageIndex = 0
        Me.lblStatus_PlatedDrills.ImageList = Me.imglstOnlyNCTools
        Me.lblStatus_PlatedDrills.Location = New System.Drawing.Point(335, 37)
        Me.lblStatus_PlatedDrills.Name = "lblStatus_PlatedDrills"
        Me.lblStatus_PlatedDrills.Size = New System.Drawing.Size(22, 22)
        Me.lblStatus_PlatedDrills.TabIndex = 36
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(13, 36)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(123, 23)
        Me.Label10.TabIndex = 35
        Me.Label10.Text = "Plated Drills"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblUnmappedErrors_PlatedDrills
        '
        Me.lblUnmappedErrors_PlatedDrills.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblUnmappedErrors_PlatedDrills.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblUnmappedErrors_PlatedDrills.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUnmappedErrors_PlatedDrills.Location = New System.Drawing.Point(209, 35)
        Me.lblUnmappedErrors_PlatedDrills.Name = "lblUnmappedErrors_PlatedDrills"
        Me.lblUnmappedErrors_PlatedDrills.Size = New System.Drawing.Size(60, 23)
        Me.lblUnmappedErrors_PlatedDrills.TabIndex = 34
        Me.lblUnmappedErrors_PlatedDrills.Text = "TBD"
        Me.lblUnmappedErrors_PlatedDrills.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNotNCErrors_PlatedDrills
        '
        Me.lblNotNCErrors_PlatedDrills.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblNotNCErrors_PlatedDrills.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNotNCErrors_PlatedDrills.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNotNCErrors_PlatedDrills.Location = New System.Drawing.Point(146, 36)
        Me.lblNotNCErrors_PlatedDrills.Name = "lblNotNCErrors_PlatedDrills"
        Me.lblNotNCErrors_PlatedDrills.Size = New System.Drawing.Size(60, 23)
        Me.lblNotNCErrors_PlatedDrills.TabIndex = 33
        Me.lblNotNCErrors_PlatedDrills.Text = "TBD"
        Me.lblNotNCErrors_PlatedDrills.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(13, 60)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(123, 23)
        Me.Label7.TabIndex = 32
        Me.Label7.Text = "NonPlated Drills"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblUnmappedErrors_NonPlatedDrills
        '
        Me.lblUnmappedErrors_NonPlatedDrills.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblUnmappedErrors_NonPlatedDrills.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblUnmappedErrors_NonPlatedDrills.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUnmappedErrors_NonPlatedDrills.Location = New System.Drawing.Point(209, 59)
        Me.lblUnmappedErrors_NonPlatedDrills.Name = "lblUnmappedErrors_NonPlatedDrills"
        Me.lblUnmappedErrors_NonPlatedDrills.Size = New System.Drawing.Size(60, 23)
        Me.lblUnmappedErrors_NonPlatedDrills.TabIndex = 31
        Me.lblUnmappedErrors_NonPlatedDrills.Text = "TBD"
        Me.lblUnmappedErrors_NonPlatedDrills.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNotNCErrors_NonPlatedDrills
        '
        Me.lblNotNCErrors_NonPlatedDrills.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblNotNCErrors_NonPlatedDrills.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNotNCErrors_NonPlatedDrills.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNotNCErrors_NonPlatedDrills.Location = New System.Drawing.Point(146, 60)
        Me.lblNotNCErrors_NonPlatedDrills.Name = "lblNotNCErrors_NonPlatedDrills"
        Me.lblNotNCErrors_NonPlatedDrills.Size = New System.Drawing.Size(60, 23)
        Me.lblNotNCErrors_NonPlatedDrills.TabIndex = 30
        Me.lblNotNCErrors_NonPlatedDrills.Text = "TBD"
        Me.lblNotNCErrors_NonPlatedDrills.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(105, 13)
        Me.Label3.TabIndex = 29
        Me.Label3.Text = "Selected Layer Type"
        '
        'lblSelectedLayerType
        '
        Me.lblSelectedLayerType.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblSelectedLayerType.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSelectedLayerType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSelectedLayerType.Location = New System.Drawing.Point(13, 84)
        Me.lblSelectedLayerType.Name = "lblSelectedLayerType"
        Me.lblSelectedLayerType.Size = New System.Drawing.Size(123, 23)
        Me.lblSelectedLayerType.TabIndex = 28
        Me.lblSelectedLayerType.Text = "Total Errors"
        Me.lblSelectedLayerType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnReCheck
        '
        Me.btnReCheck.Location = New System.Drawing.Point(280, 112)
        Me.btnReCheck.Name = "btnReCheck"
        Me.btnReCheck.Size = New System.Drawing.Size(77, 23)
        Me.btnReCheck.TabIndex = 26
        Me.btnReCheck.Text = "ReCheck"
        Me.btnReCheck.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(206, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(59, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Unmapped"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(143, 17)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(42, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Not NC"
        '
        'lblUnmappedErrors_Total
        '
        Me.lblUnmappedErrors_Total.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblUnmappedErrors_Total.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblUnmappedErrors_Total.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUnmappedErrors_Total.Location = New System.Drawing.Point(209, 83)
        Me.lblUnmappedErrors_Total.Name = "lblUnmappedErrors_Total"
        Me.lblUnmappedErrors_Total.Size = New System.Drawing.Size(60, 23)
        Me.lblUnmappedErrors_Total.TabIndex = 7
        Me.lblUnmappedErrors_Total.Text = "TBD"
        Me.lblUnmappedErrors_Total.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNotNCErrors_Total
        '
        Me.lblNotNCErrors_Total.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblNotNCErrors_Total.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNotNCErrors_Total.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNotNCErrors_Total.Location = New System.Drawing.Point(146, 84)
        Me.lblNotNCErrors_Total.Name = "lblNotNCErrors_Total"
        Me.lblNotNCErrors_Total.Size = New System.Drawing.Size(60, 23)
        Me.lblNotNCErrors_Total.TabIndex = 6
        Me.lblNotNCErrors_Total.Text = "TBD"
        Me.lblNotNCErrors_Total.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel2.Controls.Add(Me.grpErrorStatus)
        Me.Panel2.Location = New System.Drawing.Point(6, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(371, 182)
        Me.Panel2.TabIndex = 28
        '
        'CMST_Only_Drill_Tools_On_Drill_Layers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.grpErrors)
        Me.Name = "CMST_Only_Drill_Tools_On_Drill_Layers"
        Me.Tag = "Common.Standard"
        Me.grpErrorStatus.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlAllToolsMapped.ResumeLayout(False)
        Me.pnlAllToolsMapped.PerformLayout()
        Me.pnlOnlyNCTools.ResumeLayout(False)
        Me.pnlOnlyNCTools.PerformLayout()
        Me.grpErrors.ResumeLayout(False)
        Me.grpErrors.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpErrorStatus As System.Windows.Forms.GroupBox
    Friend WithEvents imglstOnlyNCTools As System.Windows.Forms.ImageList
    Friend WithEvents pnlOnlyNCTools As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblOnlyNC_Status As System.Windows.Forms.Label
    Friend WithEvents pnlAllToolsMapped As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblAllToolsMapped_Status As System.Windows.Forms.Label
    Friend WithEvents grpErrors As System.Windows.Forms.GroupBox
    Friend WithEvents lblNotNCErrors_Total As System.Windows.Forms.Label
    Friend WithEvents btnReCheck As System.Windows.Forms.Button
    Friend WithEvents lblUnmappedErrors_Total As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblSelectedLayerType As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblUnmappedErrors_PlatedDrills As System.Windows.Forms.Label
    Friend WithEvents lblNotNCErrors_PlatedDrills As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblUnmappedErrors_NonPlatedDrills As System.Windows.Forms.Label
    Friend WithEvents lblNotNCErrors_NonPlatedDrills As System.Windows.Forms.Label
    Friend WithEvents lblStatus_TotalErrors As System.Windows.Forms.Label
    Friend WithEvents lblStatus_NonPlatedDrills As System.Windows.Forms.Label
    Friend WithEvents lblStatus_PlatedDrills As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblWrongLayer_PlatedDrills As System.Windows.Forms.Label
    Friend WithEvents lblWrongLayer_NonPlatedDrills As System.Windows.Forms.Label
    Friend WithEvents lblWrongLayer_Total As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblPTHonlyPTHStatus As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblNPTHonlyNPTH_Status As System.Windows.Forms.Label
    Friend WithEvents btnCorrectErrors As System.Windows.Forms.Button

End Class
