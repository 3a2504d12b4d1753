<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Show_DFM_Parameters
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnCheckForUpdate = New System.Windows.Forms.Button()
        Me.lblDFMRuleSet = New System.Windows.Forms.Label()
        Me.lblPCBVendor = New System.Windows.Forms.Label()
        Me.tpAllowedDrillSizes = New System.Windows.Forms.TabPage()
        Me.grpHoleSpacing = New System.Windows.Forms.GroupBox()
        Me.txtMinimumHoleSpacingHighError = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.txtMinimumHoleSpacingLowError = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.txtMinimumHoleSpacingHighWarning = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.txtHoleRangeHigh = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.txtMinimumHoleSpacingLowWarning = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtHoleRangeLow = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.lstFinishedNonPlatedHolesAvailable = New System.Windows.Forms.ListBox()
        Me.grpFinishedHoleSizesAvailable = New System.Windows.Forms.GroupBox()
        Me.lstFinishedPlatedHoleSizesAvailable = New System.Windows.Forms.ListBox()
        Me.grpHoleDensity = New System.Windows.Forms.GroupBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblHoleDensitySurcharge = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblMaximumHoleDensity = New System.Windows.Forms.Label()
        Me.tpSolderMask = New System.Windows.Forms.TabPage()
        Me.grpAvailableSolderMaskProcesses = New System.Windows.Forms.GroupBox()
        Me.lstAvailableSolderMaskProcesses = New System.Windows.Forms.ListBox()
        Me.tpSilkScreen = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lstAvailableSilkScreenProcesses = New System.Windows.Forms.ListBox()
        Me.tpGeometryRules = New System.Windows.Forms.TabPage()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.lblMinimumWebRounds_Warning = New System.Windows.Forms.Label()
        Me.lblMinimumWebStraights_Warning = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.grpStopOnSolderMaskWarnings = New System.Windows.Forms.GroupBox()
        Me.optStopOnSolderMaskWarnings_No = New System.Windows.Forms.RadioButton()
        Me.optStopOnSolderMaskWarnings_Yes = New System.Windows.Forms.RadioButton()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.lblMinimumCharacterSpacing_Warning = New System.Windows.Forms.Label()
        Me.lblMinimumCharacterThickness_Warning = New System.Windows.Forms.Label()
        Me.lblMinimumCharacterSpacing_Error = New System.Windows.Forms.Label()
        Me.lblMinimumCharacterThickness_Error = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.grpStopOnSilkScreenWarnings = New System.Windows.Forms.GroupBox()
        Me.optStopOnSilkScreenWarnings_No = New System.Windows.Forms.RadioButton()
        Me.optStopOnSilkScreenWarnings_Yes = New System.Windows.Forms.RadioButton()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.grpMinimumTraceWidthAndMinimumSpacing = New System.Windows.Forms.GroupBox()
        Me.grpMinimumSpacing = New System.Windows.Forms.GroupBox()
        Me.lblMS_HighestCost = New System.Windows.Forms.Label()
        Me.lblMS_MediumCost = New System.Windows.Forms.Label()
        Me.lblMS_LowestCost = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.grpMinimumTraceWidth = New System.Windows.Forms.GroupBox()
        Me.lblMTW_HighestCost = New System.Windows.Forms.Label()
        Me.lblMTW_MediumCost = New System.Windows.Forms.Label()
        Me.lblMTW_LowestCost = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.lstCopperThickness = New System.Windows.Forms.ListBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.grpCopperLayers_Inner = New System.Windows.Forms.GroupBox()
        Me.lblMinimumEdgeClearance_Inner = New System.Windows.Forms.Label()
        Me.lblMinimumAnnularRing_Inner = New System.Windows.Forms.Label()
        Me.lblMinimumDrillClearance_Inner = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.grpCopperLayers_Outer = New System.Windows.Forms.GroupBox()
        Me.lblMinimumEdgeClearance_Outer = New System.Windows.Forms.Label()
        Me.lblMinimumAnnularRing_Outer = New System.Windows.Forms.Label()
        Me.lblMinimumDrillClearance_Outer = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.tpPCBSize = New System.Windows.Forms.TabPage()
        Me.lblMinimumPCBArea = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblMinimumPCBSizeYAxis = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblMinimumPCBSizeXAxis = New System.Windows.Forms.Label()
        Me.lblMaximumPCBArea = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.lblMaximumPCBSizeYAxis = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.lblMaximumPCBSizeXAxis = New System.Windows.Forms.Label()
        Me.tcDFMParameters = New System.Windows.Forms.TabControl()
        Me.tpPCBConstruction = New System.Windows.Forms.TabPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.lstSurfaceFinishes = New System.Windows.Forms.ListBox()
        Me.pnlCoreMaterial = New System.Windows.Forms.Panel()
        Me.grpCoreMaterial = New System.Windows.Forms.GroupBox()
        Me.lstCoreMaterial = New System.Windows.Forms.ListBox()
        Me.pnlCuWeights = New System.Windows.Forms.Panel()
        Me.grpCuWeights = New System.Windows.Forms.GroupBox()
        Me.lstCopperWeights = New System.Windows.Forms.ListBox()
        Me.pnlThicknesses = New System.Windows.Forms.Panel()
        Me.grpThicknesses = New System.Windows.Forms.GroupBox()
        Me.lstBoardThicknesses = New System.Windows.Forms.ListBox()
        Me.pnlLayerCounts = New System.Windows.Forms.Panel()
        Me.grpLayerCounts = New System.Windows.Forms.GroupBox()
        Me.lstLayerCounts = New System.Windows.Forms.ListBox()
        Me.tpAllowedRoutSizes = New System.Windows.Forms.TabPage()
        Me.grpNonPlatedRoutSizesAvailable = New System.Windows.Forms.GroupBox()
        Me.lstNonPlatedRoutSizesAvailable = New System.Windows.Forms.ListBox()
        Me.grpPlatedRoutSizesAvailable = New System.Windows.Forms.GroupBox()
        Me.lstPlatedRoutSizesAvailable = New System.Windows.Forms.ListBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.tpAllowedDrillSizes.SuspendLayout()
        Me.grpHoleSpacing.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.grpFinishedHoleSizesAvailable.SuspendLayout()
        Me.grpHoleDensity.SuspendLayout()
        Me.tpSolderMask.SuspendLayout()
        Me.grpAvailableSolderMaskProcesses.SuspendLayout()
        Me.tpSilkScreen.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.tpGeometryRules.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.grpStopOnSolderMaskWarnings.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.grpStopOnSilkScreenWarnings.SuspendLayout()
        Me.grpMinimumTraceWidthAndMinimumSpacing.SuspendLayout()
        Me.grpMinimumSpacing.SuspendLayout()
        Me.grpMinimumTraceWidth.SuspendLayout()
        Me.grpCopperLayers_Inner.SuspendLayout()
        Me.grpCopperLayers_Outer.SuspendLayout()
        Me.tpPCBSize.SuspendLayout()
        Me.tcDFMParameters.SuspendLayout()
        Me.tpPCBConstruction.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.pnlCoreMaterial.SuspendLayout()
        Me.grpCoreMaterial.SuspendLayout()
        Me.pnlCuWeights.SuspendLayout()
        Me.grpCuWeights.SuspendLayout()
        Me.pnlThicknesses.SuspendLayout()
        Me.grpThicknesses.SuspendLayout()
        Me.pnlLayerCounts.SuspendLayout()
        Me.grpLayerCounts.SuspendLayout()
        Me.tpAllowedRoutSizes.SuspendLayout()
        Me.grpNonPlatedRoutSizesAvailable.SuspendLayout()
        Me.grpPlatedRoutSizesAvailable.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(489, 560)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(76, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "DFM Rule Set"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(207, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "PCB Vendor"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 17)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Minimum Spacing"
        '
        'btnCheckForUpdate
        '
        Me.btnCheckForUpdate.Location = New System.Drawing.Point(26, 562)
        Me.btnCheckForUpdate.Name = "btnCheckForUpdate"
        Me.btnCheckForUpdate.Size = New System.Drawing.Size(128, 23)
        Me.btnCheckForUpdate.TabIndex = 6
        Me.btnCheckForUpdate.Text = "Check For Update"
        Me.btnCheckForUpdate.UseVisualStyleBackColor = True
        '
        'lblDFMRuleSet
        '
        Me.lblDFMRuleSet.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblDFMRuleSet.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDFMRuleSet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDFMRuleSet.Location = New System.Drawing.Point(15, 25)
        Me.lblDFMRuleSet.Name = "lblDFMRuleSet"
        Me.lblDFMRuleSet.Size = New System.Drawing.Size(166, 23)
        Me.lblDFMRuleSet.TabIndex = 32
        Me.lblDFMRuleSet.Text = "TBD"
        Me.lblDFMRuleSet.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPCBVendor
        '
        Me.lblPCBVendor.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblPCBVendor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPCBVendor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPCBVendor.Location = New System.Drawing.Point(210, 25)
        Me.lblPCBVendor.Name = "lblPCBVendor"
        Me.lblPCBVendor.Size = New System.Drawing.Size(166, 23)
        Me.lblPCBVendor.TabIndex = 33
        Me.lblPCBVendor.Text = "TBD"
        Me.lblPCBVendor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tpAllowedDrillSizes
        '
        Me.tpAllowedDrillSizes.BackColor = System.Drawing.Color.Transparent
        Me.tpAllowedDrillSizes.Controls.Add(Me.grpHoleSpacing)
        Me.tpAllowedDrillSizes.Controls.Add(Me.GroupBox5)
        Me.tpAllowedDrillSizes.Controls.Add(Me.grpFinishedHoleSizesAvailable)
        Me.tpAllowedDrillSizes.Controls.Add(Me.grpHoleDensity)
        Me.tpAllowedDrillSizes.Location = New System.Drawing.Point(4, 22)
        Me.tpAllowedDrillSizes.Name = "tpAllowedDrillSizes"
        Me.tpAllowedDrillSizes.Size = New System.Drawing.Size(618, 476)
        Me.tpAllowedDrillSizes.TabIndex = 3
        Me.tpAllowedDrillSizes.Text = "Allowed Drill Sizes"
        Me.tpAllowedDrillSizes.UseVisualStyleBackColor = True
        '
        'grpHoleSpacing
        '
        Me.grpHoleSpacing.Controls.Add(Me.txtMinimumHoleSpacingHighError)
        Me.grpHoleSpacing.Controls.Add(Me.Label49)
        Me.grpHoleSpacing.Controls.Add(Me.txtMinimumHoleSpacingLowError)
        Me.grpHoleSpacing.Controls.Add(Me.Label50)
        Me.grpHoleSpacing.Controls.Add(Me.txtMinimumHoleSpacingHighWarning)
        Me.grpHoleSpacing.Controls.Add(Me.Label47)
        Me.grpHoleSpacing.Controls.Add(Me.txtHoleRangeHigh)
        Me.grpHoleSpacing.Controls.Add(Me.Label48)
        Me.grpHoleSpacing.Controls.Add(Me.txtMinimumHoleSpacingLowWarning)
        Me.grpHoleSpacing.Controls.Add(Me.Label28)
        Me.grpHoleSpacing.Controls.Add(Me.txtHoleRangeLow)
        Me.grpHoleSpacing.Controls.Add(Me.Label27)
        Me.grpHoleSpacing.Location = New System.Drawing.Point(324, 134)
        Me.grpHoleSpacing.Name = "grpHoleSpacing"
        Me.grpHoleSpacing.Size = New System.Drawing.Size(197, 300)
        Me.grpHoleSpacing.TabIndex = 21
        Me.grpHoleSpacing.TabStop = False
        Me.grpHoleSpacing.Text = "Hole Spacing"
        '
        'txtMinimumHoleSpacingHighError
        '
        Me.txtMinimumHoleSpacingHighError.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.txtMinimumHoleSpacingHighError.Location = New System.Drawing.Point(9, 277)
        Me.txtMinimumHoleSpacingHighError.Name = "txtMinimumHoleSpacingHighError"
        Me.txtMinimumHoleSpacingHighError.ReadOnly = True
        Me.txtMinimumHoleSpacingHighError.Size = New System.Drawing.Size(180, 20)
        Me.txtMinimumHoleSpacingHighError.TabIndex = 25
        Me.txtMinimumHoleSpacingHighError.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(6, 259)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(165, 13)
        Me.Label49.TabIndex = 26
        Me.Label49.Text = "Minimum Hole Spacing High Error"
        '
        'txtMinimumHoleSpacingLowError
        '
        Me.txtMinimumHoleSpacingLowError.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.txtMinimumHoleSpacingLowError.Location = New System.Drawing.Point(9, 132)
        Me.txtMinimumHoleSpacingLowError.Name = "txtMinimumHoleSpacingLowError"
        Me.txtMinimumHoleSpacingLowError.ReadOnly = True
        Me.txtMinimumHoleSpacingLowError.Size = New System.Drawing.Size(180, 20)
        Me.txtMinimumHoleSpacingLowError.TabIndex = 23
        Me.txtMinimumHoleSpacingLowError.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(6, 114)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(163, 13)
        Me.Label50.TabIndex = 24
        Me.Label50.Text = "Minimum Hole Spacing Low Error"
        '
        'txtMinimumHoleSpacingHighWarning
        '
        Me.txtMinimumHoleSpacingHighWarning.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.txtMinimumHoleSpacingHighWarning.Location = New System.Drawing.Point(9, 233)
        Me.txtMinimumHoleSpacingHighWarning.Name = "txtMinimumHoleSpacingHighWarning"
        Me.txtMinimumHoleSpacingHighWarning.ReadOnly = True
        Me.txtMinimumHoleSpacingHighWarning.Size = New System.Drawing.Size(180, 20)
        Me.txtMinimumHoleSpacingHighWarning.TabIndex = 21
        Me.txtMinimumHoleSpacingHighWarning.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(6, 215)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(183, 13)
        Me.Label47.TabIndex = 22
        Me.Label47.Text = "Minimum Hole Spacing High Warning"
        '
        'txtHoleRangeHigh
        '
        Me.txtHoleRangeHigh.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.txtHoleRangeHigh.Location = New System.Drawing.Point(9, 188)
        Me.txtHoleRangeHigh.Name = "txtHoleRangeHigh"
        Me.txtHoleRangeHigh.ReadOnly = True
        Me.txtHoleRangeHigh.Size = New System.Drawing.Size(180, 20)
        Me.txtHoleRangeHigh.TabIndex = 19
        Me.txtHoleRangeHigh.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(6, 170)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(89, 13)
        Me.Label48.TabIndex = 20
        Me.Label48.Text = "Hole Range High"
        '
        'txtMinimumHoleSpacingLowWarning
        '
        Me.txtMinimumHoleSpacingLowWarning.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.txtMinimumHoleSpacingLowWarning.Location = New System.Drawing.Point(9, 88)
        Me.txtMinimumHoleSpacingLowWarning.Name = "txtMinimumHoleSpacingLowWarning"
        Me.txtMinimumHoleSpacingLowWarning.ReadOnly = True
        Me.txtMinimumHoleSpacingLowWarning.Size = New System.Drawing.Size(180, 20)
        Me.txtMinimumHoleSpacingLowWarning.TabIndex = 17
        Me.txtMinimumHoleSpacingLowWarning.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(6, 70)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(181, 13)
        Me.Label28.TabIndex = 18
        Me.Label28.Text = "Minimum Hole Spacing Low Warning"
        '
        'txtHoleRangeLow
        '
        Me.txtHoleRangeLow.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.txtHoleRangeLow.Location = New System.Drawing.Point(9, 43)
        Me.txtHoleRangeLow.Name = "txtHoleRangeLow"
        Me.txtHoleRangeLow.ReadOnly = True
        Me.txtHoleRangeLow.Size = New System.Drawing.Size(180, 20)
        Me.txtHoleRangeLow.TabIndex = 15
        Me.txtHoleRangeLow.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(6, 25)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(87, 13)
        Me.Label27.TabIndex = 16
        Me.Label27.Text = "Hole Range Low"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.lstFinishedNonPlatedHolesAvailable)
        Me.GroupBox5.Location = New System.Drawing.Point(190, 11)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(128, 423)
        Me.GroupBox5.TabIndex = 20
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Finished NonPlated Hole Sizes Available"
        '
        'lstFinishedNonPlatedHolesAvailable
        '
        Me.lstFinishedNonPlatedHolesAvailable.FormattingEnabled = True
        Me.lstFinishedNonPlatedHolesAvailable.Items.AddRange(New Object() {"0.014", "0.020", "0.025", "0.029", "0.033", "0.036", "0.040", "0.043", "0.046", "0.053", "0.061", "0.067", "0.080", "0.087", "0.093", "0.100", "0.125", "0.141", "0.151", "0.167", "0.193", "0.251"})
        Me.lstFinishedNonPlatedHolesAvailable.Location = New System.Drawing.Point(3, 42)
        Me.lstFinishedNonPlatedHolesAvailable.Name = "lstFinishedNonPlatedHolesAvailable"
        Me.lstFinishedNonPlatedHolesAvailable.Size = New System.Drawing.Size(119, 368)
        Me.lstFinishedNonPlatedHolesAvailable.TabIndex = 16
        '
        'grpFinishedHoleSizesAvailable
        '
        Me.grpFinishedHoleSizesAvailable.Controls.Add(Me.lstFinishedPlatedHoleSizesAvailable)
        Me.grpFinishedHoleSizesAvailable.Location = New System.Drawing.Point(56, 11)
        Me.grpFinishedHoleSizesAvailable.Name = "grpFinishedHoleSizesAvailable"
        Me.grpFinishedHoleSizesAvailable.Size = New System.Drawing.Size(128, 423)
        Me.grpFinishedHoleSizesAvailable.TabIndex = 17
        Me.grpFinishedHoleSizesAvailable.TabStop = False
        Me.grpFinishedHoleSizesAvailable.Text = "Finished Plated Hole Sizes Available"
        '
        'lstFinishedPlatedHoleSizesAvailable
        '
        Me.lstFinishedPlatedHoleSizesAvailable.FormattingEnabled = True
        Me.lstFinishedPlatedHoleSizesAvailable.Items.AddRange(New Object() {"0.014", "0.020", "0.025", "0.029", "0.033", "0.036", "0.040", "0.043", "0.046", "0.053", "0.061", "0.067", "0.080", "0.087", "0.093", "0.100", "0.125", "0.141", "0.151", "0.167", "0.193", "0.251"})
        Me.lstFinishedPlatedHoleSizesAvailable.Location = New System.Drawing.Point(3, 42)
        Me.lstFinishedPlatedHoleSizesAvailable.Name = "lstFinishedPlatedHoleSizesAvailable"
        Me.lstFinishedPlatedHoleSizesAvailable.Size = New System.Drawing.Size(119, 368)
        Me.lstFinishedPlatedHoleSizesAvailable.TabIndex = 16
        '
        'grpHoleDensity
        '
        Me.grpHoleDensity.Controls.Add(Me.Label15)
        Me.grpHoleDensity.Controls.Add(Me.lblHoleDensitySurcharge)
        Me.grpHoleDensity.Controls.Add(Me.Label10)
        Me.grpHoleDensity.Controls.Add(Me.lblMaximumHoleDensity)
        Me.grpHoleDensity.Location = New System.Drawing.Point(324, 11)
        Me.grpHoleDensity.Name = "grpHoleDensity"
        Me.grpHoleDensity.Size = New System.Drawing.Size(197, 118)
        Me.grpHoleDensity.TabIndex = 18
        Me.grpHoleDensity.TabStop = False
        Me.grpHoleDensity.Text = "Hole Density"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(6, 66)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(119, 13)
        Me.Label15.TabIndex = 21
        Me.Label15.Text = "Hole Density Surcharge"
        '
        'lblHoleDensitySurcharge
        '
        Me.lblHoleDensitySurcharge.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblHoleDensitySurcharge.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHoleDensitySurcharge.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHoleDensitySurcharge.Location = New System.Drawing.Point(6, 84)
        Me.lblHoleDensitySurcharge.Name = "lblHoleDensitySurcharge"
        Me.lblHoleDensitySurcharge.Size = New System.Drawing.Size(181, 23)
        Me.lblHoleDensitySurcharge.TabIndex = 20
        Me.lblHoleDensitySurcharge.Text = "10 %"
        Me.lblHoleDensitySurcharge.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(114, 13)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "Maximum Hole Density"
        '
        'lblMaximumHoleDensity
        '
        Me.lblMaximumHoleDensity.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblMaximumHoleDensity.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMaximumHoleDensity.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMaximumHoleDensity.Location = New System.Drawing.Point(6, 34)
        Me.lblMaximumHoleDensity.Name = "lblMaximumHoleDensity"
        Me.lblMaximumHoleDensity.Size = New System.Drawing.Size(181, 23)
        Me.lblMaximumHoleDensity.TabIndex = 18
        Me.lblMaximumHoleDensity.Text = "35 Holes / sq in"
        Me.lblMaximumHoleDensity.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tpSolderMask
        '
        Me.tpSolderMask.BackColor = System.Drawing.Color.Transparent
        Me.tpSolderMask.Controls.Add(Me.grpAvailableSolderMaskProcesses)
        Me.tpSolderMask.Location = New System.Drawing.Point(4, 22)
        Me.tpSolderMask.Name = "tpSolderMask"
        Me.tpSolderMask.Size = New System.Drawing.Size(618, 476)
        Me.tpSolderMask.TabIndex = 2
        Me.tpSolderMask.Text = "Solder Mask"
        Me.tpSolderMask.UseVisualStyleBackColor = True
        '
        'grpAvailableSolderMaskProcesses
        '
        Me.grpAvailableSolderMaskProcesses.Controls.Add(Me.lstAvailableSolderMaskProcesses)
        Me.grpAvailableSolderMaskProcesses.Location = New System.Drawing.Point(97, 22)
        Me.grpAvailableSolderMaskProcesses.Name = "grpAvailableSolderMaskProcesses"
        Me.grpAvailableSolderMaskProcesses.Size = New System.Drawing.Size(263, 199)
        Me.grpAvailableSolderMaskProcesses.TabIndex = 0
        Me.grpAvailableSolderMaskProcesses.TabStop = False
        Me.grpAvailableSolderMaskProcesses.Text = "Available SolderMask Processes"
        '
        'lstAvailableSolderMaskProcesses
        '
        Me.lstAvailableSolderMaskProcesses.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstAvailableSolderMaskProcesses.FormattingEnabled = True
        Me.lstAvailableSolderMaskProcesses.Items.AddRange(New Object() {"Green"})
        Me.lstAvailableSolderMaskProcesses.Location = New System.Drawing.Point(3, 16)
        Me.lstAvailableSolderMaskProcesses.Name = "lstAvailableSolderMaskProcesses"
        Me.lstAvailableSolderMaskProcesses.Size = New System.Drawing.Size(257, 173)
        Me.lstAvailableSolderMaskProcesses.TabIndex = 0
        '
        'tpSilkScreen
        '
        Me.tpSilkScreen.BackColor = System.Drawing.Color.Transparent
        Me.tpSilkScreen.Controls.Add(Me.GroupBox2)
        Me.tpSilkScreen.Location = New System.Drawing.Point(4, 22)
        Me.tpSilkScreen.Name = "tpSilkScreen"
        Me.tpSilkScreen.Padding = New System.Windows.Forms.Padding(3)
        Me.tpSilkScreen.Size = New System.Drawing.Size(618, 476)
        Me.tpSilkScreen.TabIndex = 1
        Me.tpSilkScreen.Text = "SilkScreen"
        Me.tpSilkScreen.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lstAvailableSilkScreenProcesses)
        Me.GroupBox2.Location = New System.Drawing.Point(97, 22)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(263, 199)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Available SilkScreen Processes"
        '
        'lstAvailableSilkScreenProcesses
        '
        Me.lstAvailableSilkScreenProcesses.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstAvailableSilkScreenProcesses.FormattingEnabled = True
        Me.lstAvailableSilkScreenProcesses.Items.AddRange(New Object() {"White"})
        Me.lstAvailableSilkScreenProcesses.Location = New System.Drawing.Point(3, 16)
        Me.lstAvailableSilkScreenProcesses.Name = "lstAvailableSilkScreenProcesses"
        Me.lstAvailableSilkScreenProcesses.Size = New System.Drawing.Size(257, 173)
        Me.lstAvailableSilkScreenProcesses.TabIndex = 0
        '
        'tpGeometryRules
        '
        Me.tpGeometryRules.BackColor = System.Drawing.Color.Transparent
        Me.tpGeometryRules.Controls.Add(Me.GroupBox6)
        Me.tpGeometryRules.Controls.Add(Me.GroupBox3)
        Me.tpGeometryRules.Controls.Add(Me.grpMinimumTraceWidthAndMinimumSpacing)
        Me.tpGeometryRules.Controls.Add(Me.grpCopperLayers_Inner)
        Me.tpGeometryRules.Controls.Add(Me.grpCopperLayers_Outer)
        Me.tpGeometryRules.Location = New System.Drawing.Point(4, 22)
        Me.tpGeometryRules.Name = "tpGeometryRules"
        Me.tpGeometryRules.Padding = New System.Windows.Forms.Padding(3)
        Me.tpGeometryRules.Size = New System.Drawing.Size(618, 476)
        Me.tpGeometryRules.TabIndex = 0
        Me.tpGeometryRules.Text = "Geometry Rules"
        Me.tpGeometryRules.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.lblMinimumWebRounds_Warning)
        Me.GroupBox6.Controls.Add(Me.lblMinimumWebStraights_Warning)
        Me.GroupBox6.Controls.Add(Me.Label44)
        Me.GroupBox6.Controls.Add(Me.grpStopOnSolderMaskWarnings)
        Me.GroupBox6.Controls.Add(Me.Label29)
        Me.GroupBox6.Location = New System.Drawing.Point(19, 373)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(576, 84)
        Me.GroupBox6.TabIndex = 28
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "SolderMask"
        '
        'lblMinimumWebRounds_Warning
        '
        Me.lblMinimumWebRounds_Warning.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblMinimumWebRounds_Warning.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMinimumWebRounds_Warning.Location = New System.Drawing.Point(212, 36)
        Me.lblMinimumWebRounds_Warning.Name = "lblMinimumWebRounds_Warning"
        Me.lblMinimumWebRounds_Warning.Size = New System.Drawing.Size(194, 23)
        Me.lblMinimumWebRounds_Warning.TabIndex = 25
        Me.lblMinimumWebRounds_Warning.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMinimumWebStraights_Warning
        '
        Me.lblMinimumWebStraights_Warning.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblMinimumWebStraights_Warning.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMinimumWebStraights_Warning.Location = New System.Drawing.Point(6, 36)
        Me.lblMinimumWebStraights_Warning.Name = "lblMinimumWebStraights_Warning"
        Me.lblMinimumWebStraights_Warning.Size = New System.Drawing.Size(194, 23)
        Me.lblMinimumWebStraights_Warning.TabIndex = 24
        Me.lblMinimumWebStraights_Warning.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(209, 18)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(157, 13)
        Me.Label44.TabIndex = 16
        Me.Label44.Text = "Minimum Web Rounds Warning"
        '
        'grpStopOnSolderMaskWarnings
        '
        Me.grpStopOnSolderMaskWarnings.Controls.Add(Me.optStopOnSolderMaskWarnings_No)
        Me.grpStopOnSolderMaskWarnings.Controls.Add(Me.optStopOnSolderMaskWarnings_Yes)
        Me.grpStopOnSolderMaskWarnings.Enabled = False
        Me.grpStopOnSolderMaskWarnings.Location = New System.Drawing.Point(439, 13)
        Me.grpStopOnSolderMaskWarnings.Name = "grpStopOnSolderMaskWarnings"
        Me.grpStopOnSolderMaskWarnings.Size = New System.Drawing.Size(116, 67)
        Me.grpStopOnSolderMaskWarnings.TabIndex = 14
        Me.grpStopOnSolderMaskWarnings.TabStop = False
        Me.grpStopOnSolderMaskWarnings.Text = "Stop On Warnings?"
        '
        'optStopOnSolderMaskWarnings_No
        '
        Me.optStopOnSolderMaskWarnings_No.AutoSize = True
        Me.optStopOnSolderMaskWarnings_No.Checked = True
        Me.optStopOnSolderMaskWarnings_No.Location = New System.Drawing.Point(22, 42)
        Me.optStopOnSolderMaskWarnings_No.Name = "optStopOnSolderMaskWarnings_No"
        Me.optStopOnSolderMaskWarnings_No.Size = New System.Drawing.Size(39, 17)
        Me.optStopOnSolderMaskWarnings_No.TabIndex = 1
        Me.optStopOnSolderMaskWarnings_No.TabStop = True
        Me.optStopOnSolderMaskWarnings_No.Text = "No"
        Me.optStopOnSolderMaskWarnings_No.UseVisualStyleBackColor = True
        '
        'optStopOnSolderMaskWarnings_Yes
        '
        Me.optStopOnSolderMaskWarnings_Yes.AutoSize = True
        Me.optStopOnSolderMaskWarnings_Yes.Location = New System.Drawing.Point(22, 19)
        Me.optStopOnSolderMaskWarnings_Yes.Name = "optStopOnSolderMaskWarnings_Yes"
        Me.optStopOnSolderMaskWarnings_Yes.Size = New System.Drawing.Size(43, 17)
        Me.optStopOnSolderMaskWarnings_Yes.TabIndex = 0
        Me.optStopOnSolderMaskWarnings_Yes.Text = "Yes"
        Me.optStopOnSolderMaskWarnings_Yes.UseVisualStyleBackColor = True
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(6, 18)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(161, 13)
        Me.Label29.TabIndex = 12
        Me.Label29.Text = "Minimum Web Straights Warning"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lblMinimumCharacterSpacing_Warning)
        Me.GroupBox3.Controls.Add(Me.lblMinimumCharacterThickness_Warning)
        Me.GroupBox3.Controls.Add(Me.lblMinimumCharacterSpacing_Error)
        Me.GroupBox3.Controls.Add(Me.lblMinimumCharacterThickness_Error)
        Me.GroupBox3.Controls.Add(Me.Label42)
        Me.GroupBox3.Controls.Add(Me.Label43)
        Me.GroupBox3.Controls.Add(Me.grpStopOnSilkScreenWarnings)
        Me.GroupBox3.Controls.Add(Me.Label22)
        Me.GroupBox3.Controls.Add(Me.Label25)
        Me.GroupBox3.Location = New System.Drawing.Point(19, 261)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(576, 106)
        Me.GroupBox3.TabIndex = 27
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "SilkScreen"
        '
        'lblMinimumCharacterSpacing_Warning
        '
        Me.lblMinimumCharacterSpacing_Warning.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblMinimumCharacterSpacing_Warning.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMinimumCharacterSpacing_Warning.Location = New System.Drawing.Point(212, 77)
        Me.lblMinimumCharacterSpacing_Warning.Name = "lblMinimumCharacterSpacing_Warning"
        Me.lblMinimumCharacterSpacing_Warning.Size = New System.Drawing.Size(194, 23)
        Me.lblMinimumCharacterSpacing_Warning.TabIndex = 25
        Me.lblMinimumCharacterSpacing_Warning.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMinimumCharacterThickness_Warning
        '
        Me.lblMinimumCharacterThickness_Warning.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblMinimumCharacterThickness_Warning.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMinimumCharacterThickness_Warning.Location = New System.Drawing.Point(212, 35)
        Me.lblMinimumCharacterThickness_Warning.Name = "lblMinimumCharacterThickness_Warning"
        Me.lblMinimumCharacterThickness_Warning.Size = New System.Drawing.Size(194, 23)
        Me.lblMinimumCharacterThickness_Warning.TabIndex = 24
        Me.lblMinimumCharacterThickness_Warning.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMinimumCharacterSpacing_Error
        '
        Me.lblMinimumCharacterSpacing_Error.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblMinimumCharacterSpacing_Error.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMinimumCharacterSpacing_Error.Location = New System.Drawing.Point(6, 77)
        Me.lblMinimumCharacterSpacing_Error.Name = "lblMinimumCharacterSpacing_Error"
        Me.lblMinimumCharacterSpacing_Error.Size = New System.Drawing.Size(194, 23)
        Me.lblMinimumCharacterSpacing_Error.TabIndex = 23
        Me.lblMinimumCharacterSpacing_Error.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMinimumCharacterThickness_Error
        '
        Me.lblMinimumCharacterThickness_Error.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblMinimumCharacterThickness_Error.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMinimumCharacterThickness_Error.Location = New System.Drawing.Point(6, 35)
        Me.lblMinimumCharacterThickness_Error.Name = "lblMinimumCharacterThickness_Error"
        Me.lblMinimumCharacterThickness_Error.Size = New System.Drawing.Size(194, 23)
        Me.lblMinimumCharacterThickness_Error.TabIndex = 22
        Me.lblMinimumCharacterThickness_Error.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(209, 60)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(182, 13)
        Me.Label42.TabIndex = 18
        Me.Label42.Text = "Minimum Character Spacing Warning"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(209, 18)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(192, 13)
        Me.Label43.TabIndex = 19
        Me.Label43.Text = "Minimum Character Thickness Warning"
        '
        'grpStopOnSilkScreenWarnings
        '
        Me.grpStopOnSilkScreenWarnings.Controls.Add(Me.optStopOnSilkScreenWarnings_No)
        Me.grpStopOnSilkScreenWarnings.Controls.Add(Me.optStopOnSilkScreenWarnings_Yes)
        Me.grpStopOnSilkScreenWarnings.Enabled = False
        Me.grpStopOnSilkScreenWarnings.Location = New System.Drawing.Point(439, 19)
        Me.grpStopOnSilkScreenWarnings.Name = "grpStopOnSilkScreenWarnings"
        Me.grpStopOnSilkScreenWarnings.Size = New System.Drawing.Size(116, 67)
        Me.grpStopOnSilkScreenWarnings.TabIndex = 15
        Me.grpStopOnSilkScreenWarnings.TabStop = False
        Me.grpStopOnSilkScreenWarnings.Text = "Stop On Warnings?"
        '
        'optStopOnSilkScreenWarnings_No
        '
        Me.optStopOnSilkScreenWarnings_No.AutoSize = True
        Me.optStopOnSilkScreenWarnings_No.Checked = True
        Me.optStopOnSilkScreenWarnings_No.Location = New System.Drawing.Point(22, 42)
        Me.optStopOnSilkScreenWarnings_No.Name = "optStopOnSilkScreenWarnings_No"
        Me.optStopOnSilkScreenWarnings_No.Size = New System.Drawing.Size(39, 17)
        Me.optStopOnSilkScreenWarnings_No.TabIndex = 1
        Me.optStopOnSilkScreenWarnings_No.TabStop = True
        Me.optStopOnSilkScreenWarnings_No.Text = "No"
        Me.optStopOnSilkScreenWarnings_No.UseVisualStyleBackColor = True
        '
        'optStopOnSilkScreenWarnings_Yes
        '
        Me.optStopOnSilkScreenWarnings_Yes.AutoSize = True
        Me.optStopOnSilkScreenWarnings_Yes.Location = New System.Drawing.Point(22, 19)
        Me.optStopOnSilkScreenWarnings_Yes.Name = "optStopOnSilkScreenWarnings_Yes"
        Me.optStopOnSilkScreenWarnings_Yes.Size = New System.Drawing.Size(43, 17)
        Me.optStopOnSilkScreenWarnings_Yes.TabIndex = 0
        Me.optStopOnSilkScreenWarnings_Yes.Text = "Yes"
        Me.optStopOnSilkScreenWarnings_Yes.UseVisualStyleBackColor = True
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(6, 60)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(164, 13)
        Me.Label22.TabIndex = 10
        Me.Label22.Text = "Minimum Character Spacing Error"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(6, 18)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(174, 13)
        Me.Label25.TabIndex = 12
        Me.Label25.Text = "Minimum Character Thickness Error"
        '
        'grpMinimumTraceWidthAndMinimumSpacing
        '
        Me.grpMinimumTraceWidthAndMinimumSpacing.Controls.Add(Me.grpMinimumSpacing)
        Me.grpMinimumTraceWidthAndMinimumSpacing.Controls.Add(Me.grpMinimumTraceWidth)
        Me.grpMinimumTraceWidthAndMinimumSpacing.Controls.Add(Me.lstCopperThickness)
        Me.grpMinimumTraceWidthAndMinimumSpacing.Controls.Add(Me.Label21)
        Me.grpMinimumTraceWidthAndMinimumSpacing.Location = New System.Drawing.Point(19, 6)
        Me.grpMinimumTraceWidthAndMinimumSpacing.Name = "grpMinimumTraceWidthAndMinimumSpacing"
        Me.grpMinimumTraceWidthAndMinimumSpacing.Size = New System.Drawing.Size(285, 249)
        Me.grpMinimumTraceWidthAndMinimumSpacing.TabIndex = 26
        Me.grpMinimumTraceWidthAndMinimumSpacing.TabStop = False
        Me.grpMinimumTraceWidthAndMinimumSpacing.Text = "Minimum Trace Width and Minimum Spacing"
        '
        'grpMinimumSpacing
        '
        Me.grpMinimumSpacing.Controls.Add(Me.lblMS_HighestCost)
        Me.grpMinimumSpacing.Controls.Add(Me.lblMS_MediumCost)
        Me.grpMinimumSpacing.Controls.Add(Me.lblMS_LowestCost)
        Me.grpMinimumSpacing.Controls.Add(Me.Label17)
        Me.grpMinimumSpacing.Controls.Add(Me.Label18)
        Me.grpMinimumSpacing.Controls.Add(Me.Label39)
        Me.grpMinimumSpacing.Location = New System.Drawing.Point(146, 93)
        Me.grpMinimumSpacing.Name = "grpMinimumSpacing"
        Me.grpMinimumSpacing.Size = New System.Drawing.Size(134, 146)
        Me.grpMinimumSpacing.TabIndex = 17
        Me.grpMinimumSpacing.TabStop = False
        Me.grpMinimumSpacing.Text = "Minimum Spacing"
        '
        'lblMS_HighestCost
        '
        Me.lblMS_HighestCost.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblMS_HighestCost.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMS_HighestCost.Location = New System.Drawing.Point(17, 115)
        Me.lblMS_HighestCost.Name = "lblMS_HighestCost"
        Me.lblMS_HighestCost.Size = New System.Drawing.Size(96, 23)
        Me.lblMS_HighestCost.TabIndex = 24
        Me.lblMS_HighestCost.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMS_MediumCost
        '
        Me.lblMS_MediumCost.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblMS_MediumCost.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMS_MediumCost.Location = New System.Drawing.Point(17, 75)
        Me.lblMS_MediumCost.Name = "lblMS_MediumCost"
        Me.lblMS_MediumCost.Size = New System.Drawing.Size(98, 23)
        Me.lblMS_MediumCost.TabIndex = 23
        Me.lblMS_MediumCost.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMS_LowestCost
        '
        Me.lblMS_LowestCost.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblMS_LowestCost.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMS_LowestCost.Location = New System.Drawing.Point(17, 35)
        Me.lblMS_LowestCost.Name = "lblMS_LowestCost"
        Me.lblMS_LowestCost.Size = New System.Drawing.Size(96, 23)
        Me.lblMS_LowestCost.TabIndex = 22
        Me.lblMS_LowestCost.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(14, 19)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(65, 13)
        Me.Label17.TabIndex = 2
        Me.Label17.Text = "Lowest Cost"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(14, 59)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(68, 13)
        Me.Label18.TabIndex = 6
        Me.Label18.Text = "Medium Cost"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(14, 99)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(67, 13)
        Me.Label39.TabIndex = 8
        Me.Label39.Text = "Highest Cost"
        '
        'grpMinimumTraceWidth
        '
        Me.grpMinimumTraceWidth.Controls.Add(Me.lblMTW_HighestCost)
        Me.grpMinimumTraceWidth.Controls.Add(Me.lblMTW_MediumCost)
        Me.grpMinimumTraceWidth.Controls.Add(Me.lblMTW_LowestCost)
        Me.grpMinimumTraceWidth.Controls.Add(Me.Label20)
        Me.grpMinimumTraceWidth.Controls.Add(Me.Label36)
        Me.grpMinimumTraceWidth.Controls.Add(Me.Label37)
        Me.grpMinimumTraceWidth.Location = New System.Drawing.Point(6, 93)
        Me.grpMinimumTraceWidth.Name = "grpMinimumTraceWidth"
        Me.grpMinimumTraceWidth.Size = New System.Drawing.Size(134, 146)
        Me.grpMinimumTraceWidth.TabIndex = 16
        Me.grpMinimumTraceWidth.TabStop = False
        Me.grpMinimumTraceWidth.Text = "Minimum Trace Width"
        '
        'lblMTW_HighestCost
        '
        Me.lblMTW_HighestCost.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblMTW_HighestCost.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMTW_HighestCost.Location = New System.Drawing.Point(17, 115)
        Me.lblMTW_HighestCost.Name = "lblMTW_HighestCost"
        Me.lblMTW_HighestCost.Size = New System.Drawing.Size(96, 23)
        Me.lblMTW_HighestCost.TabIndex = 24
        Me.lblMTW_HighestCost.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMTW_MediumCost
        '
        Me.lblMTW_MediumCost.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblMTW_MediumCost.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMTW_MediumCost.Location = New System.Drawing.Point(17, 75)
        Me.lblMTW_MediumCost.Name = "lblMTW_MediumCost"
        Me.lblMTW_MediumCost.Size = New System.Drawing.Size(98, 23)
        Me.lblMTW_MediumCost.TabIndex = 23
        Me.lblMTW_MediumCost.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMTW_LowestCost
        '
        Me.lblMTW_LowestCost.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblMTW_LowestCost.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMTW_LowestCost.Location = New System.Drawing.Point(17, 35)
        Me.lblMTW_LowestCost.Name = "lblMTW_LowestCost"
        Me.lblMTW_LowestCost.Size = New System.Drawing.Size(96, 23)
        Me.lblMTW_LowestCost.TabIndex = 22
        Me.lblMTW_LowestCost.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(14, 19)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(65, 13)
        Me.Label20.TabIndex = 2
        Me.Label20.Text = "Lowest Cost"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(14, 59)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(68, 13)
        Me.Label36.TabIndex = 6
        Me.Label36.Text = "Medium Cost"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(14, 99)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(67, 13)
        Me.Label37.TabIndex = 8
        Me.Label37.Text = "Highest Cost"
        '
        'lstCopperThickness
        '
        Me.lstCopperThickness.FormattingEnabled = True
        Me.lstCopperThickness.Location = New System.Drawing.Point(67, 28)
        Me.lstCopperThickness.Name = "lstCopperThickness"
        Me.lstCopperThickness.Size = New System.Drawing.Size(133, 56)
        Me.lstCopperThickness.TabIndex = 1
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(67, 12)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(93, 13)
        Me.Label21.TabIndex = 0
        Me.Label21.Text = "Copper Thickness"
        '
        'grpCopperLayers_Inner
        '
        Me.grpCopperLayers_Inner.Controls.Add(Me.lblMinimumEdgeClearance_Inner)
        Me.grpCopperLayers_Inner.Controls.Add(Me.lblMinimumAnnularRing_Inner)
        Me.grpCopperLayers_Inner.Controls.Add(Me.lblMinimumDrillClearance_Inner)
        Me.grpCopperLayers_Inner.Controls.Add(Me.Label38)
        Me.grpCopperLayers_Inner.Controls.Add(Me.Label40)
        Me.grpCopperLayers_Inner.Controls.Add(Me.Label41)
        Me.grpCopperLayers_Inner.Location = New System.Drawing.Point(453, 6)
        Me.grpCopperLayers_Inner.Name = "grpCopperLayers_Inner"
        Me.grpCopperLayers_Inner.Size = New System.Drawing.Size(141, 171)
        Me.grpCopperLayers_Inner.TabIndex = 25
        Me.grpCopperLayers_Inner.TabStop = False
        Me.grpCopperLayers_Inner.Text = "Copper Layers Inner"
        '
        'lblMinimumEdgeClearance_Inner
        '
        Me.lblMinimumEdgeClearance_Inner.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblMinimumEdgeClearance_Inner.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMinimumEdgeClearance_Inner.Location = New System.Drawing.Point(5, 138)
        Me.lblMinimumEdgeClearance_Inner.Name = "lblMinimumEdgeClearance_Inner"
        Me.lblMinimumEdgeClearance_Inner.Size = New System.Drawing.Size(127, 23)
        Me.lblMinimumEdgeClearance_Inner.TabIndex = 24
        Me.lblMinimumEdgeClearance_Inner.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMinimumAnnularRing_Inner
        '
        Me.lblMinimumAnnularRing_Inner.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblMinimumAnnularRing_Inner.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMinimumAnnularRing_Inner.Location = New System.Drawing.Point(5, 81)
        Me.lblMinimumAnnularRing_Inner.Name = "lblMinimumAnnularRing_Inner"
        Me.lblMinimumAnnularRing_Inner.Size = New System.Drawing.Size(127, 23)
        Me.lblMinimumAnnularRing_Inner.TabIndex = 23
        Me.lblMinimumAnnularRing_Inner.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMinimumDrillClearance_Inner
        '
        Me.lblMinimumDrillClearance_Inner.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblMinimumDrillClearance_Inner.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMinimumDrillClearance_Inner.Location = New System.Drawing.Point(5, 30)
        Me.lblMinimumDrillClearance_Inner.Name = "lblMinimumDrillClearance_Inner"
        Me.lblMinimumDrillClearance_Inner.Size = New System.Drawing.Size(127, 23)
        Me.lblMinimumDrillClearance_Inner.TabIndex = 22
        Me.lblMinimumDrillClearance_Inner.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(5, 122)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(127, 13)
        Me.Label38.TabIndex = 18
        Me.Label38.Text = "Minimum Edge Clearance"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(5, 17)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(119, 13)
        Me.Label40.TabIndex = 16
        Me.Label40.Text = "Minimum Drill Clearance"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(5, 66)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(112, 13)
        Me.Label41.TabIndex = 14
        Me.Label41.Text = "Minimum Annular Ring"
        '
        'grpCopperLayers_Outer
        '
        Me.grpCopperLayers_Outer.Controls.Add(Me.lblMinimumEdgeClearance_Outer)
        Me.grpCopperLayers_Outer.Controls.Add(Me.lblMinimumAnnularRing_Outer)
        Me.grpCopperLayers_Outer.Controls.Add(Me.lblMinimumDrillClearance_Outer)
        Me.grpCopperLayers_Outer.Controls.Add(Me.Label3)
        Me.grpCopperLayers_Outer.Controls.Add(Me.Label16)
        Me.grpCopperLayers_Outer.Controls.Add(Me.Label19)
        Me.grpCopperLayers_Outer.Location = New System.Drawing.Point(310, 6)
        Me.grpCopperLayers_Outer.Name = "grpCopperLayers_Outer"
        Me.grpCopperLayers_Outer.Size = New System.Drawing.Size(137, 171)
        Me.grpCopperLayers_Outer.TabIndex = 24
        Me.grpCopperLayers_Outer.TabStop = False
        Me.grpCopperLayers_Outer.Text = "Copper Layers Outer"
        '
        'lblMinimumEdgeClearance_Outer
        '
        Me.lblMinimumEdgeClearance_Outer.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblMinimumEdgeClearance_Outer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMinimumEdgeClearance_Outer.Location = New System.Drawing.Point(4, 138)
        Me.lblMinimumEdgeClearance_Outer.Name = "lblMinimumEdgeClearance_Outer"
        Me.lblMinimumEdgeClearance_Outer.Size = New System.Drawing.Size(127, 23)
        Me.lblMinimumEdgeClearance_Outer.TabIndex = 21
        Me.lblMinimumEdgeClearance_Outer.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMinimumAnnularRing_Outer
        '
        Me.lblMinimumAnnularRing_Outer.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblMinimumAnnularRing_Outer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMinimumAnnularRing_Outer.Location = New System.Drawing.Point(4, 81)
        Me.lblMinimumAnnularRing_Outer.Name = "lblMinimumAnnularRing_Outer"
        Me.lblMinimumAnnularRing_Outer.Size = New System.Drawing.Size(127, 23)
        Me.lblMinimumAnnularRing_Outer.TabIndex = 20
        Me.lblMinimumAnnularRing_Outer.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMinimumDrillClearance_Outer
        '
        Me.lblMinimumDrillClearance_Outer.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblMinimumDrillClearance_Outer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMinimumDrillClearance_Outer.Location = New System.Drawing.Point(4, 30)
        Me.lblMinimumDrillClearance_Outer.Name = "lblMinimumDrillClearance_Outer"
        Me.lblMinimumDrillClearance_Outer.Size = New System.Drawing.Size(127, 23)
        Me.lblMinimumDrillClearance_Outer.TabIndex = 19
        Me.lblMinimumDrillClearance_Outer.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(4, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(119, 13)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "Minimum Drill Clearance"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(4, 122)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(127, 13)
        Me.Label16.TabIndex = 18
        Me.Label16.Text = "Minimum Edge Clearance"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(4, 66)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(112, 13)
        Me.Label19.TabIndex = 14
        Me.Label19.Text = "Minimum Annular Ring"
        '
        'tpPCBSize
        '
        Me.tpPCBSize.Controls.Add(Me.lblMinimumPCBArea)
        Me.tpPCBSize.Controls.Add(Me.Label6)
        Me.tpPCBSize.Controls.Add(Me.Label8)
        Me.tpPCBSize.Controls.Add(Me.lblMinimumPCBSizeYAxis)
        Me.tpPCBSize.Controls.Add(Me.Label12)
        Me.tpPCBSize.Controls.Add(Me.lblMinimumPCBSizeXAxis)
        Me.tpPCBSize.Controls.Add(Me.lblMaximumPCBArea)
        Me.tpPCBSize.Controls.Add(Me.Label23)
        Me.tpPCBSize.Controls.Add(Me.Label24)
        Me.tpPCBSize.Controls.Add(Me.lblMaximumPCBSizeYAxis)
        Me.tpPCBSize.Controls.Add(Me.Label26)
        Me.tpPCBSize.Controls.Add(Me.lblMaximumPCBSizeXAxis)
        Me.tpPCBSize.Location = New System.Drawing.Point(4, 22)
        Me.tpPCBSize.Name = "tpPCBSize"
        Me.tpPCBSize.Padding = New System.Windows.Forms.Padding(3)
        Me.tpPCBSize.Size = New System.Drawing.Size(618, 476)
        Me.tpPCBSize.TabIndex = 4
        Me.tpPCBSize.Text = "PCB Size"
        Me.tpPCBSize.UseVisualStyleBackColor = True
        '
        'lblMinimumPCBArea
        '
        Me.lblMinimumPCBArea.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblMinimumPCBArea.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMinimumPCBArea.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMinimumPCBArea.Location = New System.Drawing.Point(150, 165)
        Me.lblMinimumPCBArea.Name = "lblMinimumPCBArea"
        Me.lblMinimumPCBArea.Size = New System.Drawing.Size(166, 23)
        Me.lblMinimumPCBArea.TabIndex = 33
        Me.lblMinimumPCBArea.Text = "TBD"
        Me.lblMinimumPCBArea.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(150, 100)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(127, 13)
        Me.Label6.TabIndex = 28
        Me.Label6.Text = "Minimum PCB Size Y Axis"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(150, 148)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(97, 13)
        Me.Label8.TabIndex = 32
        Me.Label8.Text = "Minimum PCB Area"
        '
        'lblMinimumPCBSizeYAxis
        '
        Me.lblMinimumPCBSizeYAxis.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblMinimumPCBSizeYAxis.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMinimumPCBSizeYAxis.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMinimumPCBSizeYAxis.Location = New System.Drawing.Point(150, 117)
        Me.lblMinimumPCBSizeYAxis.Name = "lblMinimumPCBSizeYAxis"
        Me.lblMinimumPCBSizeYAxis.Size = New System.Drawing.Size(166, 23)
        Me.lblMinimumPCBSizeYAxis.TabIndex = 29
        Me.lblMinimumPCBSizeYAxis.Text = "TBD"
        Me.lblMinimumPCBSizeYAxis.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(150, 51)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(127, 13)
        Me.Label12.TabIndex = 30
        Me.Label12.Text = "Minimum PCB Size X Axis"
        '
        'lblMinimumPCBSizeXAxis
        '
        Me.lblMinimumPCBSizeXAxis.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblMinimumPCBSizeXAxis.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMinimumPCBSizeXAxis.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMinimumPCBSizeXAxis.Location = New System.Drawing.Point(150, 68)
        Me.lblMinimumPCBSizeXAxis.Name = "lblMinimumPCBSizeXAxis"
        Me.lblMinimumPCBSizeXAxis.Size = New System.Drawing.Size(166, 23)
        Me.lblMinimumPCBSizeXAxis.TabIndex = 31
        Me.lblMinimumPCBSizeXAxis.Text = "TBD"
        Me.lblMinimumPCBSizeXAxis.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMaximumPCBArea
        '
        Me.lblMaximumPCBArea.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblMaximumPCBArea.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMaximumPCBArea.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMaximumPCBArea.Location = New System.Drawing.Point(327, 165)
        Me.lblMaximumPCBArea.Name = "lblMaximumPCBArea"
        Me.lblMaximumPCBArea.Size = New System.Drawing.Size(166, 23)
        Me.lblMaximumPCBArea.TabIndex = 27
        Me.lblMaximumPCBArea.Text = "TBD"
        Me.lblMaximumPCBArea.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(327, 100)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(130, 13)
        Me.Label23.TabIndex = 22
        Me.Label23.Text = "Maximum PCB Size Y Axis"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(327, 148)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(100, 13)
        Me.Label24.TabIndex = 26
        Me.Label24.Text = "Maximum PCB Area"
        '
        'lblMaximumPCBSizeYAxis
        '
        Me.lblMaximumPCBSizeYAxis.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblMaximumPCBSizeYAxis.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMaximumPCBSizeYAxis.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMaximumPCBSizeYAxis.Location = New System.Drawing.Point(327, 117)
        Me.lblMaximumPCBSizeYAxis.Name = "lblMaximumPCBSizeYAxis"
        Me.lblMaximumPCBSizeYAxis.Size = New System.Drawing.Size(166, 23)
        Me.lblMaximumPCBSizeYAxis.TabIndex = 23
        Me.lblMaximumPCBSizeYAxis.Text = "TBD"
        Me.lblMaximumPCBSizeYAxis.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(327, 51)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(130, 13)
        Me.Label26.TabIndex = 24
        Me.Label26.Text = "Maximum PCB Size X Axis"
        '
        'lblMaximumPCBSizeXAxis
        '
        Me.lblMaximumPCBSizeXAxis.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblMaximumPCBSizeXAxis.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMaximumPCBSizeXAxis.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMaximumPCBSizeXAxis.Location = New System.Drawing.Point(327, 68)
        Me.lblMaximumPCBSizeXAxis.Name = "lblMaximumPCBSizeXAxis"
        Me.lblMaximumPCBSizeXAxis.Size = New System.Drawing.Size(166, 23)
        Me.lblMaximumPCBSizeXAxis.TabIndex = 25
        Me.lblMaximumPCBSizeXAxis.Text = "TBD"
        Me.lblMaximumPCBSizeXAxis.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tcDFMParameters
        '
        Me.tcDFMParameters.Controls.Add(Me.tpPCBSize)
        Me.tcDFMParameters.Controls.Add(Me.tpPCBConstruction)
        Me.tcDFMParameters.Controls.Add(Me.tpGeometryRules)
        Me.tcDFMParameters.Controls.Add(Me.tpSilkScreen)
        Me.tcDFMParameters.Controls.Add(Me.tpSolderMask)
        Me.tcDFMParameters.Controls.Add(Me.tpAllowedDrillSizes)
        Me.tcDFMParameters.Controls.Add(Me.tpAllowedRoutSizes)
        Me.tcDFMParameters.Location = New System.Drawing.Point(12, 54)
        Me.tcDFMParameters.Name = "tcDFMParameters"
        Me.tcDFMParameters.SelectedIndex = 0
        Me.tcDFMParameters.Size = New System.Drawing.Size(626, 502)
        Me.tcDFMParameters.TabIndex = 5
        '
        'tpPCBConstruction
        '
        Me.tpPCBConstruction.Controls.Add(Me.Panel1)
        Me.tpPCBConstruction.Controls.Add(Me.pnlCoreMaterial)
        Me.tpPCBConstruction.Controls.Add(Me.pnlCuWeights)
        Me.tpPCBConstruction.Controls.Add(Me.pnlThicknesses)
        Me.tpPCBConstruction.Controls.Add(Me.pnlLayerCounts)
        Me.tpPCBConstruction.Location = New System.Drawing.Point(4, 22)
        Me.tpPCBConstruction.Name = "tpPCBConstruction"
        Me.tpPCBConstruction.Size = New System.Drawing.Size(618, 476)
        Me.tpPCBConstruction.TabIndex = 5
        Me.tpPCBConstruction.Text = "PCB Construction"
        Me.tpPCBConstruction.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.GroupBox4)
        Me.Panel1.Location = New System.Drawing.Point(151, 24)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel1.Size = New System.Drawing.Size(138, 286)
        Me.Panel1.TabIndex = 51
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.lstSurfaceFinishes)
        Me.GroupBox4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox4.Location = New System.Drawing.Point(5, 5)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.GroupBox4.Size = New System.Drawing.Size(128, 276)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Surface Finishes"
        '
        'lstSurfaceFinishes
        '
        Me.lstSurfaceFinishes.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lstSurfaceFinishes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstSurfaceFinishes.FormattingEnabled = True
        Me.lstSurfaceFinishes.Location = New System.Drawing.Point(10, 18)
        Me.lstSurfaceFinishes.Name = "lstSurfaceFinishes"
        Me.lstSurfaceFinishes.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstSurfaceFinishes.Size = New System.Drawing.Size(108, 253)
        Me.lstSurfaceFinishes.TabIndex = 0
        '
        'pnlCoreMaterial
        '
        Me.pnlCoreMaterial.BackColor = System.Drawing.SystemColors.Control
        Me.pnlCoreMaterial.Controls.Add(Me.grpCoreMaterial)
        Me.pnlCoreMaterial.Location = New System.Drawing.Point(7, 24)
        Me.pnlCoreMaterial.Name = "pnlCoreMaterial"
        Me.pnlCoreMaterial.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlCoreMaterial.Size = New System.Drawing.Size(138, 286)
        Me.pnlCoreMaterial.TabIndex = 50
        '
        'grpCoreMaterial
        '
        Me.grpCoreMaterial.Controls.Add(Me.lstCoreMaterial)
        Me.grpCoreMaterial.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpCoreMaterial.Location = New System.Drawing.Point(5, 5)
        Me.grpCoreMaterial.Name = "grpCoreMaterial"
        Me.grpCoreMaterial.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.grpCoreMaterial.Size = New System.Drawing.Size(128, 276)
        Me.grpCoreMaterial.TabIndex = 0
        Me.grpCoreMaterial.TabStop = False
        Me.grpCoreMaterial.Text = "Core Material"
        '
        'lstCoreMaterial
        '
        Me.lstCoreMaterial.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lstCoreMaterial.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstCoreMaterial.FormattingEnabled = True
        Me.lstCoreMaterial.Location = New System.Drawing.Point(10, 18)
        Me.lstCoreMaterial.Name = "lstCoreMaterial"
        Me.lstCoreMaterial.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstCoreMaterial.Size = New System.Drawing.Size(108, 253)
        Me.lstCoreMaterial.TabIndex = 0
        '
        'pnlCuWeights
        '
        Me.pnlCuWeights.BackColor = System.Drawing.SystemColors.Control
        Me.pnlCuWeights.Controls.Add(Me.grpCuWeights)
        Me.pnlCuWeights.Location = New System.Drawing.Point(508, 24)
        Me.pnlCuWeights.Name = "pnlCuWeights"
        Me.pnlCuWeights.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlCuWeights.Size = New System.Drawing.Size(96, 286)
        Me.pnlCuWeights.TabIndex = 44
        '
        'grpCuWeights
        '
        Me.grpCuWeights.Controls.Add(Me.lstCopperWeights)
        Me.grpCuWeights.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpCuWeights.Location = New System.Drawing.Point(5, 5)
        Me.grpCuWeights.Name = "grpCuWeights"
        Me.grpCuWeights.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.grpCuWeights.Size = New System.Drawing.Size(86, 276)
        Me.grpCuWeights.TabIndex = 0
        Me.grpCuWeights.TabStop = False
        Me.grpCuWeights.Text = "Copper Weights"
        '
        'lstCopperWeights
        '
        Me.lstCopperWeights.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lstCopperWeights.FormattingEnabled = True
        Me.lstCopperWeights.Location = New System.Drawing.Point(9, 45)
        Me.lstCopperWeights.Name = "lstCopperWeights"
        Me.lstCopperWeights.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstCopperWeights.Size = New System.Drawing.Size(70, 225)
        Me.lstCopperWeights.TabIndex = 28
        '
        'pnlThicknesses
        '
        Me.pnlThicknesses.BackColor = System.Drawing.SystemColors.Control
        Me.pnlThicknesses.Controls.Add(Me.grpThicknesses)
        Me.pnlThicknesses.Location = New System.Drawing.Point(406, 24)
        Me.pnlThicknesses.Name = "pnlThicknesses"
        Me.pnlThicknesses.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlThicknesses.Size = New System.Drawing.Size(96, 286)
        Me.pnlThicknesses.TabIndex = 43
        '
        'grpThicknesses
        '
        Me.grpThicknesses.Controls.Add(Me.lstBoardThicknesses)
        Me.grpThicknesses.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpThicknesses.Location = New System.Drawing.Point(5, 5)
        Me.grpThicknesses.Name = "grpThicknesses"
        Me.grpThicknesses.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.grpThicknesses.Size = New System.Drawing.Size(86, 276)
        Me.grpThicknesses.TabIndex = 0
        Me.grpThicknesses.TabStop = False
        Me.grpThicknesses.Text = "Board Thicknesses"
        '
        'lstBoardThicknesses
        '
        Me.lstBoardThicknesses.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lstBoardThicknesses.FormattingEnabled = True
        Me.lstBoardThicknesses.Location = New System.Drawing.Point(9, 45)
        Me.lstBoardThicknesses.Name = "lstBoardThicknesses"
        Me.lstBoardThicknesses.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstBoardThicknesses.Size = New System.Drawing.Size(70, 225)
        Me.lstBoardThicknesses.TabIndex = 26
        '
        'pnlLayerCounts
        '
        Me.pnlLayerCounts.BackColor = System.Drawing.SystemColors.Control
        Me.pnlLayerCounts.Controls.Add(Me.grpLayerCounts)
        Me.pnlLayerCounts.Location = New System.Drawing.Point(295, 24)
        Me.pnlLayerCounts.Name = "pnlLayerCounts"
        Me.pnlLayerCounts.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlLayerCounts.Size = New System.Drawing.Size(105, 286)
        Me.pnlLayerCounts.TabIndex = 42
        '
        'grpLayerCounts
        '
        Me.grpLayerCounts.Controls.Add(Me.lstLayerCounts)
        Me.grpLayerCounts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpLayerCounts.Location = New System.Drawing.Point(5, 5)
        Me.grpLayerCounts.Name = "grpLayerCounts"
        Me.grpLayerCounts.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.grpLayerCounts.Size = New System.Drawing.Size(95, 276)
        Me.grpLayerCounts.TabIndex = 0
        Me.grpLayerCounts.TabStop = False
        Me.grpLayerCounts.Text = "Layer Counts"
        '
        'lstLayerCounts
        '
        Me.lstLayerCounts.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lstLayerCounts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstLayerCounts.FormattingEnabled = True
        Me.lstLayerCounts.Location = New System.Drawing.Point(10, 18)
        Me.lstLayerCounts.Name = "lstLayerCounts"
        Me.lstLayerCounts.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstLayerCounts.Size = New System.Drawing.Size(75, 253)
        Me.lstLayerCounts.TabIndex = 0
        '
        'tpAllowedRoutSizes
        '
        Me.tpAllowedRoutSizes.Controls.Add(Me.grpNonPlatedRoutSizesAvailable)
        Me.tpAllowedRoutSizes.Controls.Add(Me.grpPlatedRoutSizesAvailable)
        Me.tpAllowedRoutSizes.Location = New System.Drawing.Point(4, 22)
        Me.tpAllowedRoutSizes.Name = "tpAllowedRoutSizes"
        Me.tpAllowedRoutSizes.Size = New System.Drawing.Size(618, 476)
        Me.tpAllowedRoutSizes.TabIndex = 6
        Me.tpAllowedRoutSizes.Text = "Allowed Rout Sizes"
        Me.tpAllowedRoutSizes.UseVisualStyleBackColor = True
        '
        'grpNonPlatedRoutSizesAvailable
        '
        Me.grpNonPlatedRoutSizesAvailable.Controls.Add(Me.lstNonPlatedRoutSizesAvailable)
        Me.grpNonPlatedRoutSizesAvailable.Location = New System.Drawing.Point(313, 8)
        Me.grpNonPlatedRoutSizesAvailable.Name = "grpNonPlatedRoutSizesAvailable"
        Me.grpNonPlatedRoutSizesAvailable.Size = New System.Drawing.Size(203, 425)
        Me.grpNonPlatedRoutSizesAvailable.TabIndex = 1
        Me.grpNonPlatedRoutSizesAvailable.TabStop = False
        Me.grpNonPlatedRoutSizesAvailable.Text = "Non Plated Rout Sizes Available"
        '
        'lstNonPlatedRoutSizesAvailable
        '
        Me.lstNonPlatedRoutSizesAvailable.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstNonPlatedRoutSizesAvailable.FormattingEnabled = True
        Me.lstNonPlatedRoutSizesAvailable.Location = New System.Drawing.Point(3, 16)
        Me.lstNonPlatedRoutSizesAvailable.Name = "lstNonPlatedRoutSizesAvailable"
        Me.lstNonPlatedRoutSizesAvailable.Size = New System.Drawing.Size(197, 406)
        Me.lstNonPlatedRoutSizesAvailable.TabIndex = 0
        '
        'grpPlatedRoutSizesAvailable
        '
        Me.grpPlatedRoutSizesAvailable.Controls.Add(Me.lstPlatedRoutSizesAvailable)
        Me.grpPlatedRoutSizesAvailable.Location = New System.Drawing.Point(104, 8)
        Me.grpPlatedRoutSizesAvailable.Name = "grpPlatedRoutSizesAvailable"
        Me.grpPlatedRoutSizesAvailable.Size = New System.Drawing.Size(203, 425)
        Me.grpPlatedRoutSizesAvailable.TabIndex = 0
        Me.grpPlatedRoutSizesAvailable.TabStop = False
        Me.grpPlatedRoutSizesAvailable.Text = "Plated Rout Sizes Available"
        '
        'lstPlatedRoutSizesAvailable
        '
        Me.lstPlatedRoutSizesAvailable.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstPlatedRoutSizesAvailable.FormattingEnabled = True
        Me.lstPlatedRoutSizesAvailable.Location = New System.Drawing.Point(3, 16)
        Me.lstPlatedRoutSizesAvailable.Name = "lstPlatedRoutSizesAvailable"
        Me.lstPlatedRoutSizesAvailable.Size = New System.Drawing.Size(197, 406)
        Me.lstPlatedRoutSizesAvailable.TabIndex = 0
        '
        'Show_DFM_Parameters
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(647, 601)
        Me.Controls.Add(Me.lblPCBVendor)
        Me.Controls.Add(Me.lblDFMRuleSet)
        Me.Controls.Add(Me.btnCheckForUpdate)
        Me.Controls.Add(Me.tcDFMParameters)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Show_DFM_Parameters"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Smart DFM Parameters"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.tpAllowedDrillSizes.ResumeLayout(False)
        Me.grpHoleSpacing.ResumeLayout(False)
        Me.grpHoleSpacing.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.grpFinishedHoleSizesAvailable.ResumeLayout(False)
        Me.grpHoleDensity.ResumeLayout(False)
        Me.grpHoleDensity.PerformLayout()
        Me.tpSolderMask.ResumeLayout(False)
        Me.grpAvailableSolderMaskProcesses.ResumeLayout(False)
        Me.tpSilkScreen.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.tpGeometryRules.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.grpStopOnSolderMaskWarnings.ResumeLayout(False)
        Me.grpStopOnSolderMaskWarnings.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.grpStopOnSilkScreenWarnings.ResumeLayout(False)
        Me.grpStopOnSilkScreenWarnings.PerformLayout()
        Me.grpMinimumTraceWidthAndMinimumSpacing.ResumeLayout(False)
        Me.grpMinimumTraceWidthAndMinimumSpacing.PerformLayout()
        Me.grpMinimumSpacing.ResumeLayout(False)
        Me.grpMinimumSpacing.PerformLayout()
        Me.grpMinimumTraceWidth.ResumeLayout(False)
        Me.grpMinimumTraceWidth.PerformLayout()
        Me.grpCopperLayers_Inner.ResumeLayout(False)
        Me.grpCopperLayers_Inner.PerformLayout()
        Me.grpCopperLayers_Outer.ResumeLayout(False)
        Me.grpCopperLayers_Outer.PerformLayout()
        Me.tpPCBSize.ResumeLayout(False)
        Me.tpPCBSize.PerformLayout()
        Me.tcDFMParameters.ResumeLayout(False)
        Me.tpPCBConstruction.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.pnlCoreMaterial.ResumeLayout(False)
        Me.grpCoreMaterial.ResumeLayout(False)
        Me.pnlCuWeights.ResumeLayout(False)
        Me.grpCuWeights.ResumeLayout(False)
        Me.pnlThicknesses.ResumeLayout(False)
        Me.grpThicknesses.ResumeLayout(False)
        Me.pnlLayerCounts.ResumeLayout(False)
        Me.grpLayerCounts.ResumeLayout(False)
        Me.tpAllowedRoutSizes.ResumeLayout(False)
        Me.grpNonPlatedRoutSizesAvailable.ResumeLayout(False)
        Me.grpPlatedRoutSizesAvailable.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnCheckForUpdate As System.Windows.Forms.Button
    Friend WithEvents lblDFMRuleSet As System.Windows.Forms.Label
    Friend WithEvents lblPCBVendor As System.Windows.Forms.Label
    Friend WithEvents tpAllowedDrillSizes As System.Windows.Forms.TabPage
    Friend WithEvents grpHoleDensity As System.Windows.Forms.GroupBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblMaximumHoleDensity As System.Windows.Forms.Label
    Friend WithEvents grpFinishedHoleSizesAvailable As System.Windows.Forms.GroupBox
    Friend WithEvents lstFinishedPlatedHoleSizesAvailable As System.Windows.Forms.ListBox
    Friend WithEvents tpSolderMask As System.Windows.Forms.TabPage
    Friend WithEvents grpAvailableSolderMaskProcesses As System.Windows.Forms.GroupBox
    Friend WithEvents lstAvailableSolderMaskProcesses As System.Windows.Forms.ListBox
    Friend WithEvents tpSilkScreen As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lstAvailableSilkScreenProcesses As System.Windows.Forms.ListBox
    Friend WithEvents tpGeometryRules As System.Windows.Forms.TabPage
    Friend WithEvents tpPCBSize As System.Windows.Forms.TabPage
    Friend WithEvents lblMinimumPCBArea As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblMinimumPCBSizeYAxis As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblMinimumPCBSizeXAxis As System.Windows.Forms.Label
    Friend WithEvents lblMaximumPCBArea As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents lblMaximumPCBSizeYAxis As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents lblMaximumPCBSizeXAxis As System.Windows.Forms.Label
    Friend WithEvents tcDFMParameters As System.Windows.Forms.TabControl
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lblHoleDensitySurcharge As System.Windows.Forms.Label
    Friend WithEvents tpPCBConstruction As System.Windows.Forms.TabPage
    Friend WithEvents pnlCoreMaterial As System.Windows.Forms.Panel
    Friend WithEvents grpCoreMaterial As System.Windows.Forms.GroupBox
    Friend WithEvents lstCoreMaterial As System.Windows.Forms.ListBox
    Friend WithEvents pnlCuWeights As System.Windows.Forms.Panel
    Friend WithEvents grpCuWeights As System.Windows.Forms.GroupBox
    Friend WithEvents lstCopperWeights As System.Windows.Forms.ListBox
    Friend WithEvents pnlThicknesses As System.Windows.Forms.Panel
    Friend WithEvents grpThicknesses As System.Windows.Forms.GroupBox
    Friend WithEvents lstBoardThicknesses As System.Windows.Forms.ListBox
    Friend WithEvents pnlLayerCounts As System.Windows.Forms.Panel
    Friend WithEvents grpLayerCounts As System.Windows.Forms.GroupBox
    Friend WithEvents lstLayerCounts As System.Windows.Forms.ListBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents lstSurfaceFinishes As System.Windows.Forms.ListBox
    Friend WithEvents tpAllowedRoutSizes As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents lstFinishedNonPlatedHolesAvailable As System.Windows.Forms.ListBox
    Friend WithEvents grpHoleSpacing As System.Windows.Forms.GroupBox
    Friend WithEvents txtMinimumHoleSpacingHighError As System.Windows.Forms.TextBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents txtMinimumHoleSpacingLowError As System.Windows.Forms.TextBox
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents txtMinimumHoleSpacingHighWarning As System.Windows.Forms.TextBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents txtHoleRangeHigh As System.Windows.Forms.TextBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents txtMinimumHoleSpacingLowWarning As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents txtHoleRangeLow As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents grpNonPlatedRoutSizesAvailable As System.Windows.Forms.GroupBox
    Friend WithEvents lstNonPlatedRoutSizesAvailable As System.Windows.Forms.ListBox
    Friend WithEvents grpPlatedRoutSizesAvailable As System.Windows.Forms.GroupBox
    Friend WithEvents lstPlatedRoutSizesAvailable As System.Windows.Forms.ListBox
    Friend WithEvents grpCopperLayers_Inner As System.Windows.Forms.GroupBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents grpCopperLayers_Outer As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents grpMinimumTraceWidthAndMinimumSpacing As System.Windows.Forms.GroupBox
    Friend WithEvents grpMinimumTraceWidth As System.Windows.Forms.GroupBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents lstCopperThickness As System.Windows.Forms.ListBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents grpStopOnSilkScreenWarnings As System.Windows.Forms.GroupBox
    Friend WithEvents optStopOnSilkScreenWarnings_No As System.Windows.Forms.RadioButton
    Friend WithEvents optStopOnSilkScreenWarnings_Yes As System.Windows.Forms.RadioButton
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents grpStopOnSolderMaskWarnings As System.Windows.Forms.GroupBox
    Friend WithEvents optStopOnSolderMaskWarnings_No As System.Windows.Forms.RadioButton
    Friend WithEvents optStopOnSolderMaskWarnings_Yes As System.Windows.Forms.RadioButton
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents lblMinimumEdgeClearance_Outer As System.Windows.Forms.Label
    Friend WithEvents lblMinimumAnnularRing_Outer As System.Windows.Forms.Label
    Friend WithEvents lblMinimumDrillClearance_Outer As System.Windows.Forms.Label
    Friend WithEvents grpMinimumSpacing As System.Windows.Forms.GroupBox
    Friend WithEvents lblMS_HighestCost As System.Windows.Forms.Label
    Friend WithEvents lblMS_MediumCost As System.Windows.Forms.Label
    Friend WithEvents lblMS_LowestCost As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents lblMTW_HighestCost As System.Windows.Forms.Label
    Friend WithEvents lblMTW_MediumCost As System.Windows.Forms.Label
    Friend WithEvents lblMTW_LowestCost As System.Windows.Forms.Label
    Friend WithEvents lblMinimumEdgeClearance_Inner As System.Windows.Forms.Label
    Friend WithEvents lblMinimumAnnularRing_Inner As System.Windows.Forms.Label
    Friend WithEvents lblMinimumDrillClearance_Inner As System.Windows.Forms.Label
    Friend WithEvents lblMinimumWebRounds_Warning As System.Windows.Forms.Label
    Friend WithEvents lblMinimumWebStraights_Warning As System.Windows.Forms.Label
    Friend WithEvents lblMinimumCharacterSpacing_Warning As System.Windows.Forms.Label
    Friend WithEvents lblMinimumCharacterThickness_Warning As System.Windows.Forms.Label
    Friend WithEvents lblMinimumCharacterSpacing_Error As System.Windows.Forms.Label
    Friend WithEvents lblMinimumCharacterThickness_Error As System.Windows.Forms.Label
End Class
