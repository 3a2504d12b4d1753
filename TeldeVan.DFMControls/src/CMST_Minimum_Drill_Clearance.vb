Imports System.Collections.ObjectModel
Public Class CMST_Minimum_Drill_Clearance
    Inherits TeldeVan.DFMControls.DFMUserControl
    ''' <summary>
    ''' Set to True once LoadDFMControlFromFormReport has attached the handlers and filled the
    ''' parameter labels. The button and radio handlers check it, so events raised while the control
    ''' is restored from the form report are ignored. RunDFMReview also checks it, so the one-time
    ''' setup never runs twice.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False
    Private strLastOperation As String = ""
    ''' <summary>
    ''' Layer names read from the GetF10LayerNames response. Every GetLayerNumberOf and
    ''' GetLayerNameOf lookup in this class searches this list, so PerformCheck requests it before
    ''' any layer numbers are resolved.
    ''' </summary>
    Private cstrLayerNames As New Collection(Of String)
    ''' <summary>
    ''' Holds only the most recent parsed response. ProcessDFMResults replaces it for every
    ''' MinimumDrillRegions and ValidateSwollenPads reply, and ValidateSwollenPads reads it right
    ''' after sending its own request.
    ''' </summary>
    Private cstrDFMResults As New Collection(Of String)
    ''' <summary>
    ''' Gathers the MinimumDrillRegions lines for both drill types and both layer groups. Each line
    ''' is prefixed with "PlatedDrills | " or "NonPlatedDrills | ". PerformCheck clears it before it
    ''' sends requests, because ProcessDFMResults only ever appends to it.
    ''' </summary>
    Private cstrDrillRegions As New Collection(Of String)
    ''' <summary>
    ''' One-based position of the error currently shown. ShowNextError moves it forward and wraps
    ''' it, so with 3 markers it runs 1, 2, 3, 1.
    ''' </summary>
    Private intErrorNumber As Integer = 0
    ''' <summary>
    ''' One entry per reported violation: pipe-separated marker command fields followed by a
    ''' message. The entry at the same index in cstrLabelDetails describes the same violation, so
    ''' CreateErrorMarkerCollection always clears and fills both lists together.
    ''' </summary>
    Private cstrErrorMarkers As New Collection(Of String)
    Private strErrorMarkerBody As String = ""
    Private strErrorMarkerMessage As String = ""
    ''' <summary>
    ''' Parallel to cstrErrorMarkers. Fields by position: layer type, layer number, region type,
    ''' tool code, CD, hole diameter, X, Y, requirement, margin, X1, Y1, X2, Y2, message.
    ''' ShowNextError and CorrectErrors read these by index, so the field order must not change.
    ''' </summary>
    Private cstrLabelDetails As New Collection(Of String)
    Private strLayerNumber As String = ""
    Private strLayerName As String = ""
    Private strRegionType As String = ""
    Private strToolCode As String = ""
    Private strClearanceDistance As String = ""   'Clearance Distance as a String
    Private dblClearanceDistance As Double = 0.0  'Clearance Distance as a Double
    Private strPadDiameter As String = ""   'Pad Diameter as a String
    Private dblPadDiameter As Double = 0.0  'Pad Diameter as a Double
    Private strHoleDiameter As String = ""  'Hole  Diameter as a String
    Private strX As String = ""
    Private strY As String = ""
    ''' <summary>
    ''' X1, Y1, X2 and Y2 are arrow end points for the error marker. They are only overwritten when
    ''' a region line has at least 12 fields; otherwise the values from an earlier line stay in
    ''' place.
    ''' </summary>
    Private strX1 As String = ""
    Private strY1 As String = ""
    Private strX2 As String = ""
    Private strY2 As String = ""
    Private intStartIndex As Integer = 0
    Private intEndIndex As Integer = 0
    Private cstrClearanceErrors As New Collection(Of String)  'List of Clearance Distance Errors
    Private cstrPadErrors As New Collection(Of String)    'List of Pad Errors
    Private strErrorMargin As String = ""   'Error Margin as a String
    Private dblErrorMargin As Double = 0.0  'Error Margin as a Double
    Private strEdgeToEdgeClearance_Requirement_Outer As String = ""  'Edge-to-Edge Clearance Requirement on Outer Layers as a String
    Private strEdgeToEdgeClearance_Requirement_Inner As String = ""  'Edge-to-Edge Clearance Requirement on Inner Layers as a String
    Private dblEdgeToEdgeClearance_Requirement_Outer As Double = 0.0 'Edge-to-Edge Clearance Requirement on Outer Layers as a Double
    Private dblEdgeToEdgeClearance_Requirement_Inner As Double = 0.0 'Edge-to-Edge Clearance Requirement on Inner Layers as a Double
    Private strEdgeToEdgePad_Requirement_Outer As String = ""        'Edge-to-Edge Pad Requirement on Outer Layers as a String
    Private strEdgeToEdgePad_Requirement_Inner As String = ""        'Edge-to-Edge Pad Requirement on Inner Layers as a String
    Private dblEdgeToEdgePad_Requirement_Outer As Double = 0.0       'Edge-to-Edge Pad Requirement on Outer Layers as a Double
    Private dblEdgeToEdgePad_Requirement_Inner As Double = 0.0       'Edge-to-Edge Pad Requirement on Inner Layers as a Double
    Private strErrorLayerNumber As String = ""
    ''' <summary>
    ''' Set from the drill/rout specs in PerformCheck. The two flags decide whether the plated drill
    ''' layer, the non-plated drill layer, or both are checked.
    ''' </summary>
    Private blnContainsPlatedThroughHoles As Boolean = False
    Private blnContainsNonPlatedThroughHoles As Boolean = False
    ''' <summary>
    ''' Lines of the form "Name = Value" returned by GetDrillRoutSpecs.
    ''' </summary>
    Private cstrDrillRoutSpecs As New Collection(Of String)
    ''' <summary>
    ''' PerformCheck sets this before each MinimumDrillRegions request, and ProcessDFMResults uses
    ''' it to choose the prefix for the returned lines. CreateErrorMarkerCollection and
    ''' ShowNextError later reuse it for parsed and display values.
    ''' </summary>
    Private strLayerType As String = ""
    ''' <summary>
    ''' Called only from the first LoadDFMControlFromFormReport. Each AddHandler adds another
    ''' delegate, so calling this a second time would make every click run its handler twice.
    ''' </summary>
    Private Sub AddEventHandlers()
        AddHandler btnCorrectNow.Click, AddressOf btnButton_Click
        AddHandler btnReCheck.Click, AddressOf btnButton_Click
        AddHandler btnShowNext.Click, AddressOf btnButton_Click

        AddHandler optIncreasingCD.CheckedChanged, AddressOf optRadioButton_CheckedChanged
        AddHandler optDecreasingHD.CheckedChanged, AddressOf optRadioButton_CheckedChanged
    End Sub
    ''' <summary>
    ''' One handler serves all three buttons and dispatches on the control Name, so these strings
    ''' must match the names given in the designer.
    ''' </summary>
    Private Sub btnButton_Click(ByVal sender As System.Object, ByVal ea As System.EventArgs)
        'An appropriate error message gets displayed if this is
        '      triggered when we are loading this user control from the FormReports.xml file.
        '      Do not display any error message in that case, because we have not done this step.
        If blnMeLoadedAlready = False Then
            Exit Sub
        End If
        Dim btnButton As Button
        btnButton = CType(sender, Button)
        Select Case btnButton.Name
            Case "btnCorrectNow"
                ' With no clearance errors nothing is corrected, but the WF_DFMResults("Yes", "")
                ' call below still runs.
                If cstrClearanceErrors.Count = 0 Then
                Else
                    ' CorrectErrors may send an InsertElements command. Its response reaches
                    ' ProcessDFMResults, which reruns PerformCheck.
                    If optIncreasingCD.Checked = True Then
                        Call CorrectErrors("ByIncreasingCD")    'To correct by increasing CD
                    Else
                        Call CorrectErrors("ByDecreasingHD")    'To correct by decreasing HD
                    End If
                End If
                Call WF_DFMResults("Yes", "")   'We don't want to Performance Check this here until the user clicks on the Recheck Button.
                Exit Sub
            Case "btnReCheck"
                Call PerformCheck()
                Exit Sub
            Case "btnShowNext"
                Call ShowNextError()
                Exit Sub
        End Select
    End Sub
    ''' <summary>
    ''' CheckedChanged fires for both the button that was unchecked and the one that was checked.
    ''' The Checked = False test below lets only the newly checked button act.
    ''' </summary>
    Private Sub optRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal ea As System.EventArgs)
        'An appropriate error message gets displayed if this is
        '      triggered when we are loading this user control from the FormReports.xml file.
        '      Do not display any error message in that case, because we have not done this step.
        If blnMeLoadedAlready = False Then
            Exit Sub
        End If
        Dim optRadioButton As RadioButton
        optRadioButton = CType(sender, RadioButton)
        If optRadioButton.Checked = False Then
            Exit Sub
        End If
        Select Case optRadioButton.Name
            Case "optIncreasingCD"
                'All OK.  Proceed.
                Exit Sub
            Case "optDecreasingHD"
                'Show the "Not Yet Implemented" message.  Then set to "optIncreasingCD".
                MessageBox.Show("This option is not yet available. Please use the ""Increasing CD"" option instead.", "Option Not Yet Available", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Setting this raises CheckedChanged again. optIncreasingCD then exits at "All
                ' OK", and optDecreasingHD, now unchecked, exits at the Checked test, so the
                ' handler does not loop.
                optIncreasingCD.Checked = True
                Exit Sub
        End Select
    End Sub
    Private Sub SCQT_Minimum_Drill_Clearance_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' On the first call only, this attaches the handlers, fills the requirement labels and selects
    ''' Increasing CD. Setting optIncreasingCD here fires its handler, but blnMeLoadedAlready is
    ''' still False at that point, so the handler exits.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        If blnMeLoadedAlready = False Then
            Call AddEventHandlers()
            Call AssignDFMParameters()
            optIncreasingCD.Checked = True
            blnMeLoadedAlready = True
        End If
        ' The Back and Float buttons are re-enabled on every call, not only the first.
        Call SetEZPCBQuoteProperty("BackButtonStatus", "Enabled")
        Call SetEZPCBQuoteProperty("FloatButtonStatus", "Enabled")
    End Sub
    ''' <summary>
    ''' Stores the run mode, the stop-after title and this step's title. CheckResults compares them:
    ''' in "Auto" mode it asks the host to advance unless StopAfter equals DFMTitle.
    ''' </summary>
    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)
        Me.AutoOrManual = strAutoOrManual
        Me.StopAfter = strStopAfter
        Me.DFMTitle = strDFMTitle
        Call PerformCheck()
    End Sub
    ''' <summary>
    ''' Runs the whole check. It gets layer names and geometry units, reads the drill specs, and
    ''' turns the four rule strings into numbers in the geometry units. It then requests minimum
    ''' drill regions for each drill type present, outer layers first and inner layers second, and
    ''' hands off to CheckResults. It is entered from StartDFMStep, the Recheck button, RunDFMReview
    ''' and the InsertElements response.
    ''' </summary>
    Private Sub PerformCheck()
        'IMPORTANT: It is up to the *Implementing Class* to set needed VMEZQ Properties.
        '           And, it is the responsibility of the *Implementing Class* to start
        '           any needed command/response cycles.  The first one is usually a cycle
        '           to get the Layer Names from VMEZQ/Translator.
        Call WF_DFMResults("No", "GetF10LayerNames")    'Only one command if only a layer-name request is to be issued.
        ' The GetUnits response sets strVMEZUnits, which the unit conversions below compare
        ' against DFMRuleSetUnits_Geometry.
        Call WF_DFMResults("No", "GetUnits")    'Only one command if only a request for VMEZ Geometry units is to be issued.
        If cstrDrillRoutSpecs.Count <> 0 Then
            cstrDrillRoutSpecs.Clear()
        End If
        cstrDrillRoutSpecs = GetDrillRoutSpecs()
        For Each strNext In cstrDrillRoutSpecs
            ' Each spec line is split at "=". For a known name, any value that does not equal
            ' "True" after trimming sets the flag to False. Names that are not recognised are
            ' ignored.
            astrNextParts = strNext.Split("="c)
            Select Case astrNextParts(0).Trim
                Case "ContainsPlatedThroughHoles"
                    If astrNextParts(1).Trim = "True" Then
                        blnContainsPlatedThroughHoles = True
                    Else
                        blnContainsPlatedThroughHoles = False
                    End If
                Case "ContainsNonPlatedThroughHoles"
                    If astrNextParts(1).Trim = "True" Then
                        blnContainsNonPlatedThroughHoles = True
                    Else
                        blnContainsNonPlatedThroughHoles = False
                    End If
            End Select
        Next   'cstrDrillRoutSpecs
        'Setup Parameters
        strEdgeToEdgeClearance_Requirement_Outer = MinimumDrillClearance_Outer.Substring(0, (MinimumDrillClearance_Outer.IndexOf(" "c))).Trim
        strEdgeToEdgeClearance_Requirement_Inner = MinimumDrillClearance_Inner.Substring(0, (MinimumDrillClearance_Inner.IndexOf(" "c))).Trim
        strEdgeToEdgePad_Requirement_Outer = MinimumDrillPad_Outer.Substring(0, (MinimumDrillPad_Outer.IndexOf(" "c))).Trim
        strEdgeToEdgePad_Requirement_Inner = MinimumDrillPad_Inner.Substring(0, (MinimumDrillPad_Inner.IndexOf(" "c))).Trim
        ' The numbers are parsed with the rule-set culture and then converted into the geometry
        ' units reported by GetUnits. This lets them be compared with the distances that come back
        ' in those units. If parsing fails, a message is shown and the values not yet assigned
        ' keep what they held before: 0.0 on the first run, or the previous run's values.
        Try
            dblEdgeToEdgeClearance_Requirement_Outer = c2dbl(strEdgeToEdgeClearance_Requirement_Outer, m_DFMRuleSetCulture)
            dblEdgeToEdgeClearance_Requirement_Inner = c2dbl(strEdgeToEdgeClearance_Requirement_Inner, m_DFMRuleSetCulture)
            dblEdgeToEdgePad_Requirement_Outer = c2dbl(strEdgeToEdgePad_Requirement_Outer, m_DFMRuleSetCulture)
            dblEdgeToEdgePad_Requirement_Inner = c2dbl(strEdgeToEdgePad_Requirement_Inner, m_DFMRuleSetCulture)
            If strVMEZUnits <> DFMRuleSetUnits_Geometry Then
                dblEdgeToEdgeClearance_Requirement_Outer = ConvertNumber(dblEdgeToEdgeClearance_Requirement_Outer, DFMRuleSetUnits_Geometry, strVMEZUnits)
                dblEdgeToEdgeClearance_Requirement_Inner = ConvertNumber(dblEdgeToEdgeClearance_Requirement_Inner, DFMRuleSetUnits_Geometry, strVMEZUnits)
                dblEdgeToEdgePad_Requirement_Outer = ConvertNumber(dblEdgeToEdgePad_Requirement_Outer, DFMRuleSetUnits_Geometry, strVMEZUnits)
                dblEdgeToEdgePad_Requirement_Inner = ConvertNumber(dblEdgeToEdgePad_Requirement_Inner, DFMRuleSetUnits_Geometry, strVMEZUnits)
            End If
        Catch Exc As Exception
            MessageBox.Show(Exc.Message)
        End Try
        ' The format keeps three to seven decimals, so 0.2 becomes "0.200" and 0.0123456 stays
        ' "0.0123456". Formatting with ciUS rather than the rule-set culture keeps one number
        ' format inside the comma-separated commands.
        Dim strReqOuterForPlatedDrillRegion As String = dblEdgeToEdgeClearance_Requirement_Outer.ToString("##0.000###", ciUS)
        Dim strReqInnerForPlatedDrillRegion As String = dblEdgeToEdgeClearance_Requirement_Inner.ToString("##0.000###", ciUS)
        Dim strReqOuterForNonPlatedDrillRegion As String = dblEdgeToEdgeClearance_Requirement_Outer.ToString("##0.000###", ciUS)
        Dim strReqInnerForNonPlatedDrillRegion As String = dblEdgeToEdgeClearance_Requirement_Inner.ToString("##0.000###", ciUS)
        ' Cleared here because ProcessDFMResults only appends. Without this, a recheck would count
        ' the regions from the previous run again.
        If cstrDrillRegions.Count <> 0 Then
            cstrDrillRegions.Clear()
        End If
        'Perform Checks 
        Dim strDrillLayerNumber As String = ""
        Dim strLayersToCheck As String = ""
        ' strLayerType must hold "PlatedDrills" while the plated responses are processed, because
        ' ProcessDFMResults tags each returned line with whatever value it holds at that moment.
        If blnContainsPlatedThroughHoles = True Then
            strLayerType = "PlatedDrills"
            strDrillLayerNumber = GetLayerNumberOf("PlatedDrills", cstrLayerNames)
            'For Outer Layers
            strLayersToCheck = DetermineLayersToCheck("Outer")
            ' Only the copper layers being checked and the drill layer are left visible, for
            ' example "1, 4, 7" for top, bottom and drill.
            Call WF_DFMResults("", "SetLayerVisibility, Only, " & strLayersToCheck & ", " & strDrillLayerNumber)
            ' Fields sent: drill layer, outer requirement for plated holes, outer requirement for
            ' non-plated holes, then the layer list. For example: "MinimumDrillRegions, 7, 0.200,
            ' 0.200, 1, 4".
            Call WF_DFMResults("", "MinimumDrillRegions, " & strDrillLayerNumber & ", " & strReqOuterForPlatedDrillRegion & ", " & strReqOuterForNonPlatedDrillRegion & ", " & strLayersToCheck)
            'For Inner Layers
            strLayersToCheck = DetermineLayersToCheck("Inner")
            ' DetermineLayersToCheck("Inner") returns "" for the one- and two-layer specs and for
            ' any board with fewer than 3 layers, so no inner request is sent in those cases.
            If strLayersToCheck = "" Then
                'We're done
            Else
                Call WF_DFMResults("", "SetLayerVisibility, Only, " & strLayersToCheck & ", " & strDrillLayerNumber)
                Call WF_DFMResults("", "MinimumDrillRegions, " & strDrillLayerNumber & ", " & strReqInnerForPlatedDrillRegion & ", " & strReqInnerForNonPlatedDrillRegion & ", " & strLayersToCheck)
            End If
        End If
        If blnContainsNonPlatedThroughHoles = True Then
            ' The same sequence as the plated block, but the returned lines are tagged
            ' "NonPlatedDrills" and the non-plated drill layer is shown.
            strLayerType = "NonPlatedDrills"
            strDrillLayerNumber = GetLayerNumberOf("NonPlatedDrills", cstrLayerNames)
            'For Outer Layers
            strLayersToCheck = DetermineLayersToCheck("Outer")
            Call WF_DFMResults("", "SetLayerVisibility, Only, " & strLayersToCheck & ", " & strDrillLayerNumber)
            Call WF_DFMResults("", "MinimumDrillRegions, " & strDrillLayerNumber & ", " & strReqOuterForPlatedDrillRegion & ", " & strReqOuterForNonPlatedDrillRegion & ", " & strLayersToCheck)
            'For Inner Layers
            strLayersToCheck = DetermineLayersToCheck("Inner")
            If strLayersToCheck = "" Then
                'We're done
            Else
                Call WF_DFMResults("", "SetLayerVisibility, Only, " & strLayersToCheck & ", " & strDrillLayerNumber)
                Call WF_DFMResults("", "MinimumDrillRegions, " & strDrillLayerNumber & ", " & strReqInnerForPlatedDrillRegion & ", " & strReqInnerForNonPlatedDrillRegion & ", " & strLayersToCheck)
            End If
        End If
        ' By now cstrDrillRegions holds every region from all the requests above. CheckResults
        ' filters and evaluates them in one pass.
        Call CheckResults()
        Call WF_DFMResults("Yes", "")
    End Sub
    ''' <summary>
    ''' Returns the comma-separated layer numbers of the outer or inner copper for the selected
    ''' spec. As side effects it sets strLayerName, strLayerNumber and intNumberOfBoardLayers.
    ''' PerformCheck always calls "Outer" first, so the bottom-only spec, which sets no count in the
    ''' Inner branch, still keeps the 1 set by the Outer call.
    ''' </summary>
    Private Function DetermineLayersToCheck(ByVal strInnerOrOuter As String) As String
        Dim strLayersToCheck As String = ""
        Dim strSpec As String = GetSelectedSpec()
        Select Case strInnerOrOuter
            Case "Outer"
                Select Case strSpec
                    Case "1LayerCopperOnTopWithoutMask", "1LayerCopperOnTopWithMask"
                        'We're done.  Set LayerName and LayerNumber to TopCopper
                        strLayerName = "TopCopper"
                        strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                        strLayersToCheck = strLayerNumber
                        intNumberOfBoardLayers = 1
                    Case "1LayerCopperOnBottomWithoutMask", "1LayerCopperOnBottomWithMask"
                        'We're done.  Set LayerName and LayerNumber to BottomCopper
                        strLayerName = "BottomCopper"
                        strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                        strLayersToCheck = strLayerNumber
                        intNumberOfBoardLayers = 1
                    Case "2LayerWithoutMask", "2LayerWithMask"
                        'We're done.  Set LayerName and LayerNumber to TopCopper first.
                        strLayerName = "TopCopper"
                        strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                        strLayersToCheck = strLayerNumber
                        'Then set it to BottomCopper.
                        strLayerName = "BottomCopper"
                        strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                        strLayersToCheck = strLayersToCheck & ", " & strLayerNumber
                        intNumberOfBoardLayers = 2
                    Case Else
                        'Set LayerName and LayerNumber to TopCopper first.
                        strLayerName = "TopCopper"
                        strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                        strLayersToCheck = strLayerNumber
                        'Then set it to BottomCopper.
                        strLayerName = "BottomCopper"
                        strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                        strLayersToCheck = strLayersToCheck & ", " & strLayerNumber
                        ' For multilayer specs the count comes from GetNumberOfBoardLayers.
                        ' ShowNextError later uses it in its "For a N layer board" text.
                        intNumberOfBoardLayers = GetNumberOfBoardLayers()
                End Select
            Case "Inner"
                Select Case strSpec
                    Case "1LayerCopperOnTopWithoutMask", "1LayerCopperOnTopWithMask"
                        'We're done.
                        intNumberOfBoardLayers = 1
                    Case "1LayerCopperOnBottomWithoutMask", "1LayerCopperOnBottomWithMask"
                        'We're done.
                    Case "2LayerWithoutMask", "2LayerWithMask"
                        'We're done.
                        intNumberOfBoardLayers = 2
                    Case Else
                        intNumberOfBoardLayers = GetNumberOfBoardLayers()
                        ' Inner layers are looked up by the names "2" through "N-1". A 6-layer
                        ' board looks up "2", "3", "4" and "5". With fewer than 3 layers the loop
                        ' does not run and "" is returned.
                        For intLoop = 2 To (intNumberOfBoardLayers - 1) Step 1
                            strLayerName = intLoop.ToString
                            strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                            If strLayersToCheck = "" Then
                                strLayersToCheck = strLayerNumber
                            Else
                                strLayersToCheck = strLayersToCheck & ", " & strLayerNumber
                            End If
                        Next intLoop
                End Select
        End Select
        Return strLayersToCheck
    End Function
    ''' <summary>
    ''' Handles every response. The operation is the text before the first comma of the argument
    ''' that was sent, so "MinimumDrillRegions, 7, ..." is handled as MinimumDrillRegions.
    ''' </summary>
    Public Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)
        Dim strOperation As String = ""
        If DoDFM_EventArgument.IndexOf(","c) = -1 Then
            strOperation = DoDFM_EventArgument
        Else
            Dim astrDoDFM_EventArgumentParts As String() = DoDFM_EventArgument.Split(","c)
            strOperation = astrDoDFM_EventArgumentParts(0).Trim
        End If
        Select Case strOperation
            Case "GetF10LayerNames"
                'Sets cstrLayerNames.
                If cstrLayerNames.Count <> 0 Then
                    cstrLayerNames.Clear()
                End If
                ' Replaces the layer list that every later layer lookup in this class depends on.
                cstrLayerNames = ReadDFMResultsFile(strReturnedFromVMEZQ)
                Call WF_DFMResults("Yes", "")
                Exit Sub
            Case "GetUnits"
                'Sets "VMEZUnits".
                Dim cstrVMEZQGetUnits As New Collection(Of String)
                cstrVMEZQGetUnits = ReadDFMResultsFile(strReturnedFromVMEZQ)
                ' The first response line is the unit name. "inch" is stored as "in"; any other
                ' name is kept as it is. An empty response makes index 0 throw.
                strVMEZUnits = cstrVMEZQGetUnits(0).Trim
                Select Case strVMEZUnits
                    Case "inch"
                        strVMEZUnits = "in"
                    Case Else
                        'Leave it alone; no change.
                End Select
                Exit Sub
            Case "MinimumDrillRegions"
                If cstrDFMResults.Count <> 0 Then
                    cstrDFMResults.Clear()
                End If
                ' The replies from all MinimumDrillRegions requests in one check are added into
                ' cstrDrillRegions. A strLayerType value other than the two cases adds nothing.
                cstrDFMResults = ReadDFMResultsFile(strReturnedFromVMEZQ)
                Select Case strLayerType
                    Case "PlatedDrills"
                        'Add Lead for all items
                        For Each strNext In cstrDFMResults
                            cstrDrillRegions.Add("PlatedDrills" & " | " & strNext)
                        Next
                    Case "NonPlatedDrills"
                        'Add Lead for all items
                        For Each strNext In cstrDFMResults
                            cstrDrillRegions.Add("NonPlatedDrills" & " | " & strNext)
                        Next
                End Select
                '[NOTE: "CheckResults" calls the needed WF_DFMResults(...).]
                Exit Sub
            ' Only stores the reply. The ValidateSwollenPads function reads cstrDFMResults right
            ' after sending the request.
            Case "ValidateSwollenPads"
                If cstrDFMResults.Count <> 0 Then
                    cstrDFMResults.Clear()
                End If
                cstrDFMResults = ReadDFMResultsFile(strReturnedFromVMEZQ)
                Exit Sub
            ' After new pads are inserted, the full check is rerun so the error list reflects the
            ' changed copper.
            Case "InsertElements"
                Call PerformCheck()
                Exit Sub
            Case Else
        End Select
    End Sub
    ''' <summary>
    ''' Resets the detail labels to the no-error state. lblRequirement and lblCDMustBeGreaterThan
    ''' are not reset here and keep their last text.
    ''' </summary>
    Private Sub InitializeLabels()
        lblErrorMargin.Text = "N/A"
        lblHD.Text = "N/A"
        lblCD.Text = "N/A"
        lblLayerType.Text = "N/A"
        lblRemainingErrors.Text = "No Errors Found"
        lblToolCode.Text = "N/A"
        lblXCoordinate.Text = "N/A"
        lblYCoordinate.Text = "N/A"
    End Sub
    ''' <summary>
    ''' Has two paths. During a DFM review (blnRunningDFMReview) it only sets the status and counts.
    ''' Interactively it also writes the marker file, shows the first error, or, when nothing
    ''' remains, clears the markers, enables Next and may auto-advance.
    ''' </summary>
    Private Sub CheckResults()
        If blnRunningDFMReview = True Then
            If cstrDrillRegions.Count <> 0 Then
                ' Keeps only the lines whose second comma field is "CD". The prefix and the layer
                ' number share the first field, as in "PlatedDrills | 3, CD, ...".
                cstrClearanceErrors = GetClearanceErrors(cstrDrillRegions, "CD")
                If cstrClearanceErrors.Count <> 0 Then
                    Call CreateErrorMarkerCollection()
                    ' Regions can be reported and still produce no markers when every margin is
                    ' non-negative or close enough to the requirement. That case counts as OK.
                    ' ErrorQty is set inside CreateErrorMarkerCollection.
                    If cstrErrorMarkers.Count > 0 Then
                        DFMStatus = "Error"
                    Else
                        DFMStatus = "OK"
                    End If
                Else
                    DFMStatus = "OK"
                    ErrorQty = 0
                    WarningQty = 0
                End If
            Else
                DFMStatus = "OK"
                ErrorQty = 0
                WarningQty = 0
            End If
            Call WF_DFMResults("Yes", "")
        Else
            If cstrDrillRegions.Count <> 0 Then
                If cstrClearanceErrors.Count <> 0 Then
                    cstrClearanceErrors.Clear()
                End If
                cstrClearanceErrors = GetClearanceErrors(cstrDrillRegions, "CD")
                If cstrClearanceErrors.Count <> 0 Then
                    Call CreateErrorMarkerCollection()
                    If cstrErrorMarkers.Count > 0 Then
                        'Then display all errors to the user.
                        Call CreateErrorMarkerFile(cstrErrorMarkers, 0, cstrErrorMarkers.Count - 1, m_strMarkerFileName)
                        Call WF_DFMResults("", "ShowErrors, True, " & "ErrorMarkers.txt")
                        Call WF_DFMResults("Yes", "")
                        ' intErrorNumber is not reset here. After a recheck the display continues
                        ' from the old position, or wraps to 1 when that position is at or past
                        ' the new count.
                        btnShowNext.Enabled = True
                        Call ShowNextError()
                    Else
                        'Becomes OK.
                        btnShowNext.Enabled = False
                        DFMStatus = "OK"
                        'Advance to the next DFM Step.
                        Call SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
                        ' Auto-advance happens only in "Auto" mode and only when this step is not
                        ' the one the run should stop after.
                        If AutoOrManual = "Auto" Then
                            If StopAfter <> DFMTitle Then
                                Call SetEZPCBQuoteProperty("Advance", "True")
                            End If
                        End If
                        Call SetEZPCBQuoteProperty("ErrorCount", "0")
                        Call SetEZPCBQuoteProperty("WarningCount", "0")
                        Call InitializeLabels()
                        ErrorQty = 0
                        WarningQty = 0
                        'Turn off error markers.  Then zoom in to home.
                        Call WF_DFMResults("", "ShowErrors, False")
                        Call WF_DFMResults("", "ZoomIn, Home")
                        Call WF_DFMResults("Yes", "")
                    End If  'cstrErrorMarkers.Count > 0
                Else
                    'Becomes OK.
                    btnShowNext.Enabled = False
                    DFMStatus = "OK"
                    'Advance to the next DFM Step.
                    Call SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
                    If AutoOrManual = "Auto" Then
                        If StopAfter <> DFMTitle Then
                            Call SetEZPCBQuoteProperty("Advance", "True")
                        End If
                    End If
                    Call SetEZPCBQuoteProperty("ErrorCount", "0")
                    Call SetEZPCBQuoteProperty("WarningCount", "0")
                    Call InitializeLabels()
                    ErrorQty = 0
                    WarningQty = 0
                    'Turn off error markers.  Then zoom in to home.
                    Call WF_DFMResults("", "ShowErrors, False")
                    Call WF_DFMResults("", "ZoomIn, Home")
                    Call WF_DFMResults("Yes", "")
                End If
            Else
                'Becomes OK.
                btnShowNext.Enabled = False
                DFMStatus = "OK"
                'Advance to the next DFM Step.
                Call SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
                If AutoOrManual = "Auto" Then
                    If StopAfter <> DFMTitle Then
                        Call SetEZPCBQuoteProperty("Advance", "True")
                    End If
                End If
                Call SetEZPCBQuoteProperty("ErrorCount", "0")
                Call SetEZPCBQuoteProperty("WarningCount", "0")
                Call InitializeLabels()
                ErrorQty = 0
                WarningQty = 0
                'Turn off error markers, but don't do any Zooming.
                Call WF_DFMResults("No", "ShowErrors, False")
                Call WF_DFMResults("Yes", "")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns a new list of the entries whose second comma field, trimmed, is "CD", and leaves the
    ''' input unchanged. Entries with fewer than two comma fields make the index throw.
    ''' </summary>
    Private Function GetClearanceErrors(ByVal cstrAllErrors As Collection(Of String), ByVal strLType As String) As Collection(Of String)
        Dim cstrClearanceErrors As New Collection(Of String)
        For Each strNext In cstrAllErrors
            astrNextParts = strNext.Split(","c)
            strRegionType = astrNextParts(1).Trim
            Select Case strRegionType
                Case "CD"
                    cstrClearanceErrors.Add(strNext)
                Case Else
                    'Leave it alone. (Allows user to see everything.)
            End Select
        Next
        Return cstrClearanceErrors
    End Function
    ''' <summary>
    ''' Parses each clearance error and computes the margin as measured CD minus the outer or inner
    ''' requirement. It reports only entries with a negative margin that ValuesAreCloseEnough at
    ''' "1%" does not accept, building cstrErrorMarkers and cstrLabelDetails in step. At the end it
    ''' publishes the counts to the host and to the base properties.
    ''' </summary>
    Friend Overrides Sub CreateErrorMarkerCollection()
        Dim strEdgeToEdge_RequirementForThisBoard_Outer As String = ""
        Dim cHoleRange_MinimumDrillPad_Outer As New Collection(Of HoleRange)
        Dim cHoleRange_MinimumDrillPad_Inner As New Collection(Of HoleRange)
        ' The hole-range collections are built only when MARandMDCHoleRanges is not "TBD";
        ' otherwise they stay empty.
        If MARandMDCHoleRanges <> "TBD" Then
            cHoleRange_MinimumDrillPad_Outer = CreateHoleRangeCollection("MinimumDrillClearancesOuter")
            cHoleRange_MinimumDrillPad_Inner = CreateHoleRangeCollection("MinimumDrillClearancesInner")
        End If
        If cstrErrorMarkers.Count <> 0 Then
            cstrErrorMarkers.Clear()
        End If
        If cstrLabelDetails.Count <> 0 Then
            cstrLabelDetails.Clear()
        End If
        For Each strNext In cstrClearanceErrors
            ' Turning commas into pipes lets the "PlatedDrills | " prefix and the comma fields
            ' split in one step. Resulting parts: 0 type, 1 layer, 2 region type, 3 tool, 4 CD, 5
            ' hole diameter, 6 and 7 location, 8 to 11 arrow end points.
            strNext = strNext.Replace(","c, "|"c)
            astrNextParts = strNext.Split("|"c)
            strLayerType = astrNextParts(0).Trim
            strLayerNumber = astrNextParts(1).Trim
            strRegionType = astrNextParts(2).Trim
            strToolCode = astrNextParts(3).Trim
            strClearanceDistance = astrNextParts(4).Trim
            strHoleDiameter = astrNextParts(5).Trim
            strX = astrNextParts(6).Trim
            strY = astrNextParts(7).Trim
            ' An upper bound greater than 10 means at least 12 parts, so index 11 exists.
            If astrNextParts.GetUpperBound(0) > 10 Then
                strX1 = astrNextParts(8).Trim
                strY1 = astrNextParts(9).Trim
                strX2 = astrNextParts(10).Trim
                strY2 = astrNextParts(11).Trim
            End If
            strLayerName = GetLayerNameOf(strLayerNumber, cstrLayerNames)
            Try
                ' The measured distance is parsed with ciUS, while the requirements were parsed
                ' with m_DFMRuleSetCulture.
                dblClearanceDistance = c2dbl(strClearanceDistance, ciUS)
                ' Only the layers named TopCopper and BottomCopper count as outer. Every other
                ' name, including numbered inner layers, takes the inner requirement.
                Select Case strLayerName
                    Case "TopCopper", "BottomCopper" 'Outer Layers
                        Select Case MARandMDCHoleRanges
                            Case "TBD", ""
                                dblEdgeToEdgePad_Requirement_Outer = GetParameterValueFromHoleRange(c2dbl(strHoleDiameter, ciUS), "MinimumDrillClearancesOuter", cHoleRange_MinimumDrillPad_Outer)
                                strEdgeToEdgePad_Requirement_Outer = dblEdgeToEdgePad_Requirement_Outer.ToString
                        End Select
                        strEdgeToEdge_RequirementForThisBoard_Outer = strEdgeToEdgeClearance_Requirement_Outer
                        ' Both values are in the geometry units reported by GetUnits. For example,
                        ' a CD of 0.150 against a requirement of 0.200 gives a margin of -0.050,
                        ' and a negative margin means the copper is too close to the drill.
                        dblErrorMargin = dblClearanceDistance - dblEdgeToEdgeClearance_Requirement_Outer
                    Case Else 'Inner Layers.
                        Select Case MARandMDCHoleRanges
                            Case "TBD", ""
                                dblEdgeToEdgePad_Requirement_Inner = GetParameterValueFromHoleRange(c2dbl(strHoleDiameter, ciUS), "MinimumDrillClearancesInner", cHoleRange_MinimumDrillPad_Outer)
                                strEdgeToEdgePad_Requirement_Inner = dblEdgeToEdgePad_Requirement_Inner.ToString
                        End Select
                        strEdgeToEdge_RequirementForThisBoard_Outer = strEdgeToEdgeClearance_Requirement_Inner
                        dblErrorMargin = dblClearanceDistance - dblEdgeToEdgeClearance_Requirement_Inner
                End Select
                ' The CD and the margin are converted back to rule-set units for display, because
                ' the message text adds the DFMRuleSetUnits_Geometry suffix.
                If strVMEZUnits <> DFMRuleSetUnits_Geometry Then
                    dblClearanceDistance = ConvertNumber(dblClearanceDistance, strVMEZUnits, DFMRuleSetUnits_Geometry)
                    dblErrorMargin = ConvertNumber(dblErrorMargin, strVMEZUnits, DFMRuleSetUnits_Geometry)
                End If
            Catch Exc As Exception
                MessageBox.Show(Exc.Message)
            End Try
            ' A negative margin alone is not enough to report an error. Values that
            ' ValuesAreCloseEnough accepts within "1%" are skipped.
            If dblErrorMargin < 0 Then
                Dim blnCreateErrorMarker As Boolean = False
                Select Case strLayerName
                    Case "TopCopper", "BottomCopper" 'Outer Layers
                        If ValuesAreCloseEnough("1%", dblClearanceDistance, dblEdgeToEdgeClearance_Requirement_Outer) = False Then
                            blnCreateErrorMarker = True
                        End If
                    Case Else 'Inner Layers.
                        If ValuesAreCloseEnough("1%", dblClearanceDistance, dblEdgeToEdgeClearance_Requirement_Inner) = False Then
                            blnCreateErrorMarker = True
                        End If
                End Select
                If blnCreateErrorMarker Then
                    strErrorMargin = dblErrorMargin.ToString("##0.000###", m_DFMRuleSetCulture)
                    strClearanceDistance = dblClearanceDistance.ToString("##0.000###", m_DFMRuleSetCulture)
                    ' Marker body fields: "ShowNextError", layer, "Arrow", X1, Y1, X2, Y2, with
                    ' the message appended after them. ShowError later turns the pipes back into
                    ' commas and sends it as one command.
                    strErrorMarkerBody = "ShowNextError| " & strLayerNumber & "| Arrow| " & strX1 & "| " & strY1 & "| " & strX2 & " | " & strY2 & " | "
                    ' CD, margin and requirement carry the rule-set unit suffix, while the hole
                    ' diameter and coordinates carry the geometry unit suffix. CorrectErrors later
                    ' strips these suffixes at the last space.
                    strErrorMargin = strErrorMargin & " " & DFMRuleSetUnits_Geometry
                    strClearanceDistance = strClearanceDistance & " " & DFMRuleSetUnits_Geometry
                    strEdgeToEdge_RequirementForThisBoard_Outer = strEdgeToEdge_RequirementForThisBoard_Outer & " " & DFMRuleSetUnits_Geometry
                    strHoleDiameter = strHoleDiameter & " " & strVMEZUnits
                    strX = strX & " " & strVMEZUnits
                    strY = strY & " " & strVMEZUnits
                    Select Case strLayerType
                        Case "PlatedDrills"
                            ' The display names gain a space. ShowError removes it again to get
                            ' "PlatedDrills" or "NonPlatedDrills" back for its layer lookup.
                            strLayerType = "Plated Drills"
                        Case "NonPlatedDrills"
                            strLayerType = "NonPlated Drills"
                    End Select
                    strErrorMarkerMessage = "A Minimum Drill Clearance violation was found on the " & strLayerType & " layer at " & vbCrLf & "(X = " & strX & ", Y = " & strY & ")."
                    cstrErrorMarkers.Add(strErrorMarkerBody & strErrorMarkerMessage)
                    ' Index 8 holds the requirement with its unit, for example "0.200 in".
                    ' ShowNextError shows it as ">= 0.200 in", and CorrectErrors parses the number
                    ' from it.
                    cstrLabelDetails.Add(strLayerType & "| " & strLayerNumber & "| " & strRegionType & "| " & strToolCode & "| " & strClearanceDistance & "| " & strHoleDiameter & "| " & strX & "| " & strY & "| " & strEdgeToEdge_RequirementForThisBoard_Outer & "| " & strErrorMargin & "| " & strX1 & " | " & strY1 & " | " & strX2 & " | " & strY2 & " | " & strErrorMarkerMessage)
                End If
            End If
        Next
        ' The count is shown and sent to the host as ErrorCount. Warnings are always 0 in this
        ' check.
        lblRemainingErrors.Text = cstrErrorMarkers.Count.ToString
        ErrorQty = cstrErrorMarkers.Count
        WarningQty = 0
        Call SetEZPCBQuoteProperty("ErrorCount", ErrorQty.ToString)
        Call SetEZPCBQuoteProperty("WarningCount", WarningQty.ToString)
        ErrorMarkers = cstrErrorMarkers
        LabelDetails = cstrLabelDetails
    End Sub
    ''' <summary>
    ''' Moves to the next error, fills the detail labels from its cstrLabelDetails entry, then shows
    ''' it through ShowError. With empty lists, intErrorNumber becomes 1 and the lookup at index 0
    ''' throws. Callers reach this only after markers have been created.
    ''' </summary>
    Private Sub ShowNextError()
        Dim strErrorMarkerBody As String = ""
        Dim strLabelDetails As String = ""
        If intErrorNumber >= cstrErrorMarkers.Count Then
            intErrorNumber = 1
        Else
            intErrorNumber += 1
        End If
        ' intErrorNumber is one-based, so the entry is read at intErrorNumber - 1.
        strLabelDetails = cstrLabelDetails(intErrorNumber - 1)
        Dim astrLabelDetailParts As String() = strLabelDetails.Split("|"c)
        strLayerType = astrLabelDetailParts(0).Trim
        strLayerNumber = astrLabelDetailParts(1).Trim
        strToolCode = astrLabelDetailParts(3).Trim
        strClearanceDistance = astrLabelDetailParts(4).Trim
        strHoleDiameter = astrLabelDetailParts(5).Trim
        strX = astrLabelDetailParts(6).Trim
        strY = astrLabelDetailParts(7).Trim
        ' Part 8 is the requirement text with its unit, not a marker body.
        strErrorMarkerBody = astrLabelDetailParts(8).Trim
        strErrorMargin = astrLabelDetailParts(9).Trim
        lblToolCode.Text = strToolCode
        lblLayerType.Text = strLayerType
        lblHD.Text = strHoleDiameter
        lblCD.Text = strClearanceDistance
        lblXCoordinate.Text = strX
        lblYCoordinate.Text = strY
        lblRequirement.Text = ">= " & strErrorMarkerBody
        lblErrorMargin.Text = strErrorMargin
        ' Shows the position as, for example, "2 of 5".
        lblRemainingErrors.Text = intErrorNumber & " of " & cstrErrorMarkers.Count
        Dim strOuterOrInner As String = ""
        Try
            ' CInt normalises the layer number, so "03" is looked up as "3". A non-numeric value
            ' throws and is reported by the Catch below.
            Select Case GetLayerNameOf(CInt(strLayerNumber).ToString, cstrLayerNames)
                Case "TopCopper", "BottomCopper" 'Outer Layers
                    strOuterOrInner = "outer"
                Case Else
                    strOuterOrInner = "inner"
            End Select
            ' 8 is the only count that gets "an"; every other count gets "a", as in "For a 4 layer
            ' board,".
            Select Case intNumberOfBoardLayers
                Case 8
                    lblCDMustBeGreaterThan.Text = "For an " & intNumberOfBoardLayers.ToString & " layer board," & vbCrLf & "CD must be >= " & astrLabelDetailParts(8).Trim & vbCrLf & "on " & strOuterOrInner & " layers."
                Case Else
                    lblCDMustBeGreaterThan.Text = "For a " & intNumberOfBoardLayers.ToString & " layer board," & vbCrLf & "CD must be >= " & astrLabelDetailParts(8).Trim & vbCrLf & "on " & strOuterOrInner & " layers."
            End Select
        Catch Exc As Exception
            MessageBox.Show(Exc.Message)
        End Try
        Call ShowError(cstrErrorMarkers, intErrorNumber)
    End Sub
    ''' <summary>
    ''' Makes only the error's copper layer and its matching drill layer visible, then sends that
    ''' error's marker command. It returns "OK", or "Error" if sending throws.
    ''' </summary>
    Friend Overrides Function ShowError(ByVal cstrErrorMarkers As Collection(Of String), ByVal intErrorNumber As Integer) As String
        Dim strRetVal As String = ""
        Dim strOneErrorMarker As String = cstrErrorMarkers(intErrorNumber - 1)
        Dim astrOneErrorMarkerParts As String() = strOneErrorMarker.Split("|"c)
        ' Keeps the copper layer of the marker being shown, which is also the marker's own layer
        ' field.
        If astrOneErrorMarkerParts(1).Trim <> strErrorLayerNumber Then
            strErrorLayerNumber = astrOneErrorMarkerParts(1).Trim
        End If
        Dim strLayerType As String = ""
        Dim strErrorLayerNumberForDrills As String = ""
        Dim strLabelDetails As String = cstrLabelDetails(intErrorNumber - 1)
        Dim astrLabelDetailParts As String() = strLabelDetails.Split("|"c)
        ' "Plated Drills" becomes "PlatedDrills", the name GetLayerNumberOf uses for the drill
        ' layer.
        strLayerType = astrLabelDetailParts(0).Trim.Replace(" ", "")
        strErrorLayerNumberForDrills = GetLayerNumberOf(strLayerType, cstrLayerNames)
        Call WF_DFMResults("No", "SetLayerVisibility, Only, " & strErrorLayerNumber & ", " & strErrorLayerNumberForDrills)
        Try
            ' The marker was built with pipes; the command sent to WF_DFMResults uses commas
            ' between its fields.
            strOneErrorMarker = strOneErrorMarker.Replace("|"c, ","c)
            'Multiple ErrorMarkers result in multiple lines sent to WF
            Call WF_DFMResults("No", strOneErrorMarker)
            Call WF_DFMResults("Yes", "")
            strRetVal = "OK"
        Catch Exc As Exception
            MessageBox.Show(Exc.Message, "Error occured while trying to ""Show Next Error""", MessageBoxButtons.OK, MessageBoxIcon.Error)
            strRetVal = "Error"
        End Try
        Return strRetVal
    End Function
    ''' <summary>
    ''' Runs once, on the first load. The requirement labels get the raw rule values, units
    ''' included, until ShowNextError replaces them.
    ''' </summary>
    Private Sub AssignDFMParameters()
        lblRequirement.Text = ">= TBD" 'This will be OK until 
        '     ShowNextError() changes the text in this label.   Then
        '     this Sub will NOT be executed again.
        lblCDMustBeGreaterThan.Text = "CD must be >= " & MinimumDrillClearance_Outer & vbCrLf & "       on outer layers." & vbCrLf & "CD must be >= " & MinimumDrillClearance_Inner & vbCrLf & "       on inner layers."
    End Sub
    ''' <summary>
    ''' For each violation, this builds a pad line whose diameter is the hole plus 2.01 times the
    ''' requirement, centred on the hole, and writes the lines to NewPads.txt. It validates them
    ''' layer by layer through ValidateSwollenPads and drops every pad that comes back with a
    ''' spacing error. It then sends InsertElements, whose response triggers PerformCheck.
    ''' </summary>
    Private Sub CorrectErrors(ByVal strByIncreasingCDorByDecreasingHD As String)
        Dim cstrNewPads As New Collection(Of String)    'New Pad sizes
        Select Case strByIncreasingCDorByDecreasingHD
            Case "ByIncreasingCD"
                Dim strNewPadDiameter As String = ""
                Dim strNewPadsFileName As String = ""
                If cstrLabelDetails.Count <> 0 Then
                    For Each strNext In cstrLabelDetails
                        astrNextParts = strNext.Split("|"c)
                        ' An upper bound above 9 guarantees index 8, the requirement, exists.
                        ' Entries built by CreateErrorMarkerCollection always have more fields
                        ' than that.
                        If astrNextParts.GetUpperBound(0) > 9 Then
                            strLayerNumber = astrNextParts(1).Trim
                            strHoleDiameter = astrNextParts(5).Trim
                            strX = astrNextParts(6).Trim
                            strY = astrNextParts(7).Trim
                            'Remove "in" or anything else after X and Y values
                            Dim ispace As Integer = -1
                            ' The unit suffix after the last space is removed and the axis letter
                            ' is added in front, so "1.250 in" becomes "X1.250". Text with no
                            ' space gets neither change.
                            ispace = strX.LastIndexOf(" "c)
                            If ispace <> -1 Then
                                strX = strX.Substring(0, ispace)
                                strX = "X" & strX
                            End If
                            ispace = strY.LastIndexOf(" "c)
                            If ispace <> -1 Then
                                strY = strY.Substring(0, ispace)
                                strY = "Y" & strY
                            End If
                            Dim dblDiameterIncreaseRequirement As Double = 0.0
                            ' The requirement text, for example "0.200 in", gives 0.200. It is
                            ' parsed in the rule-set culture and converted into geometry units, so
                            ' it matches the hole diameter's units.
                            Dim strDiameterIncreaseRequirement As String = astrNextParts(8).Trim
                            Dim strRequirementParts() As String = strDiameterIncreaseRequirement.Split(CChar(" "))
                            strDiameterIncreaseRequirement = strRequirementParts(0).Trim
                            dblDiameterIncreaseRequirement = c2dbl(strDiameterIncreaseRequirement, m_DFMRuleSetCulture)
                            If strVMEZUnits <> m_DFMRuleSetUnits_Geometry Then
                                dblDiameterIncreaseRequirement = ConvertNumber(dblDiameterIncreaseRequirement, m_DFMRuleSetUnits_Geometry, strVMEZUnits)
                            End If
                            ' Example: a hole of 0.300 with a requirement of 0.200 gives 0.300 +
                            ' 2.01 × 0.200 = 0.702, written as "0.702".
                            strNewPadDiameter = GetNewPadSize(strHoleDiameter, dblDiameterIncreaseRequirement)
                            ' The line format is "Pad, False, diameter, Xx, Yy, layer". Keeping
                            ' the layer last lets ValidateSwollenPads and the matching below read
                            ' it as the final comma field.
                            cstrNewPads.Add("Pad, False, " & strNewPadDiameter & ", " & strX & ", " & strY & ", " & strLayerNumber)
                        End If
                    Next
                    'Write to a file
                    strNewPadsFileName = TempDirectory & "\NewPads.txt"
                    If IO.File.Exists(strNewPadsFileName) Then
                        Try
                            IO.File.Delete(strNewPadsFileName)
                        Catch Exc As Exception
                            MessageBox.Show(Exc.Message)
                        End Try
                    End If
                    If cstrNewPads.Count <> 0 Then
                        Try
                            Dim twNewPadsFile As New IO.StreamWriter(strNewPadsFileName)
                            For Each strNext In cstrNewPads
                                twNewPadsFile.WriteLine(strNext)
                            Next
                            twNewPadsFile.Close()
                        Catch Exc As Exception
                            MessageBox.Show(Exc.Message)
                        End Try
                    End If
                    Dim cstrSwollenPads As New Collection(Of String)
                    ' Each returned item is a validation response line with ", layer" appended.
                    ' Fields 1 and 2 are taken as the X and Y values, without their axis letters.
                    cstrSwollenPads = ValidateSwollenPads(strNewPadsFileName)
                    If cstrSwollenPads.Count <> 0 Then
                        For Each strNext As String In cstrSwollenPads
                            Dim astrNewPadParts As String() = strNext.Split(","c)
                            strLayerNumber = astrNewPadParts(astrNewPadParts.GetUpperBound(0)).Trim
                            Dim strXValue As String = astrNewPadParts(1).Trim
                            Dim strYValue As String = astrNewPadParts(2).Trim
                            Dim intIndexOfPadInNewPads As Integer = -1
                            ' A linear search compares layer, "X" plus x and "Y" plus y against
                            ' each new pad, and stops at the first match so only one pad is
                            ' removed per rejected item.
                            For intLoop As Integer = 0 To cstrNewPads.Count - 1 Step 1
                                intIndexOfPadInNewPads = -1
                                Dim astrCommaDelimitedPads As String() = cstrNewPads(intLoop).Split(","c)
                                Dim strLayerNumberFromNewPads As String = astrCommaDelimitedPads(astrCommaDelimitedPads.GetUpperBound(0)).Trim
                                If strLayerNumberFromNewPads = strLayerNumber Then
                                    Dim strXValueFromNewPads As String = astrCommaDelimitedPads(3).Trim
                                    Dim strYValueFromNewPads As String = astrCommaDelimitedPads(4).Trim
                                    If strXValueFromNewPads = "X" & strXValue Then
                                        If strYValueFromNewPads = "Y" & strYValue Then
                                            intIndexOfPadInNewPads = intLoop
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next 'intLoop
                            ' When no pad matches, a message is shown and every pad is kept.
                            If intIndexOfPadInNewPads = -1 Then
                                'We have a problem.
                                'cstrNewPads does not contain a pad whose 
                                '     X, Y, and LayerNumber match with 
                                '     this strNext from cstrSwollenPads.
                                MessageBox.Show("An error occurred while trying to remove an offending pad from ""cstrNewPads""." & vbCrLf & vbCrLf & "This is an unexpected error." & vbCrLf & vbCrLf & "Please contact TeldeVan Technical Support.", "Error While Removing Pad", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Else
                                'Remove the pad from cstrNewPads.
                                cstrNewPads.RemoveAt(intIndexOfPadInNewPads)
                            End If
                        Next
                        If IO.File.Exists(strNewPadsFileName) Then
                            Try
                                IO.File.Delete(strNewPadsFileName)
                            Catch Exc As Exception
                                MessageBox.Show(Exc.Message)
                            End Try
                        End If
                        'Rewrite to strNewPadsFileName with cstrNewPads.
                        If cstrNewPads.Count <> 0 Then
                            Try
                                Dim twNewPadsFile As New IO.StreamWriter(strNewPadsFileName)
                                For Each strNext In cstrNewPads
                                    twNewPadsFile.WriteLine(strNext)
                                Next
                                twNewPadsFile.Close()
                            Catch Exc As Exception
                                MessageBox.Show(Exc.Message)
                            End Try
                            ' The InsertElements response makes ProcessDFMResults rerun
                            ' PerformCheck, which rebuilds the error list.
                            Call WF_DFMResults("No", "InsertElements, " & strNewPadsFileName)
                        End If
                        MessageBox.Show("Not all of the errors could be corrected by increasing the annular ring around the offending drill locations." & vbCrLf & vbCrLf & "Doing so would result in spacing violations on the affected layer." & vbCrLf & vbCrLf & "The check has been rerun.  Please review the remaining errors before continuing.", "Could not correct all the errors.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Else
                        'We can insert the new pads into the layer.
                        Call WF_DFMResults("No", "InsertElements, " & strNewPadsFileName)
                    End If
                End If
            Case "ByDecreasingHD"
                MessageBox.Show("Not yet implemented." & vbCrLf & vbCrLf & "Please use ""Increasing CD"" option.", "Feature Not Yet Implemented", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Select
    End Sub
    ''' <summary>
    ''' Reads back the new pad lines and collects the distinct layer numbers in first-seen order.
    ''' For each layer it writes that layer's pads to PadsToValidate.txt, overwriting the file each
    ''' time, and sends a ValidateSwollenPads request with 0.0. Every reply line is returned tagged
    ''' with ", layer".
    ''' </summary>
    Private Function ValidateSwollenPads(ByVal strNewPadsFileName As String) As Collection(Of String)
        Dim intIndexOfCommaBeforeLayerNumber As Integer = -1
        Dim intIndexOfLastComma As Integer = -1
        Dim Errors As New Collection(Of String)()
        Dim cNewPads As New Collection(Of String)
        Dim twReadNewPads As New IO.StreamReader(strNewPadsFileName)
        ' Peek returns -1 at the end of the file, so every line is read.
        Do Until twReadNewPads.Peek = -1
            cNewPads.Add(twReadNewPads.ReadLine)
        Loop
        twReadNewPads.Close()
        Dim strLayerNumber As String = ""
        Dim strLayerNumberToCheck As String = ""
        Dim cstrLayerNumbers As New Collection(Of String)
        For intLoop As Integer = 0 To cNewPads.Count - 1 Step 1
            Dim astrCommaDelimitedParts As String() = cNewPads(intLoop).Split(","c)
            strLayerNumber = astrCommaDelimitedParts(astrCommaDelimitedParts.GetUpperBound(0)).Trim
            ' Collection.Contains skips duplicates, so each layer is validated once.
            If cstrLayerNumbers.Contains(strLayerNumber) Then
                'Do nothing
            Else
                cstrLayerNumbers.Add(strLayerNumber)
            End If
        Next
        For intLoop As Integer = 0 To cstrLayerNumbers.Count - 1 Step 1
            strLayerNumber = cstrLayerNumbers(intLoop)
            Dim cPadsByLayer As New Collection(Of String)
            Dim strGerberFileName As String = ""
            Dim twGerberFile As IO.StreamWriter
            For intLoop2 As Integer = 0 To cNewPads.Count - 1 Step 1
                Dim astrCommaDelimitedParts As String() = cNewPads(intLoop2).Split(","c)
                If astrCommaDelimitedParts(astrCommaDelimitedParts.GetUpperBound(0)).Trim = strLayerNumber Then
                    cPadsByLayer.Add(cNewPads(intLoop2))
                End If
            Next
            strGerberFileName = TempDirectory & "\PadsToValidate.txt"
            ' Passing False overwrites the file, so each request sees only the current layer's
            ' pads.
            twGerberFile = New IO.StreamWriter(strGerberFileName, False)
            For Each strLine As String In cPadsByLayer
                twGerberFile.WriteLine(strLine)
            Next
            twGerberFile.Close()
            strLayerName = GetLayerNameOf(strLayerNumber, cstrLayerNames)
            ' Outer and inner layers send the same command with the same 0.0 value.
            Select Case strLayerName
                Case "TopCopper", "BottomCopper"
                    Call WF_DFMResults("No", "ValidateSwollenPads, " & strLayerNumber & ", " & "0.0" & ", " & strGerberFileName)
                Case Else
                    Call WF_DFMResults("No", "ValidateSwollenPads, " & strLayerNumber & ", " & "0.0" & ", " & strGerberFileName)
            End Select
            ' Reads cstrDFMResults as filled by the ValidateSwollenPads case of ProcessDFMResults
            ' for this request. Each line is tagged with the layer so CorrectErrors can match it
            ' to a pad.
            If cstrDFMResults.Count <> 0 Then
                For intLoop2 As Integer = 0 To cstrDFMResults.Count - 1 Step 1
                    Errors.Add(cstrDFMResults(intLoop2) & ", " & strLayerNumber)
                Next
            End If
        Next
        Return Errors
    End Function
    ''' <summary>
    ''' Takes the number before the first space of the hole diameter, so "0.300 in" gives 0.300. It
    ''' adds the requirement on each side of the hole with a factor of 2.01 instead of 2. If parsing
    ''' fails, dblVal stays 0, so the result is just 2.01 times the requirement.
    ''' </summary>
    Private Function GetNewPadSize(ByVal strHoleDiameter As String, ByVal dblEdgeToEdgeClearance_Requirement As Double) As String
        Dim dblVal As Double = 0.0
        Dim astrParts As String() = strHoleDiameter.Split(CChar(" "))
        Try
            dblVal = c2dbl(astrParts(0).Trim, ciUS)
        Catch Exc As Exception
            MessageBox.Show(Exc.Message)
        End Try
        'Used to just be + Pad_Requirement,
        '     but now we need to use the bigger pad on both sides of the hole.
        Dim dblTemp As Double = dblVal + (2.01 * dblEdgeToEdgeClearance_Requirement)
        Return dblTemp.ToString("##0.000###", ciUS)
    End Function
    ''' <summary>
    ''' Loads the XMZ form document and replaces the children of the
    ''' DFMRules/Minimum_Drill_Clearance node with Error_Count and Warning_Count. It then saves the
    ''' whole document through the host. When GetXMLNode returns the document element, no counts are
    ''' written but the document is still saved.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)
        Dim xmldocReportFile As New Xml.XmlDocument
        xmldocReportFile = GetXMLDocument(XMZFormName)
        Dim nodeParameters_DFMControl As Xml.XmlNode = XMLReportFile.GetXMLNode(xmldocReportFile, "DFMRules, Minimum_Drill_Clearance")
        If nodeParameters_DFMControl Is xmldocReportFile.DocumentElement Then
            'It does not exist.
        Else
            'It does exist.  We must first remove all childnodes from it.
            If nodeParameters_DFMControl.HasChildNodes Then
                ' XmlNode.RemoveAll removes the node's attributes as well as its children.
                nodeParameters_DFMControl.RemoveAll()
            End If
            'Then update it.
            'Add all the important results, such as Error and Warning counts.
            Dim nodChild As Xml.XmlElement = xmldocReportFile.CreateElement("Error_Count")
            nodChild.InnerText = ErrorQty.ToString
            nodeParameters_DFMControl.AppendChild(nodChild)
            Dim nodeChild2 As Xml.XmlElement = xmldocReportFile.CreateElement("Warning_Count")
            nodeChild2.InnerText = WarningQty.ToString
            nodeParameters_DFMControl.AppendChild(nodeChild2)
        End If
        'We're basically overwriting the entire XMZ Form with a new one.
        'Now save the entire "xmldocReportFile" XML Document.
        Call SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & xmldocReportFile.InnerXml)
    End Sub
    ''' <summary>
    ''' Loads the control if needed, runs the check under a wait cursor and writes the counts to the
    ''' form report. It returns a list of three items: status, error count and warning count.
    ''' </summary>
    Public Overrides Function RunDFMReview() As Collection(Of String)
        If blnMeLoadedAlready = False Then
            LoadDFMControlFromFormReport("")
        End If
        Dim cstrResults As New Collection(Of String)
        Me.Cursor = Cursors.WaitCursor
        Call PerformCheck()
        UpdateFormReport(XMZFormName)
        Me.Cursor = Cursors.Arrow
        cstrResults.Add(DFMStatus)
        cstrResults.Add(ErrorQty.ToString)
        cstrResults.Add(WarningQty.ToString)
        Return cstrResults
    End Function
End Class
