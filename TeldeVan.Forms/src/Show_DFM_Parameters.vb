''' <summary>
''' Shows a vendor's design-for-manufacturing rule set in a dialog. The caller assigns the Friend
''' properties and then shows the form, and the Load handler copies the values into labels, list
''' boxes, option buttons and text boxes. Scalar values appear as supplied. Several string arrays
''' hold pipe-separated records that are split and then either sorted by their first field into
''' plated and non-plated lists or matched against a copper thickness. Choosing a thickness in
''' lstCopperThickness refills the minimum trace width and spacing labels for that thickness, and
''' the OK button closes the dialog with an OK result.
''' </summary>
Public Class Show_DFM_Parameters
    ''' <summary>
    ''' False while the Load handler fills the controls and True once that filling has finished.
    ''' </summary>
    Private blnFormLoaded As Boolean = False
    ''' <summary>
    ''' Shared loop counter used, as .intLoop through With Me, by every For loop in this class.
    ''' PopulateMTWandMSTextBoxes loops on it too, so a copper thickness selection change raised
    ''' inside another loop would overwrite that loop's counter.
    ''' </summary>
    Dim intLoop As Integer = 0
    ''' <summary>
    ''' Scratch fields reused by each parsing loop: strNext holds the current raw record and
    ''' astrNextParts its pipe-separated fields. Their contents belong only to the iteration that
    ''' filled them.
    ''' </summary>
    Dim strNext As String = ""
    Dim astrNextParts() As String

    ''' <summary>
    ''' Scalar rule values are kept as display strings; nothing here parses or converts them, and
    ''' each is copied as is to its control.
    ''' </summary>
    Private m_VendorName As String = ""
    Private m_VendorID As String = ""
    Private m_RuleSetName As String = ""
    Private m_RuleSetID As String = ""
    Private m_RuleSetType As String = ""
    Private m_MinDLLReq As String = ""
    Private m_RuleSetVersion As String = ""
    ''' <summary>
    ''' PCB size and area limits are shown by UpdateDFMParameters in pairs of minimum and maximum
    ''' labels.
    ''' </summary>
    Private m_MinimumPCBSizeXAxis As String = ""
    Private m_MaximumPCBSizeXAxis As String = ""
    Private m_MinimumPCBSizeYAxis As String = ""
    Private m_MaximumPCBSizeYAxis As String = ""
    Private m_MinimumPCBArea As String = ""
    Private m_MaximumPCBArea As String = ""

    ''' <summary>
    ''' List-valued rules start as Nothing. Each one that UpdateDFMParameters or
    ''' PopulateMTWandMSTextBoxes reads must be assigned before the form loads, at least as an empty
    ''' array, because GetUpperBound on Nothing throws a NullReferenceException. An empty array has
    ''' an upper bound of -1, which sends the code to the default branch.
    ''' </summary>
    Private m_CoreMaterials() As String
    Private m_SurfaceFinishes() As String
    Private m_LayerCounts() As String
    Private m_BoardThicknesses() As String
    Private m_CopperWeights() As String

    Private m_MaximumHoleDensity As String = ""
    Private m_HoleDensitySurcharge As String = ""

    Private m_MinimumEdgeClearance_Outer As String = ""
    Private m_MinimumDrillClearance_Outer As String = ""
    Private m_MinimumDrillPad_Outer As String = ""
    Private m_MinimumEdgeClearance_Inner As String = ""
    Private m_MinimumDrillClearance_Inner As String = ""
    Private m_MinimumDrillPad_Inner As String = ""
    Private m_MARandMDCHoleRanges As String = ""

    Private m_MinimumCharacterThickness_Error As String = ""
    Private m_MinimumCharacterThickness_Warning As String = ""
    Private m_MinimumCharacterSpacing_Error As String = ""
    Private m_MinimumCharacterSpacing_Warning As String = ""
    Private m_MinimumWebStraights_Warning As String = ""
    Private m_MinimumWebRounds_Warning As String = ""
    Private m_StopOnSilkScreenWarnings As String = ""
    Private m_StopOnSolderMaskWarnings As String = ""

    ''' <summary>
    ''' Records of the form "copper thickness | cost ID | value", as the comment in
    ''' PopulateMTWandMSTextBoxes describes. They are read whenever a copper thickness is selected.
    ''' </summary>
    Private m_MinimumTraceWidths() As String
    Private m_MinimumSpacings() As String

    ''' <summary>
    ''' Plain process names, one per list item. Unlike core materials or layer counts, these lists
    ''' get no default entries when the array is empty.
    ''' </summary>
    Private m_SilkScreenProcesses() As String
    Private m_SolderMaskProcesses() As String

    ''' <summary>
    ''' Records of the form "kind | size". The kind is PlatedDrill or NonPlatedDrill for drill sizes
    ''' and PlatedRout or NonPlatedRout for rout sizes; records with any other kind are skipped.
    ''' </summary>
    Private m_AllowedDrillSizes() As String
    Private m_AllowedRoutSizes() As String

    Private m_DefaultRoutSizes() As String

    ''' <summary>
    ''' The low and high hole ranges each carry a warning and an error spacing threshold. All six
    ''' values go into text boxes rather than labels.
    ''' </summary>
    Private m_HoleRangeLow As String = ""
    Private m_MinimumHoleSpacing_Low_Warning As String = ""
    Private m_MinimumHoleSpacing_Low_Error As String = ""

    Private m_HoleRangeHigh As String = ""
    Private m_MinimumHoleSpacing_High_Warning As String = ""
    Private m_MinimumHoleSpacing_High_Error As String = ""

    ''' <summary>
    ''' Every property passes straight through to its backing field, with no validation. The values
    ''' reach the screen only when UpdateDFMParameters runs during Load, so an assignment made after
    ''' the form has loaded is not shown.
    ''' </summary>
    Friend Property VendorName() As String
        Get
            Return m_VendorName
        End Get
        Set(ByVal value As String)
            m_VendorName = value
        End Set
    End Property

    Friend Property VendorID() As String
        Get
            Return m_VendorID
        End Get
        Set(ByVal value As String)
            m_VendorID = value
        End Set
    End Property

    Friend Property RuleSetName() As String
        Get
            Return m_RuleSetName
        End Get
        Set(ByVal value As String)
            m_RuleSetName = value
        End Set
    End Property

    Friend Property RuleSetID() As String
        Get
            Return m_RuleSetID
        End Get
        Set(ByVal value As String)
            m_RuleSetID = value
        End Set
    End Property

    Friend Property RuleSetType() As String
        Get
            Return m_RuleSetType
        End Get
        Set(ByVal value As String)
            m_RuleSetType = value
        End Set
    End Property

    Friend Property MinDLLReq() As String
        Get
            Return m_MinDLLReq
        End Get
        Set(ByVal value As String)
            m_MinDLLReq = value
        End Set
    End Property

    Friend Property RuleSetVersion() As String
        Get
            Return m_RuleSetVersion
        End Get
        Set(ByVal value As String)
            m_RuleSetVersion = value
        End Set
    End Property

    Friend Property MinimumPCBSizeXAxis() As String
        Get
            Return m_MinimumPCBSizeXAxis
        End Get
        Set(ByVal value As String)
            m_MinimumPCBSizeXAxis = value
        End Set
    End Property

    Friend Property MaximumPCBSizeXAxis() As String
        Get
            Return m_MaximumPCBSizeXAxis
        End Get
        Set(ByVal value As String)
            m_MaximumPCBSizeXAxis = value
        End Set
    End Property

    Friend Property MinimumPCBSizeYAxis() As String
        Get
            Return m_MinimumPCBSizeYAxis
        End Get
        Set(ByVal value As String)
            m_MinimumPCBSizeYAxis = value
        End Set
    End Property

    Friend Property MaximumPCBSizeYAxis() As String
        Get
            Return m_MaximumPCBSizeYAxis
        End Get
        Set(ByVal value As String)
            m_MaximumPCBSizeYAxis = value
        End Set
    End Property

    Friend Property MinimumPCBArea() As String
        Get
            Return m_MinimumPCBArea
        End Get
        Set(ByVal value As String)
            m_MinimumPCBArea = value
        End Set
    End Property

    Friend Property MaximumPCBArea() As String
        Get
            Return m_MaximumPCBArea
        End Get
        Set(ByVal value As String)
            m_MaximumPCBArea = value
        End Set
    End Property

    ''' <summary>
    ''' Array properties return and store the array reference itself, so the caller and the form
    ''' share one array object.
    ''' </summary>
    Friend Property CoreMaterials() As String()
        Get
            Return m_CoreMaterials
        End Get
        Set(ByVal value As String())
            m_CoreMaterials = value
        End Set
    End Property

    Friend Property SurfaceFinishes() As String()
        Get
            Return m_SurfaceFinishes
        End Get
        Set(ByVal value As String())
            m_SurfaceFinishes = value
        End Set
    End Property

    Friend Property LayerCounts() As String()
        Get
            Return m_LayerCounts
        End Get
        Set(ByVal value As String())
            m_LayerCounts = value
        End Set
    End Property

    Friend Property BoardThicknesses() As String()
        Get
            Return m_BoardThicknesses
        End Get
        Set(ByVal value As String())
            m_BoardThicknesses = value
        End Set
    End Property

    Friend Property CopperWeights() As String()
        Get
            Return m_CopperWeights
        End Get
        Set(ByVal value As String())
            m_CopperWeights = value
        End Set
    End Property

    Friend Property MaximumHoleDensity() As String
        Get
            Return m_MaximumHoleDensity
        End Get
        Set(ByVal value As String)
            m_MaximumHoleDensity = value
        End Set
    End Property

    Friend Property HoleDensitySurcharge() As String
        Get
            Return m_HoleDensitySurcharge
        End Get
        Set(ByVal value As String)
            m_HoleDensitySurcharge = value
        End Set
    End Property

    Friend Property MinimumEdgeClearance_Outer() As String
        Get
            Return m_MinimumEdgeClearance_Outer
        End Get
        Set(ByVal value As String)
            m_MinimumEdgeClearance_Outer = value
        End Set
    End Property

    Friend Property MinimumDrillClearance_Outer() As String
        Get
            Return m_MinimumDrillClearance_Outer
        End Get
        Set(ByVal value As String)
            m_MinimumDrillClearance_Outer = value
        End Set
    End Property

    Friend Property MinimumDrillPad_Outer() As String
        Get
            Return m_MinimumDrillPad_Outer
        End Get
        Set(ByVal value As String)
            m_MinimumDrillPad_Outer = value
        End Set
    End Property

    Friend Property MinimumEdgeClearance_Inner() As String
        Get
            Return m_MinimumEdgeClearance_Inner
        End Get
        Set(ByVal value As String)
            m_MinimumEdgeClearance_Inner = value
        End Set
    End Property

    Friend Property MinimumDrillClearance_Inner() As String
        Get
            Return m_MinimumDrillClearance_Inner
        End Get
        Set(ByVal value As String)
            m_MinimumDrillClearance_Inner = value
        End Set
    End Property

    Friend Property MinimumDrillPad_Inner() As String
        Get
            Return m_MinimumDrillPad_Inner
        End Get
        Set(ByVal value As String)
            m_MinimumDrillPad_Inner = value
        End Set
    End Property

    Friend Property MinimumCharacterThickness_Error() As String
        Get
            Return m_MinimumCharacterThickness_Error
        End Get
        Set(ByVal value As String)
            m_MinimumCharacterThickness_Error = value
        End Set
    End Property

    Friend Property MARandMDCHoleRanges() As String
        Get
            Return m_MARandMDCHoleRanges
        End Get
        Set(ByVal value As String)
            m_MARandMDCHoleRanges = value
        End Set
    End Property

    Friend Property MinimumCharacterThickness_Warning() As String
        Get
            Return m_MinimumCharacterThickness_Warning
        End Get
        Set(ByVal value As String)
            m_MinimumCharacterThickness_Warning = value
        End Set
    End Property

    Friend Property MinimumCharacterSpacing_Error() As String
        Get
            Return m_MinimumCharacterSpacing_Error
        End Get
        Set(ByVal value As String)
            m_MinimumCharacterSpacing_Error = value
        End Set
    End Property

    Friend Property MinimumCharacterSpacing_Warning() As String
        Get
            Return m_MinimumCharacterSpacing_Warning
        End Get
        Set(ByVal value As String)
            m_MinimumCharacterSpacing_Warning = value
        End Set
    End Property

    Friend Property MinimumWebStraights_Warning() As String
        Get
            Return m_MinimumWebStraights_Warning
        End Get
        Set(ByVal value As String)
            m_MinimumWebStraights_Warning = value
        End Set
    End Property

    Friend Property MinimumWebRounds_Warning() As String
        Get
            Return m_MinimumWebRounds_Warning
        End Get
        Set(ByVal value As String)
            m_MinimumWebRounds_Warning = value
        End Set
    End Property

    ''' <summary>
    ''' Read again on every copper thickness selection change, not only at load, so it must stay
    ''' assigned while the form is open.
    ''' </summary>
    Friend Property MinimumTraceWidths() As String()
        Get
            Return m_MinimumTraceWidths
        End Get

        Set(ByVal value As String())
            m_MinimumTraceWidths = value
        End Set
    End Property

    Friend Property MinimumSpacings() As String()
        Get
            Return m_MinimumSpacings
        End Get
        Set(ByVal value As String())
            m_MinimumSpacings = value
        End Set
    End Property

    ''' <summary>
    ''' Compared against the text "Yes" when loading; any other value selects the No option.
    ''' </summary>
    Friend Property StopOnSilkScreenWarnings() As String
        Get
            Return m_StopOnSilkScreenWarnings
        End Get
        Set(ByVal value As String)
            m_StopOnSilkScreenWarnings = value
        End Set
    End Property

    Friend Property StopOnSolderMaskWarnings() As String
        Get
            Return m_StopOnSolderMaskWarnings
        End Get
        Set(ByVal value As String)
            m_StopOnSolderMaskWarnings = value
        End Set
    End Property

    Friend Property SilkScreenProcesses() As String()
        Get
            Return m_SilkScreenProcesses
        End Get
        Set(ByVal value As String())
            m_SilkScreenProcesses = value
        End Set
    End Property

    Friend Property SolderMaskProcesses() As String()
        Get
            Return m_SolderMaskProcesses
        End Get
        Set(ByVal value As String())
            m_SolderMaskProcesses = value
        End Set
    End Property

    ''' <summary>
    ''' Shown verbatim in txtHoleRangeLow. No comparison with HoleRangeHigh is made in this class.
    ''' </summary>
    Friend Property HoleRangeLow() As String
        Get
            Return m_HoleRangeLow
        End Get
        Set(ByVal value As String)
            m_HoleRangeLow = value
        End Set
    End Property

    Friend Property HoleRangeHigh() As String
        Get
            Return m_HoleRangeHigh
        End Get
        Set(ByVal value As String)
            m_HoleRangeHigh = value
        End Set
    End Property

    Friend Property MinimumHoleSpacing_Low_Warning() As String
        Get
            Return m_MinimumHoleSpacing_Low_Warning
        End Get
        Set(ByVal value As String)
            m_MinimumHoleSpacing_Low_Warning = value
        End Set
    End Property

    Friend Property MinimumHoleSpacing_High_Warning() As String
        Get
            Return m_MinimumHoleSpacing_High_Warning
        End Get
        Set(ByVal value As String)
            m_MinimumHoleSpacing_High_Warning = value
        End Set
    End Property

    Friend Property MinimumHoleSpacing_Low_Error() As String
        Get
            Return m_MinimumHoleSpacing_Low_Error
        End Get
        Set(ByVal value As String)
            m_MinimumHoleSpacing_Low_Error = value
        End Set
    End Property

    Friend Property MinimumHoleSpacing_High_Error() As String
        Get
            Return m_MinimumHoleSpacing_High_Error
        End Get
        Set(ByVal value As String)
            m_MinimumHoleSpacing_High_Error = value
        End Set
    End Property

    Friend Property AllowedDrillSizes() As String()
        Get
            Return m_AllowedDrillSizes
        End Get
        Set(ByVal value As String())
            m_AllowedDrillSizes = value
        End Set
    End Property

    Friend Property AllowedRoutSizes() As String()
        Get
            Return m_AllowedRoutSizes
        End Get
        Set(ByVal value As String())
            m_AllowedRoutSizes = value
        End Set
    End Property

    Friend Property DefaultRoutSizes() As String()
        Get
            Return m_DefaultRoutSizes
        End Get
        Set(ByVal value As String())
            m_DefaultRoutSizes = value
        End Set
    End Property

    ''' <summary>
    ''' The handler is attached in code rather than with a Handles clause. Load calls this before
    ''' UpdateDFMParameters, so the handler is in place when population selects the first copper
    ''' thickness and the trace width and spacing labels fill on first display.
    ''' </summary>
    Private Sub AddEventHandlers()
        AddHandler lstCopperThickness.SelectedIndexChanged, AddressOf lstCopperThickness_SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Refreshes the trace width and spacing labels for the newly selected thickness, using the
    ''' item's text as the lookup key.
    ''' </summary>
    Private Sub lstCopperThickness_SelectedIndexChanged(ByVal sender As System.Object, ByVal ea As System.EventArgs)
        ' SelectedIndex is -1 when nothing is selected, and SelectedItem would then be Nothing, so
        ' the lookup is skipped.
        If lstCopperThickness.SelectedIndex = -1 Then Exit Sub
        PopulateMTWandMSTextBoxes(lstCopperThickness.SelectedItem.ToString)
    End Sub

    ''' <summary>
    ''' Only sets the dialog result and closes. Nothing shown on the form, including text typed into
    ''' the hole spacing boxes, is written back to the properties here.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' The order matters: handlers are attached before the controls are filled, and blnFormLoaded
    ''' stays False for the whole of that filling.
    ''' </summary>
    Private Sub Show_DFM_Parameters_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        blnFormLoaded = False
        AddEventHandlers()
        ' Reads the displayed properties, so the caller's assignments must be complete before Show
        ' or ShowDialog raises Load.
        UpdateDFMParameters()
        blnFormLoaded = True
    End Sub

    ''' <summary>
    ''' Scans MinimumTraceWidths and then MinimumSpacings for records whose first field equals the
    ''' selected thickness. It writes each matching record's value, with its unit removed, to the
    ''' label for that record's cost ID. A label whose cost ID has no matching record keeps its
    ''' previous text, and when several records share a thickness and cost ID, the last one wins.
    ''' </summary>
    Private Sub PopulateMTWandMSTextBoxes(ByVal strCopperThickness As String)
        'strNext = Copper Thickness | Cost ID | Value
        With Me
            ' A matching record must have at least three pipe-separated fields, because its value
            ' is read from index 2. A shorter matching record raises an IndexOutOfRangeException.
            For .intLoop = 0 To MinimumTraceWidths.GetUpperBound(0)
                strNext = MinimumTraceWidths(.intLoop)
                ' Split leaves the spaces around each field in place, which is why every field is
                ' trimmed before it is compared or shown.
                astrNextParts = strNext.Split("|"c)
                ' Only the record's field is trimmed. The thickness text comes from
                ' lstCopperThickness, which is filled from CopperWeights, so these records must
                ' spell each thickness the way CopperWeights does, for example "1 oz".
                If astrNextParts(0).Trim = strCopperThickness Then
                    ' Example: " 0.005 in" trims to "0.005 in". The first space is at index 5, and
                    ' Substring(0, 5) leaves "0.005". A value with no space, such as "0.005", is
                    ' kept whole.
                    Dim k As Integer = astrNextParts(2).Trim.IndexOf(" "c)
                    'Strip the unit from the value
                    If k <> -1 Then
                        astrNextParts(2) = astrNextParts(2).Trim.Substring(0, k)
                    End If
                    ' Cost IDs other than LowestCost, MediumCost and HighestCost are ignored.
                    Select Case astrNextParts(1).Trim
                        Case "LowestCost"
                            lblMTW_LowestCost.Text = astrNextParts(2).Trim
                        Case "MediumCost"
                            lblMTW_MediumCost.Text = astrNextParts(2).Trim
                        Case "HighestCost"
                            lblMTW_HighestCost.Text = astrNextParts(2).Trim
                    End Select
                End If
            Next

            ' Parses the records the same way as the trace width loop, but fills the minimum
            ' spacing labels instead.
            For .intLoop = 0 To MinimumSpacings.GetUpperBound(0)
                strNext = MinimumSpacings(.intLoop)
                astrNextParts = strNext.Split("|"c)
                If astrNextParts(0).Trim = strCopperThickness Then
                    Dim k As Integer = astrNextParts(2).Trim.IndexOf(" "c)
                    'Strip the unit from the value
                    If k <> -1 Then
                        astrNextParts(2) = astrNextParts(2).Trim.Substring(0, k)
                    End If
                    Select Case astrNextParts(1).Trim
                        Case "LowestCost"
                            lblMS_LowestCost.Text = astrNextParts(2).Trim
                        Case "MediumCost"
                            lblMS_MediumCost.Text = astrNextParts(2).Trim
                        Case "HighestCost"
                            lblMS_HighestCost.Text = astrNextParts(2).Trim
                    End Select
                End If
            Next

        End With
    End Sub

    ''' <summary>
    ''' Copies each displayed property into its control. Most list boxes are cleared before
    ''' refilling, and several material lists fall back to fixed defaults when their array is empty.
    ''' </summary>
    Private Sub UpdateDFMParameters()
        lblPCBVendor.Text = VendorName
        lblDFMRuleSet.Text = RuleSetName

        lblMinimumPCBSizeXAxis.Text = MinimumPCBSizeXAxis
        lblMaximumPCBSizeXAxis.Text = MaximumPCBSizeXAxis

        lblMinimumPCBSizeYAxis.Text = MinimumPCBSizeYAxis
        lblMaximumPCBSizeYAxis.Text = MaximumPCBSizeYAxis

        lblMinimumPCBArea.Text = MinimumPCBArea
        lblMaximumPCBArea.Text = MaximumPCBArea

        With Me
            'populate Core Materials
            If lstCoreMaterial.Items.Count <> 0 Then
                lstCoreMaterial.Items.Clear()
            End If
            ' An upper bound of -1 means an empty array. For example, a two-element array has an
            ' upper bound of 1, so the loop adds indexes 0 and 1.
            If CoreMaterials.GetUpperBound(0) >= 0 Then
                For .intLoop = 0 To CoreMaterials.GetUpperBound(0)
                    lstCoreMaterial.Items.Add(CoreMaterials(.intLoop))
                Next
            Else
                ' Fallback entry shown when the rule set lists no core material.
                lstCoreMaterial.Items.Add("FR4")
            End If

            'populate Surface Finishes
            If lstSurfaceFinishes.Items.Count <> 0 Then
                lstSurfaceFinishes.Items.Clear()
            End If
            If SurfaceFinishes.GetUpperBound(0) >= 0 Then
                For .intLoop = 0 To SurfaceFinishes.GetUpperBound(0)
                    lstSurfaceFinishes.Items.Add(SurfaceFinishes(.intLoop))
                Next
            Else
                lstSurfaceFinishes.Items.Add("Tin Lead")
            End If

            'populate Layer Counts
            If LayerCounts.GetUpperBound(0) >= 0 Then
                ' For layer counts, the clear sits inside the non-empty branch, so the default
                ' counts below are added to whatever the list already holds.
                If lstLayerCounts.Items.Count <> 0 Then
                    lstLayerCounts.Items.Clear()
                End If

                For .intLoop = 0 To LayerCounts.GetUpperBound(0)
                    lstLayerCounts.Items.Add(LayerCounts(.intLoop))
                Next
            Else
                ' Default layer counts of 2, 4 and 6, shown when LayerCounts is empty.
                lstLayerCounts.Items.Add("2")
                lstLayerCounts.Items.Add("4")
                lstLayerCounts.Items.Add("6")
            End If

            'populate Board Thicknesses
            If lstBoardThicknesses.Items.Count <> 0 Then
                lstBoardThicknesses.Items.Clear()
            End If
            If BoardThicknesses.GetUpperBound(0) >= 0 Then
                For .intLoop = 0 To BoardThicknesses.GetUpperBound(0)
                    lstBoardThicknesses.Items.Add(BoardThicknesses(.intLoop))
                Next
            Else
                ' Default board thickness, shown when BoardThicknesses is empty.
                lstBoardThicknesses.Items.Add("0.062 in")
            End If

            'populate Copper Weights
            If lstCopperWeights.Items.Count <> 0 Then
                lstCopperWeights.Items.Clear()
            End If
            ' Each copper weight also becomes an entry in lstCopperThickness, the selector whose
            ' text keys the trace width and spacing lookup. With no weights, both lists receive "1
            ' oz".
            If CopperWeights.GetUpperBound(0) >= 0 Then
                For .intLoop = 0 To CopperWeights.GetUpperBound(0)
                    lstCopperWeights.Items.Add(CopperWeights(.intLoop))
                    lstCopperThickness.Items.Add(CopperWeights(.intLoop))
                Next
            Else
                lstCopperWeights.Items.Add("1 oz")
                lstCopperThickness.Items.Add("1 oz")
            End If
            If lstCopperThickness.Items.Count <> 0 Then
                ' On first load this changes the index from -1 to 0 and raises
                ' SelectedIndexChanged, which fills the labels for the first thickness. It runs
                ' after the copper loop has ended, so the handler's own use of intLoop cannot
                ' disturb an open loop.
                lstCopperThickness.SelectedIndex = 0
            End If

            'Geometry Rules
            lblMinimumDrillClearance_Outer.Text = MinimumDrillClearance_Outer
            ' The drill pad values are displayed in the annular ring labels, for both the outer
            ' and the inner layers.
            lblMinimumAnnularRing_Outer.Text = MinimumDrillPad_Outer
            lblMinimumEdgeClearance_Outer.Text = MinimumEdgeClearance_Outer
            lblMinimumDrillClearance_Inner.Text = MinimumDrillClearance_Inner
            lblMinimumAnnularRing_Inner.Text = MinimumDrillPad_Inner
            lblMinimumEdgeClearance_Inner.Text = MinimumEdgeClearance_Inner

            ' Only the text "Yes" selects the Yes option; every other value selects No.
            If StopOnSilkScreenWarnings = "Yes" Then
                optStopOnSilkScreenWarnings_Yes.Checked = True
            Else
                optStopOnSilkScreenWarnings_No.Checked = True
            End If

            lblMinimumCharacterThickness_Error.Text = MinimumCharacterThickness_Error
            lblMinimumCharacterThickness_Warning.Text = MinimumCharacterThickness_Warning
            lblMinimumCharacterSpacing_Error.Text = MinimumCharacterSpacing_Error
            lblMinimumCharacterSpacing_Warning.Text = MinimumCharacterSpacing_Warning

            ' Follows the same Yes/No rule as the silk screen setting.
            If StopOnSolderMaskWarnings = "Yes" Then
                optStopOnSolderMaskWarnings_Yes.Checked = True
            Else
                optStopOnSolderMaskWarnings_No.Checked = True
            End If

            lblMinimumWebStraights_Warning.Text = MinimumWebStraights_Warning
            lblMinimumWebRounds_Warning.Text = MinimumWebRounds_Warning

            'SilkScreen Processes
            If lstAvailableSilkScreenProcesses.Items.Count <> 0 Then
                lstAvailableSilkScreenProcesses.Items.Clear()
            End If
            ' These process lists stay empty when the array has no entries.
            If SilkScreenProcesses.GetUpperBound(0) >= 0 Then
                For .intLoop = 0 To SilkScreenProcesses.GetUpperBound(0)
                    lstAvailableSilkScreenProcesses.Items.Add(SilkScreenProcesses(.intLoop))
                Next
            End If

            'SolderMask Processes
            If lstAvailableSolderMaskProcesses.Items.Count <> 0 Then
                lstAvailableSolderMaskProcesses.Items.Clear()
            End If
            If SolderMaskProcesses.GetUpperBound(0) >= 0 Then
                For .intLoop = 0 To SolderMaskProcesses.GetUpperBound(0)
                    lstAvailableSolderMaskProcesses.Items.Add(SolderMaskProcesses(.intLoop))
                Next
            End If

            'Allowed Drill Sizes
            If lstFinishedPlatedHoleSizesAvailable.Items.Count <> 0 Then
                lstFinishedPlatedHoleSizesAvailable.Items.Clear()
            End If

            If lstFinishedNonPlatedHolesAvailable.Items.Count <> 0 Then
                lstFinishedNonPlatedHolesAvailable.Items.Clear()
            End If

            ' Example: "PlatedDrill | 0.020" adds "0.020" to the plated list, and "NonPlatedDrill
            ' | 0.125" adds "0.125" to the non-plated list. The kind is matched after trimming,
            ' and a matching record needs a second field.
            If AllowedDrillSizes.GetUpperBound(0) >= 0 Then
                For .intLoop = 0 To AllowedDrillSizes.GetUpperBound(0)
                    strNext = AllowedDrillSizes(.intLoop)
                    astrNextParts = strNext.Split("|"c)
                    ' Records whose first field is neither drill kind fall through the Select Case
                    ' and are dropped.
                    Select Case astrNextParts(0).Trim
                        Case "PlatedDrill"
                            'PlatedDrill | drill bit sizes that can be used to produce plated holes
                            lstFinishedPlatedHoleSizesAvailable.Items.Add(astrNextParts(1).Trim)
                        Case "NonPlatedDrill"
                            'NonPlatedDrill | drill bit sizes that can be used to produce nonplated holes
                            lstFinishedNonPlatedHolesAvailable.Items.Add(astrNextParts(1).Trim)
                    End Select
                Next
            End If

            'Hole Density Values
            lblMaximumHoleDensity.Text = MaximumHoleDensity
            ' The hole density limit and surcharge are shown as supplied; no calculation uses them
            ' here.
            lblHoleDensitySurcharge.Text = HoleDensitySurcharge

            'Hole Spacing Values
            txtHoleRangeLow.Text = HoleRangeLow
            ' The low-range warning and error spacings go into editable text boxes, but edits stay
            ' in those controls only.
            txtMinimumHoleSpacingLowWarning.Text = MinimumHoleSpacing_Low_Warning
            txtMinimumHoleSpacingLowError.Text = MinimumHoleSpacing_Low_Error

            txtHoleRangeHigh.Text = HoleRangeHigh
            txtMinimumHoleSpacingHighWarning.Text = MinimumHoleSpacing_High_Warning
            txtMinimumHoleSpacingHighError.Text = MinimumHoleSpacing_High_Error

            'Allowed Rout Sizes
            If lstPlatedRoutSizesAvailable.Items.Count <> 0 Then
                lstPlatedRoutSizesAvailable.Items.Clear()
            End If

            If lstNonPlatedRoutSizesAvailable.Items.Count <> 0 Then
                lstNonPlatedRoutSizesAvailable.Items.Clear()
            End If

            ' Rout records are sorted the same way as drill records, by PlatedRout or
            ' NonPlatedRout in the first field. Any other kind is skipped.
            If AllowedRoutSizes.GetUpperBound(0) >= 0 Then
                For .intLoop = 0 To AllowedRoutSizes.GetUpperBound(0)
                    strNext = AllowedRoutSizes(.intLoop)
                    astrNextParts = strNext.Split("|"c)
                    Select Case astrNextParts(0).Trim
                        Case "PlatedRout"
                            'PlatedRout | rout sizes that can be used for plated routs
                            lstPlatedRoutSizesAvailable.Items.Add(astrNextParts(1).Trim)
                        Case "NonPlatedRout"
                            'NonPlatedRout | rout sizes that can be used for nonplated routs
                            lstNonPlatedRoutSizesAvailable.Items.Add(astrNextParts(1).Trim)
                    End Select
                Next
            End If
        End With '<-- Me
    End Sub

End Class
