' Runs the minimum annular ring check for a DFM step. It reads the drill specs and rule-set
' requirements and sends check commands through WF_DFMResults. The results come back in
' ProcessDFMResults, which picks its case by the command name before the first comma. PerformCheck
' issues the commands for each drill type and copper layer group, EvaluateResults keeps the PD
' entries and builds parallel marker and label-detail lists, and ShowNextError cycles through them
' on the board view. CorrectErrors proposes enlarged pads, drops those that ValidateSwollenPads
' flags and inserts the rest, after which the InsertElements result reruns the whole check.
' Class-level fields carry the parsed requirements, units, current drill type and current error
' between these calls, so the order of calls matters.
Option Explicit On

Imports WebComm.WebCom
Imports System.Xml
Imports System.IO
Imports System.Collections.ObjectModel

Public Class CMST_Minimum_Annular_Ring

    ''' <summary>
    ''' Set once LoadDFMControlFromFormReport has finished its one-time setup; every event handler
    ''' in this class returns early while it is False.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' Layer name list returned by GetF10LayerNames; every GetLayerNumberOf and GetLayerNameOf call
    ''' in this class looks names and numbers up in it.
    ''' </summary>
    Private cstrLayerNames As New Collection(Of String)
    ''' <summary>
    ''' Lines of the most recent MinimumDrillRegions or ValidateSwollenPads result, replaced each
    ''' time one of those commands is processed.
    ''' </summary>
    Private cstrDFMResults As New Collection(Of String)
    ''' <summary>
    ''' Gathers all MinimumDrillRegions results of one PerformCheck, each prefixed by the drill type
    ''' tag and " | "; it is cleared before the region commands are sent and appended to by
    ''' ProcessDFMResults.
    ''' </summary>
    Private cstrMinimumDrillPadResults As New Collection(Of String)
    ''' <summary>
    ''' One-based position of the error currently shown; ShowNextError advances it and wraps back to
    ''' 1 after the last marker.
    ''' </summary>
    Private intErrorNumber As Integer = 0
    ''' <summary>
    ''' cstrErrorMarkers and cstrLabelDetails are filled together, one entry per reported violation,
    ''' so the same index in both describes the same error.
    ''' </summary>
    Private cstrErrorMarkers As New Collection(Of String)
    Private strErrorMarkerBody As String = ""
    Private strErrorMarkerMessage As String = ""
    Private cstrLabelDetails As New Collection(Of String)
    Private strLayerNumber As String = ""
    Private strLayerName As String = ""
    Private strRegionType As String = ""
    Private strToolCode As String = ""
    Private strCopperDistance As String = ""
    Private dblCopperDistance As Double = 0
    Private strPadDiameter As String = ""
    Private dblPadDiameter As Double = 0
    Private strHoleDiameter As String = ""
    Private dblHoleDiameter As Double = 0
    Private strX As String = ""
    Private strY As String = ""
    Private strX1 As String = ""
    Private strY1 As String = ""
    Private strX2 As String = ""
    Private strY2 As String = ""
    Private intStartIndex As Integer = 0
    Private intEndIndex As Integer = 0
    ''' <summary>
    ''' PD entries picked out of cstrMinimumDrillPadResults by SeparateErrors;
    ''' CreateErrorMarkerCollection reads them, and CorrectErrors runs only when there are some.
    ''' </summary>
    Private cstrPadErrors As New Collection(Of String)
    Private strErrorMargin As String = ""
    Private dblErrorMargin As Double = 0
    Private strEdgeToEdgeClearance_Requirement_Outer As String = ""
    Private strEdgeToEdgeClearance_Requirement_Inner As String = ""
    ''' <summary>
    ''' These four thresholds are parsed and unit-converted by PerformCheck; the pad thresholds can
    ''' later be replaced per hole diameter by CreateErrorMarkerCollection.
    ''' </summary>
    Private dblEdgeToEdgeClearance_Requirement_Outer As Double = 0
    Private dblEdgeToEdgeClearance_Requirement_Inner As Double = 0
    Private strEdgeToEdgePad_Requirement_Outer As String = ""
    Private strEdgeToEdgePad_Requirement_Inner As String = ""
    Private dblEdgeToEdgePad_Requirement_Outer As Double = 0
    Private dblEdgeToEdgePad_Requirement_Inner As Double = 0
    Private strErrorLayerNumber As String = ""
    Private strDrillLayerNumber As String = ""
    Private blnContainsPlatedThroughHoles As Boolean = False
    Private blnContainsNonPlatedThroughHoles As Boolean = False
    Private cstrDrillRoutSpecs As New Collection(Of String)
    ''' <summary>
    ''' Drill type being checked, "PlatedDrills" or "NonPlatedDrills"; ProcessDFMResults reads it to
    ''' tag incoming region results, so it must be set before each MinimumDrillRegions command.
    ''' CreateErrorMarkerCollection and ShowNextError later overwrite it with per-error values.
    ''' </summary>
    Private strLayerType As String = ""

#Region " Form Events "

    ''' <summary>
    ''' The three buttons share one handler and the two options share another; each handler picks
    ''' its case by the control's Name, so a renamed control falls through and does nothing.
    ''' </summary>
    Private Sub AddEventHandlers()
        AddHandler btnReCheck.Click, AddressOf btnButton_Check
        AddHandler btnShowNext.Click, AddressOf btnButton_Check
        AddHandler btnCorrectNow.Click, AddressOf btnButton_Check
        AddHandler optIncreasingCD.CheckedChanged, AddressOf optRadioButton_CheckedChanged
        AddHandler optDecreasingHD.CheckedChanged, AddressOf optRadioButton_CheckedChanged
    End Sub

    Private Sub btnButton_Check(ByVal sender As Object, ByVal ea As System.EventArgs)

        If blnMeLoadedAlready = False Then Exit Sub

        Dim btnClicked As Button = CType(sender, Button)

        Select Case btnClicked.Name

            ' Correction runs only when PD errors exist; the option picks the strategy, though
            ' only the increasing-CD branch of CorrectErrors does any work.
            Case "btnCorrectNow"
                If cstrPadErrors.Count <> 0 Then
                    If optIncreasingCD.Checked Then
                        CorrectErrors("ByIncreasingCD")
                    Else
                        CorrectErrors("ByDecreasingHD")
                    End If
                End If
                WF_DFMResults("Yes", "")

            Case "btnReCheck"
                PerformCheck()

            Case "btnShowNext"
                ShowNextError()

        End Select

    End Sub

    Private Sub optRadioButton_CheckedChanged(ByVal sender As Object, ByVal ea As System.EventArgs)

        If blnMeLoadedAlready = False Then Exit Sub

        Dim optChanged As RadioButton = CType(sender, RadioButton)
        ' Both the newly checked and the newly unchecked button raise CheckedChanged; only the
        ' checked one is handled. Choosing decreasing HD is refused by checking increasing CD
        ' again, which re-enters here with a case that does nothing.
        If optChanged.Checked = False Then Exit Sub

        Select Case optChanged.Name

            Case "optIncreasingCD"

            Case "optDecreasingHD"
                MessageBox.Show("This option is not yet available. Please use the ""Increasing CD"" option instead.", "Option Not Yet Available", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                optIncreasingCD.Checked = True

        End Select

    End Sub

    Private Sub SCQT_Minimum_Annular_Ring_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

#End Region

#Region " DFMUserControl Overrides "

    ''' <summary>
    ''' The one-time setup runs on the first call only; later calls just re-enable the back and
    ''' float buttons.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        If blnMeLoadedAlready = False Then
            AddEventHandlers()
            AssignDFMParameters()
            ' Selected while blnMeLoadedAlready is still False, so the CheckedChanged it raises is
            ' ignored by the handler.
            optIncreasingCD.Checked = True
            blnMeLoadedAlready = True
        End If

        SetEZPCBQuoteProperty("BackButtonStatus", "Enabled")

        SetEZPCBQuoteProperty("FloatButtonStatus", "Enabled")

    End Sub

    ''' <summary>
    ''' Stores the run mode and stop point, which EvaluateResults compares with DFMTitle to decide
    ''' whether to request an automatic advance, then starts the check.
    ''' </summary>
    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)
        AutoOrManual = strAutoOrManual
        StopAfter = strStopAfter
        DFMTitle = strDFMTitle
        PerformCheck()
    End Sub

    ''' <summary>
    ''' Rebuilds the check each time. Layer names and units are requested first because the unit
    ''' conversion and every layer-number lookup below depend on them. This relies on
    ''' ProcessDFMResults having stored each result by the time its WF_DFMResults call returns.
    ''' </summary>
    Private Sub PerformCheck()

        WF_DFMResults("No", "GetF10LayerNames")

        WF_DFMResults("No", "GetUnits")

        If cstrDrillRoutSpecs.Count <> 0 Then cstrDrillRoutSpecs.Clear()

        cstrDrillRoutSpecs = GetDrillRoutSpecs()

        ' Each spec is "Key=Value"; only a trimmed value of exactly "True" sets a flag, any other
        ' value clears it, and other keys are ignored. E.g. "ContainsPlatedThroughHoles = True"
        ' sets the plated flag.
        For Each strNext In cstrDrillRoutSpecs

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

        Next

        ' Each rule-set setting holds a number, a space and a unit; the text before the first
        ' space is the value, e.g. "0.005 in" gives "0.005". A setting without a space makes
        ' IndexOf return -1 and Substring throw.
        strEdgeToEdgeClearance_Requirement_Outer = MinimumDrillClearance_Outer.Substring(0, (MinimumDrillClearance_Outer.IndexOf(" "c))).Trim
        strEdgeToEdgeClearance_Requirement_Inner = MinimumDrillClearance_Inner.Substring(0, (MinimumDrillClearance_Inner.IndexOf(" "c))).Trim
        strEdgeToEdgePad_Requirement_Outer = MinimumDrillPad_Outer.Substring(0, (MinimumDrillPad_Outer.IndexOf(" "c))).Trim
        strEdgeToEdgePad_Requirement_Inner = MinimumDrillPad_Inner.Substring(0, (MinimumDrillPad_Inner.IndexOf(" "c))).Trim

        ' Parsing uses the rule-set culture, the culture the settings are parsed with. If a parse
        ' or conversion throws, the message is shown and the remaining thresholds keep what they
        ' held before, possibly from an earlier check.
        Try
            dblEdgeToEdgeClearance_Requirement_Outer = c2dbl(strEdgeToEdgeClearance_Requirement_Outer, m_DFMRuleSetCulture)
            dblEdgeToEdgeClearance_Requirement_Inner = c2dbl(strEdgeToEdgeClearance_Requirement_Inner, m_DFMRuleSetCulture)
            dblEdgeToEdgePad_Requirement_Outer = c2dbl(strEdgeToEdgePad_Requirement_Outer, m_DFMRuleSetCulture)
            dblEdgeToEdgePad_Requirement_Inner = c2dbl(strEdgeToEdgePad_Requirement_Inner, m_DFMRuleSetCulture)

            ' Thresholds are converted from rule-set units into the units GetUnits reported, so
            ' the values sent in the commands below share those units.
            If strVMEZUnits <> DFMRuleSetUnits_Geometry Then
                dblEdgeToEdgeClearance_Requirement_Outer = ConvertNumber(dblEdgeToEdgeClearance_Requirement_Outer, DFMRuleSetUnits_Geometry, strVMEZUnits)
                dblEdgeToEdgeClearance_Requirement_Inner = ConvertNumber(dblEdgeToEdgeClearance_Requirement_Inner, DFMRuleSetUnits_Geometry, strVMEZUnits)
                dblEdgeToEdgePad_Requirement_Outer = ConvertNumber(dblEdgeToEdgePad_Requirement_Outer, DFMRuleSetUnits_Geometry, strVMEZUnits)
                dblEdgeToEdgePad_Requirement_Inner = ConvertNumber(dblEdgeToEdgePad_Requirement_Inner, DFMRuleSetUnits_Geometry, strVMEZUnits)
            End If

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try

        ' Formatted with ciUS rather than the rule-set culture so the numbers fit the
        ' comma-separated command text. The pattern gives three to six decimals, e.g. 0.1 becomes
        ' "0.100" and 0.0051234 becomes "0.005123".
        Dim strEdgeToEdge_Outer = dblEdgeToEdgeClearance_Requirement_Outer.ToString("##0.000###", ciUS)
        Dim strEdgeToEdge_Inner = dblEdgeToEdgeClearance_Requirement_Inner.ToString("##0.000###", ciUS)
        Dim strEdgeToEdge_Pad_Outer = dblEdgeToEdgePad_Requirement_Outer.ToString("##0.000###", ciUS)
        Dim strEdgeToEdge_Pad_Inner = dblEdgeToEdgePad_Requirement_Inner.ToString("##0.000###", ciUS)

        If cstrMinimumDrillPadResults.Count <> 0 Then cstrMinimumDrillPadResults.Clear()
        ' This local hides the field of the same name; DetermineLayersToCheck still writes the
        ' field, not this variable.
        Dim strLayerNumber As String = ""
        Dim strLayersToCheck As String = ""

        ' Plated drills are checked before non-plated ones. For each type the outer layers always
        ' get a command, and the inner layers only when DetermineLayersToCheck returns some.
        ' SetLayerVisibility limits the view to the checked copper layers plus the drill layer
        ' before each region command.
        If blnContainsPlatedThroughHoles = True Then

            strLayerType = "PlatedDrills"
            strLayerNumber = GetLayerNumberOf("PlatedDrills", cstrLayerNames)

            strLayersToCheck = DetermineLayersToCheck("Outer")
            WF_DFMResults("", "SetLayerVisibility, Only, " & strLayersToCheck & ", " & strLayerNumber)
            ' Command layout: drill layer, clearance threshold, pad threshold, then the copper
            ' layer numbers, e.g. "MinimumDrillRegions, 7, 0.008, 0.005, 1, 4".
            WF_DFMResults("", "MinimumDrillRegions, " & strLayerNumber & ", " & strEdgeToEdge_Outer & ", " & strEdgeToEdge_Pad_Outer & ", " & strLayersToCheck)

            strLayersToCheck = DetermineLayersToCheck("Inner")
            If strLayersToCheck <> "" Then
                WF_DFMResults("", "SetLayerVisibility, Only, " & strLayersToCheck & ", " & strLayerNumber)
                WF_DFMResults("", "MinimumDrillRegions, " & strLayerNumber & ", " & strEdgeToEdge_Inner & ", " & strEdgeToEdge_Pad_Inner & ", " & strLayersToCheck)
            End If

        End If

        If blnContainsNonPlatedThroughHoles = True Then

            strLayerType = "NonPlatedDrills"
            strLayerNumber = GetLayerNumberOf("NonPlatedDrills", cstrLayerNames)

            strLayersToCheck = DetermineLayersToCheck("Outer")
            WF_DFMResults("", "SetLayerVisibility, Only, " & strLayersToCheck & ", " & strLayerNumber)
            WF_DFMResults("", "MinimumDrillRegions, " & strLayerNumber & ", " & strEdgeToEdge_Outer & ", " & strEdgeToEdge_Pad_Outer & ", " & strLayersToCheck)

            strLayersToCheck = DetermineLayersToCheck("Inner")
            If strLayersToCheck <> "" Then
                WF_DFMResults("", "SetLayerVisibility, Only, " & strLayersToCheck & ", " & strLayerNumber)
                WF_DFMResults("", "MinimumDrillRegions, " & strLayerNumber & ", " & strEdgeToEdge_Inner & ", " & strEdgeToEdge_Pad_Inner & ", " & strLayersToCheck)
            End If

        End If

        ' Runs only after both drill types have been queried, because it evaluates the combined
        ' results.
        EvaluateResults()
        WF_DFMResults("Yes", "")

    End Sub

    ''' <summary>
    ''' Returns a comma-separated list of copper layer numbers. For "Outer" it is the top layer, the
    ''' bottom layer, or both, by the selected board spec. For "Inner" it is the layers named "2" up
    ''' to one less than the board layer count, e.g. six board layers give the numbers of layers "2"
    ''' to "5". Inner is empty for one- and two-layer specs. It overwrites the fields strLayerName
    ''' and strLayerNumber as it goes.
    ''' </summary>
    Private Function DetermineLayersToCheck(ByVal strInnerOrOuter As String) As String

        DetermineLayersToCheck = ""

        'The following sub also sets the board layer selection.
        Dim strSelectedSpec = GetSelectedSpec()

        Select Case strInnerOrOuter

            Case "Outer"

                Select Case strSelectedSpec

                    Case "1LayerCopperOnTopWithoutMask",
                         "1LayerCopperOnTopWithMask"
                        strLayerName = "TopCopper"
                        strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                        DetermineLayersToCheck = strLayerNumber

                    Case "1LayerCopperOnBottomWithoutMask",
                         "1LayerCopperOnBottomWithMask"
                        strLayerName = "BottomCopper"
                        strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                        DetermineLayersToCheck = strLayerNumber

                    Case "2LayerWithoutMask",
                         "2LayerWithMask"
                        strLayerName = "TopCopper"
                        strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                        DetermineLayersToCheck = strLayerNumber
                        strLayerName = "BottomCopper"
                        strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                        DetermineLayersToCheck &= ", " & strLayerNumber

                    ' Any spec not listed above is treated as having both top and bottom copper.
                    Case Else
                        strLayerName = "TopCopper"
                        strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                        DetermineLayersToCheck = strLayerNumber
                        strLayerName = "BottomCopper"
                        strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                        DetermineLayersToCheck &= ", " & strLayerNumber

                End Select

            Case "Inner"

                Select Case strSelectedSpec

                    Case "1LayerCopperOnTopWithoutMask",
                         "1LayerCopperOnTopWithMask"
                        'There are no inner layers.

                    Case "1LayerCopperOnBottomWithoutMask",
                         "1LayerCopperOnBottomWithMask"
                        'There are no inner layers.

                    Case "2LayerWithoutMask",
                         "2LayerWithMask"
                        'There are no inner layers.

                    Case Else
                        intNumberOfBoardLayers = GetNumberOfBoardLayers()
                        ' With two or fewer board layers the loop body never runs and the result
                        ' stays empty, which PerformCheck treats as having no inner layers to
                        ' check.
                        For intLoop = 2 To intNumberOfBoardLayers - 1
                            strLayerName = intLoop.ToString
                            strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                            If DetermineLayersToCheck = "" Then
                                DetermineLayersToCheck = strLayerNumber
                            Else
                                DetermineLayersToCheck &= ", " & strLayerNumber
                            End If
                        Next

                End Select

        End Select

    End Function

    ''' <summary>
    ''' Receives the result of a command sent through WF_DFMResults. The command name is the text
    ''' before the first comma, or the whole argument when there is none. Each case stores the lines
    ''' read from the returned file for the code that sent the command.
    ''' </summary>
    Public Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)

        Dim strDoDFM_Command As String = ""
        Dim astrNameParts As String()

        If DoDFM_EventArgument.IndexOf(","c) <> -1 Then
            astrNameParts = DoDFM_EventArgument.Split(","c)
            strDoDFM_Command = astrNameParts(0).Trim
        Else
            strDoDFM_Command = DoDFM_EventArgument
        End If

        Select Case strDoDFM_Command

            Case "GetF10LayerNames"

                If cstrLayerNames.Count <> 0 Then cstrLayerNames.Clear()
                cstrLayerNames = ReadDFMResultsFile(strReturnedFromVMEZQ)

                WF_DFMResults("Yes", "")

            Case "GetUnits"

                Dim cstrUnits As New Collection(Of String)
                cstrUnits = ReadDFMResultsFile(strReturnedFromVMEZQ)
                ' Only the first line is used, so an empty result makes the index throw. The long
                ' name "inch" is mapped to "in", and any other unit is kept as returned.
                strVMEZUnits = cstrUnits(0).Trim

                Select Case strVMEZUnits
                    Case "inch"
                        strVMEZUnits = "in"
                End Select

            Case "MinimumDrillRegions"

                ' The result file is read into cstrDFMResults afresh; ValidateSwollenPads also
                ' uses this list, so it holds whichever of the two commands ran last.
                If cstrDFMResults.Count <> 0 Then cstrDFMResults.Clear()
                cstrDFMResults = ReadDFMResultsFile(strReturnedFromVMEZQ)

                If cstrDFMResults.Count <> 0 Then
                    For Each strNext In cstrDFMResults
                        ' Tagging with the current drill type lets later steps name the drill
                        ' layer, e.g. "3, PD, ..." becomes "PlatedDrills | 3, PD, ...". Lines are
                        ' appended, so the outer and inner commands of both drill types add to one
                        ' list.
                        cstrMinimumDrillPadResults.Add(Me.strLayerType & " | " & strNext)
                    Next
                End If

            Case "ValidateSwollenPads"

                If cstrDFMResults.Count <> 0 Then cstrDFMResults.Clear()
                cstrDFMResults = ReadDFMResultsFile(strReturnedFromVMEZQ)

            ' Inserting corrected pads reruns the whole check, so the remaining violations are
            ' computed with the new pads in place.
            Case "InsertElements"
                PerformCheck()

        End Select
    End Sub

#End Region

    ''' <summary>
    ''' Turns the gathered results into a status, counts and markers. Outside review mode it also
    ''' drives the panel. With errors it writes the marker file, turns on error display and shows
    ''' the first error. Without errors it resets the labels and counts, hides the errors, enables
    ''' Next and, in Auto mode, asks to advance unless this step is the StopAfter step.
    ''' </summary>
    Private Sub EvaluateResults()

        ' In review mode only the status and counts are set. Markers are built but the panel is not updated.
        If blnRunningDFMReview Then
            'Responding here to changes that were sent from VMEZDFM through the Browser at DFMoz.dll, or from 
            'ProcessDFMResults System.Windows.Forms.Control.

            If cstrMinimumDrillPadResults.Count <> 0 Then

                ' Here the counts come from CreateErrorMarkerCollection, which sets ErrorQty and
                ' WarningQty; the marker count alone decides the status.
                cstrPadErrors = SeparateErrors(cstrMinimumDrillPadResults)

                If cstrPadErrors.Count <> 0 Then
                    CreateErrorMarkerCollection()

                    If cstrErrorMarkers.Count > 0 Then
                        'Returned to Quoting.ModifyReportFile
                        DFMStatus = "Error"
                    Else
                        'Returned to Quoting.ModifyReportFile
                        DFMStatus = "OK"
                    End If

                Else
                    DFMStatus = "OK"
                    ErrorQty = 0
                    WarningQty = 0
                End If

            Else
                'No Errors
                'Returned to Quoting.ModifyReportFile
                DFMStatus = "OK"
                ErrorQty = 0
                WarningQty = 0
            End If

            WF_DFMResults("Yes", "")

        Else

            If cstrMinimumDrillPadResults.Count <> 0 Then

                If cstrPadErrors.Count <> 0 Then cstrPadErrors.Clear()
                cstrPadErrors = SeparateErrors(cstrMinimumDrillPadResults)

                If cstrPadErrors.Count <> 0 Then

                    CreateErrorMarkerCollection()

                    ' PD entries within tolerance produce no marker, so pad errors can exist while
                    ' the marker list is empty; that case is handled as OK.
                    If cstrErrorMarkers.Count > 0 Then
                        'Error Markers and their bodies and messages are in a collection.

                        CreateErrorMarkerFile(cstrErrorMarkers, 0, cstrErrorMarkers.Count - 1, m_strMarkerFileName)
                        WF_DFMResults("", "ShowErrors, True, ErrorMarkers.txt")
                        WF_DFMResults("Yes", "")
                        'EZP-2035
                        'Upon initial DFM review the first error is not being displayed. This is happening in Windows 8.1.
                        'The user does not think that there are any errors. When the user hits the Re-check button then the
                        'first error is displayed.
                        btnShowNext.Enabled = True
                        ShowNextError()
                    Else
                        btnShowNext.Enabled = False
                        DFMStatus = "OK"
                        SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
                        ' Advance is requested only in Auto mode, and only when this step is not
                        ' the one the run was told to stop after.
                        If AutoOrManual = "Auto" Then
                            If StopAfter <> DFMTitle Then
                                SetEZPCBQuoteProperty("Advance", "True")
                            End If
                        End If
                        SetEZPCBQuoteProperty("ErrorCount", "0")
                        SetEZPCBQuoteProperty("WarningCount", "0")
                        InitializeLabels()
                        ErrorQty = 0
                        WarningQty = 0
                        WF_DFMResults("", "ShowErrors, False")
                        WF_DFMResults("", "ZoomIn, Home")
                        WF_DFMResults("Yes", "")
                    End If

                Else
                    btnShowNext.Enabled = False
                    DFMStatus = "OK"
                    SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
                    If AutoOrManual = "Auto" Then
                        If StopAfter <> DFMTitle Then
                            SetEZPCBQuoteProperty("Advance", "True")
                        End If
                    End If
                    SetEZPCBQuoteProperty("ErrorCount", "0")
                    SetEZPCBQuoteProperty("WarningCount", "0")
                    InitializeLabels()
                    ErrorQty = 0
                    WarningQty = 0
                    WF_DFMResults("", "ShowErrors, False")
                    WF_DFMResults("", "ZoomIn, Home")
                    WF_DFMResults("Yes", "")
                End If

            Else
                ' No results at all: the same reset as in the two branches above, except that the
                ' view is not zoomed home.
                btnShowNext.Enabled = False
                DFMStatus = "OK"
                SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
                If AutoOrManual = "Auto" Then
                    If StopAfter <> DFMTitle Then
                        SetEZPCBQuoteProperty("Advance", "True")
                    End If
                End If
                SetEZPCBQuoteProperty("ErrorCount", "0")
                SetEZPCBQuoteProperty("WarningCount", "0")
                InitializeLabels()
                ErrorQty = 0
                WarningQty = 0
                WF_DFMResults("No", "ShowErrors, False")
                WF_DFMResults("Yes", "")
            End If

        End If

    End Sub

    ''' <summary>
    ''' Clears the per-error labels when no error is left to show; lblCD_Requirement and
    ''' lblCDMustBeGreaterThan keep their text.
    ''' </summary>
    Private Sub InitializeLabels()

        lblErrorMargin.Text = "N/A"
        lblHD.Text = "N/A"
        lblCopperDistance.Text = "N/A"
        lblLayerNumber.Text = "N/A"
        lblRemainingErrors.Text = "No Errors Found"
        lblToolCode.Text = "N/A"
        lblXCoordinate.Text = "N/A"
        lblYCoordinate.Text = "N/A"

    End Sub

    ''' <summary>
    ''' Keeps only lines whose second comma-separated field is "PD"; the first field holds the drill
    ''' tag and layer number. E.g. "PlatedDrills | 3, PD, T01, ..." is kept, and lines with other
    ''' region types are dropped. A line with no comma makes the index throw. The last region type
    ''' read is left in strRegionType.
    ''' </summary>
    Private Function SeparateErrors(ByVal cstrAllErrors As Collection(Of String)) As Collection(Of String)

        SeparateErrors = New Collection(Of String)

        For Each strNext In cstrAllErrors

            astrNextParts = strNext.Split(","c)
            strRegionType = astrNextParts(1).Trim
            Select Case strRegionType
                Case "PD"  'Minimum Annular Ring
                    SeparateErrors.Add(strNext)
            End Select
        Next

    End Function

    ''' <summary>
    ''' Rebuilds the marker and label-detail lists from cstrPadErrors and hands them to ErrorMarkers
    ''' and LabelDetails, together with the counts. Hole-range tables are built only when hole
    ''' ranges are defined, for the per-diameter threshold lookups below.
    ''' </summary>
    Friend Overrides Sub CreateErrorMarkerCollection()
        'Now create the error marker collection.

        Dim strNotification As String = ""
        Dim cHoleRangeColl_Outer As New Collection(Of HoleRange)
        Dim cHoleRangeColl_Inner As New Collection(Of HoleRange)

        If MARandMDCHoleRanges <> "TBD" Then
            cHoleRangeColl_Outer = CreateHoleRangeCollection("MinimumAnnularRingOuter")
            cHoleRangeColl_Inner = CreateHoleRangeCollection("MinimumAnnularRingInner")
        End If

        If cstrErrorMarkers.Count <> 0 Then cstrErrorMarkers.Clear()
        If cstrLabelDetails.Count <> 0 Then cstrLabelDetails.Clear()

        Dim strLayerTypeOuterOrInner As String = ""

        For Each strNext In cstrPadErrors
            'When this event occurs; the actual location is saved in cstrErrors, and the error margin will be less than the request.

            strNext = strNext.Replace(","c, "|"c)
            ' Once commas become pipes, a line splits into drill tag, layer number, region type,
            ' tool code, copper distance, hole diameter, X and Y. When there are at least twelve
            ' fields, the arrow end points X1, Y1, X2 and Y2 follow.
            astrNextParts = strNext.Split("|"c)
            strLayerType = astrNextParts(0).Trim
            strLayerNumber = astrNextParts(1).Trim
            strRegionType = astrNextParts(2).Trim
            strToolCode = astrNextParts(3).Trim
            strCopperDistance = astrNextParts(4).Trim
            strHoleDiameter = astrNextParts(5).Trim
            strX = astrNextParts(6).Trim
            strY = astrNextParts(7).Trim
            If astrNextParts.GetUpperBound(0) > 10 Then
                'Server ErrorRegion result file format: Copper Distance Violation, region type, Layer Number, distance.
                strX1 = astrNextParts(8).Trim
                strY1 = astrNextParts(9).Trim
                strX2 = astrNextParts(10).Trim
                strY2 = astrNextParts(11).Trim
            End If

            strLayerName = GetLayerNameOf(strLayerNumber, cstrLayerNames)
            ' Reset for each entry; if parsing below throws, the margin stays 0, which is neither
            ' negative nor the no-copper value, so the entry yields no marker.
            dblErrorMargin = 0

            Try
                dblHoleDiameter = c2dbl(strHoleDiameter, ciUS)
                dblCopperDistance = c2dbl(strCopperDistance, ciUS)

                ' Only the top and bottom copper layers use the outer threshold; every other layer
                ' name is checked against the inner one.
                Select Case strLayerName

                    Case "TopCopper", "BottomCopper"
                        strLayerTypeOuterOrInner = "outer"

                        Select Case MARandMDCHoleRanges
                            Case "TBD", ""
                            Case Else
                                ' This overwrites the class-level requirement with the value for
                                ' this hole diameter. ValidateSwollenPads later reads whatever the
                                ' last outer entry processed here left behind.
                                dblEdgeToEdgePad_Requirement_Outer = GetParameterValueFromHoleRange(dblHoleDiameter, "MinimumAnnularRingOuter", cHoleRangeColl_Outer)
                                strEdgeToEdgePad_Requirement_Outer = dblEdgeToEdgePad_Requirement_Outer.ToString
                        End Select

                        strNotification = strEdgeToEdgePad_Requirement_Outer
                        lblCDMustBeGreaterThan.Text = "For a hole diameter of " & strHoleDiameter & "," & vbCrLf & "CD must be >= " & strNotification & vbCrLf & "on " & strLayerTypeOuterOrInner & " layers."

                        ' A copper distance of exactly zero means no copper around the hole, and
                        ' 1000 is stored as a marker value for that case rather than a real
                        ' margin. Otherwise the margin is the distance minus the threshold, e.g.
                        ' 0.003 - 0.005 = -0.002, a violation.
                        If dblCopperDistance <> 0 Then
                            dblErrorMargin = dblCopperDistance - dblEdgeToEdgePad_Requirement_Outer
                        Else
                            dblErrorMargin = 1000  'No Copper
                        End If

                    Case Else
                        strLayerTypeOuterOrInner = "inner"

                        Select Case MARandMDCHoleRanges
                            Case "TBD", ""
                            Case Else
                                ' This overwrites the class-level inner requirement in the same
                                ' way, so ValidateSwollenPads sees the value from the last inner entry.
                                dblEdgeToEdgePad_Requirement_Inner = GetParameterValueFromHoleRange(dblHoleDiameter, "MinimumAnnularRingInner", cHoleRangeColl_Inner)
                                strEdgeToEdgePad_Requirement_Inner = dblEdgeToEdgePad_Requirement_Inner.ToString
                        End Select

                        strNotification = strEdgeToEdgePad_Requirement_Inner
                        lblCDMustBeGreaterThan.Text = "For a hole diameter of " & strHoleDiameter & "," & vbCrLf & "CD must be >= " & strNotification & vbCrLf & "on " & strLayerTypeOuterOrInner & " layers."

                        If dblCopperDistance <> 0 Then
                            dblErrorMargin = dblCopperDistance - dblEdgeToEdgePad_Requirement_Inner
                        Else
                            dblErrorMargin = 1000  'No Copper
                        End If

                End Select

                ' Distance and margin are converted back into rule-set units for display after the
                ' comparison; the 1000 value is left unconverted so the test below still
                ' recognises it.
                If strVMEZUnits <> DFMRuleSetUnits_Geometry Then
                    dblCopperDistance = ConvertNumber(dblCopperDistance, strVMEZUnits, DFMRuleSetUnits_Geometry)
                    If dblErrorMargin <> 1000 Then
                        dblErrorMargin = ConvertNumber(dblErrorMargin, strVMEZUnits, DFMRuleSetUnits_Geometry)
                    End If
                End If

            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

            ' A negative margin becomes a marker only if the distance is not within
            ' ValuesAreCloseEnough's "1%" tolerance of the threshold; shortfalls inside that
            ' tolerance are not reported.
            If dblErrorMargin < 0 Then
                Dim blnIsNotCloseEnough As Boolean = False

                Select Case strLayerName
                    Case "TopCopper", "BottomCopper"
                        If ValuesAreCloseEnough("1%", dblCopperDistance, dblEdgeToEdgePad_Requirement_Outer) = False Then
                            blnIsNotCloseEnough = True
                        End If
                    Case Else
                        If ValuesAreCloseEnough("1%", dblCopperDistance, dblEdgeToEdgePad_Requirement_Inner) = False Then
                            blnIsNotCloseEnough = True
                        End If
                End Select

                If blnIsNotCloseEnough = True Then

                    strErrorMargin = dblErrorMargin.ToString("##0.000###", m_DFMRuleSetCulture)
                    strCopperDistance = dblCopperDistance.ToString("##0.000###", m_DFMRuleSetCulture)
                    ' The marker body holds the layer number and an Arrow with the two end points;
                    ' ShowError later turns its pipes into commas and sends it as a command.
                    strErrorMarkerBody = "ShowNextError| " & strLayerNumber & "| Arrow| " & strX1 & "| " & strY1 & "| " & strX2 & " | " & strY2 & " | "
                    strErrorMargin &= " " & DFMRuleSetUnits_Geometry
                    strCopperDistance &= " " & DFMRuleSetUnits_Geometry
                    strHoleDiameter &= " " & strVMEZUnits
                    strX &= " " & strVMEZUnits
                    strY &= " " & strVMEZUnits
                    strNotification &= " " & DFMRuleSetUnits_Geometry

                    ' Display names with a space; ShowError removes the space again to look up the
                    ' drill layer number.
                    Select Case strLayerType
                        Case "PlatedDrills"
                            strLayerType = "Plated Drills"
                        Case "NonPlatedDrills"
                            strLayerType = "NonPlated Drills"
                    End Select

                    strErrorMarkerMessage = "A Minimum Annular Ring violation was found on the " & strLayerType & " layer at " & vbCrLf & "(X = " & strX & ", Y = " & strY & ")."
                    cstrErrorMarkers.Add(strErrorMarkerBody & strErrorMarkerMessage)
                    ' Fields: drill type, layer, region type, tool code, distance, hole diameter,
                    ' X, Y, threshold, margin, arrow end points, message. Fields 0 to 9 match the
                    ' no-copper layout below, which ShowNextError and CorrectErrors rely on.
                    cstrLabelDetails.Add(strLayerType & "| " & strLayerNumber & "| " & strRegionType & "| " & strToolCode & "| " & strCopperDistance & "| " & strHoleDiameter & "| " & strX & "| " & strY & "| " & strNotification & "| " & strErrorMargin & "| " & strX1 & " | " & strY1 & " | " & strX2 & " | " & strY2 & " | " & strErrorMarkerMessage)
                End If
            End If

            ' This is a separate test, so no-copper entries skip the tolerance check. They get a
            ' Position marker at the hole's X and Y instead of an arrow, and "No Copper" in the
            ' margin field.
            If dblErrorMargin = 1000 Then
                'No Copper
                strErrorMarkerBody = "ShowNextError| " & strLayerNumber & "| Position| " & strX & "| " & strY & "|  | "
                strErrorMargin = "No Copper"
                strCopperDistance &= " " & DFMRuleSetUnits_Geometry
                strHoleDiameter &= " " & strVMEZUnits
                strX &= " " & strVMEZUnits
                strY &= " " & strVMEZUnits
                strNotification &= " " & DFMRuleSetUnits_Geometry
                Select Case strLayerType
                    Case "PlatedDrills"
                        strLayerType = "Plated Drills"
                    Case "NonPlatedDrills"
                        strLayerType = "NonPlated Drills"
                End Select
                strErrorMarkerMessage = "A plated drill hole without surrounding copper was found on the " & strLayerType & " layer at " & vbCrLf & "(X = " & strX & ", Y = " & strY & ")."
                cstrErrorMarkers.Add(strErrorMarkerBody & strErrorMarkerMessage)
                cstrLabelDetails.Add(strLayerType & "| " & strLayerNumber & "| " & strRegionType & "| " & strToolCode & "| " & strCopperDistance & "| " & strHoleDiameter & "| " & strX & "| " & strY & "| " & strNotification & "| " & strErrorMargin & "| " & strErrorMarkerMessage)
            End If

        Next

        ' Only marked errors are counted; this check never produces warnings.
        lblRemainingErrors.Text = cstrErrorMarkers.Count.ToString  'Display the total number of errors.
        ErrorQty = cstrErrorMarkers.Count
        WarningQty = 0

        SetEZPCBQuoteProperty("ErrorCount", ErrorQty.ToString)
        SetEZPCBQuoteProperty("WarningCount", WarningQty.ToString)

        ErrorMarkers = Me.cstrErrorMarkers
        LabelDetails = Me.cstrLabelDetails

    End Sub


    ''' <summary>
    ''' Shows the next error in label-detail order and wraps around, e.g. with three errors
    ''' successive calls show 1, 2, 3, 1. If the list shrank since the last call, the counter is
    ''' past the end and restarts at 1. At least one error must exist; it is reached from
    ''' EvaluateResults after markers were found, or from btnShowNext, which EvaluateResults
    ''' disables when there are none.
    ''' </summary>
    Private Sub ShowNextError()

        Dim strNext As String = ""
        Dim strLayerAndToolCodeInfo As String()
        Dim strErrorLayerType As String

        If intErrorNumber < cstrErrorMarkers.Count Then
            intErrorNumber += 1
        Else
            intErrorNumber = 1
        End If

        strNext = cstrLabelDetails(intErrorNumber - 1)

        'These strings are retrieved for all errors.
        strLayerAndToolCodeInfo = strNext.Split("|"c)

        strLayerType = strLayerAndToolCodeInfo(0).Trim
        strLayerNumber = strLayerAndToolCodeInfo(1).Trim
        strRegionType = strLayerAndToolCodeInfo(2).Trim
        strToolCode = strLayerAndToolCodeInfo(3).Trim
        strCopperDistance = strLayerAndToolCodeInfo(4).Trim
        strHoleDiameter = strLayerAndToolCodeInfo(5).Trim
        strX = strLayerAndToolCodeInfo(6).Trim
        strY = strLayerAndToolCodeInfo(7).Trim

        ' Field 8 holds the threshold text and field 9 the margin, or "No Copper", which picks the
        ' message below.
        strErrorMargin = strLayerAndToolCodeInfo(9).Trim

        lblToolCode.Text = strToolCode
        lblLayerNumber.Text = strLayerNumber
        lblHD.Text = strHoleDiameter
        lblCopperDistance.Text = strCopperDistance
        lblXCoordinate.Text = strX
        lblYCoordinate.Text = strY
        lblCD_Requirement.Text = ">= " & strLayerAndToolCodeInfo(8).Trim
        lblErrorMargin.Text = strErrorMargin

        lblRemainingErrors.Text = intErrorNumber & " of " & cstrErrorMarkers.Count

        strErrorLayerType = ""

        Try
            ' CInt throws for a non-numeric layer; the message is shown, lblCDMustBeGreaterThan
            ' keeps its previous text and the marker is still shown.
            Dim intLayerNumber = CInt(strLayerNumber)
            Select Case GetLayerNameOf(intLayerNumber.ToString, cstrLayerNames)
                Case "TopCopper", "BottomCopper"
                    strErrorLayerType = "outer"
                Case Else
                    strErrorLayerType = "inner"
            End Select

            If strErrorMargin <> "No Copper" Then
                lblCDMustBeGreaterThan.Text = "For a hole diameter of " & strHoleDiameter & "," & vbCrLf & "CD must be >= " & strLayerAndToolCodeInfo(8).Trim & vbCrLf & "on " & strErrorLayerType & " layers."
            Else
                lblCDMustBeGreaterThan.Text = "The hole with a diameter of " & strHoleDiameter & vbCrLf & "does not have any surrounding copper."
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        ShowError(cstrErrorMarkers, intErrorNumber)

    End Sub

    ''' <summary>
    ''' Takes marker intErrorNumber, counted from one, and limits the view to the error's copper
    ''' layer plus its drill layer. It then sends the marker body as a command, with pipes turned
    ''' into commas, e.g. "ShowNextError, 3, Arrow, ...". Returns "OK", or "Error" if sending
    ''' throws.
    ''' </summary>
    Friend Overrides Function ShowError(ByVal cstrErrorMarkers As Collection(Of String), ByVal intErrorNumber As Integer) As String

        Dim strErrorLayerInfo As String
        Dim astrErrorLayerInfo As String()
        Dim strError As String

        strError = cstrErrorMarkers(intErrorNumber - 1)
        'cstrErrorMarkers(intErrorNumber - 1) = "ShowNextError| LayerNumber| Arrow| Coordinates..."
        strErrorLayerInfo = strError
        astrErrorLayerInfo = strErrorLayerInfo.Split("|"c)
        If astrErrorLayerInfo(1).Trim <> strErrorLayerNumber Then strErrorLayerNumber = astrErrorLayerInfo(1).Trim

        'Get the Layer Type to turn on.
        Dim strLayerName As String = ""
        Dim strLayerNumber As String = ""
        Dim strLayerAndToolCodeInfo = cstrLabelDetails(intErrorNumber - 1)
        Dim astrLayerAndToolCodeInfo As String() = strLayerAndToolCodeInfo.Split("|"c)

        ' The drill type stored in the label details, e.g. "Plated Drills", becomes "PlatedDrills"
        ' so GetLayerNumberOf can find the drill layer.
        strLayerName = astrLayerAndToolCodeInfo(0).Trim.Replace(" ", "")
        strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)

        WF_DFMResults("No", "SetLayerVisibility, Only, " & strErrorLayerNumber & ", " & strLayerNumber)

        Try
            strError = strError.Replace("|"c, ","c)
            WF_DFMResults("No", strError)
            WF_DFMResults("Yes", "")
            Return "OK"
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "Error occured while trying to ""Show Next Error""", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return "Error"
        End Try

    End Function

    ''' <summary>
    ''' Before any check has run, the labels show the outer and inner pad settings as stored, units
    ''' included.
    ''' </summary>
    Private Sub AssignDFMParameters()
        lblCD_Requirement.Text = ">= TBD"
        lblCDMustBeGreaterThan.Text = "CD must be >= " & MinimumDrillPad_Outer & vbCrLf & "       on outer layers." & vbCrLf & "CD must be >= " & MinimumDrillPad_Inner & vbCrLf & "       on inner layers."
    End Sub

#Region "Error Correction by Increasing CD via new Pads"
    ''' <summary>
    ''' Only the increasing-CD strategy does any work. It builds one enlarged pad for each
    ''' qualifying label detail and writes them to NewPads.txt in the temp directory.
    ''' ValidateSwollenPads reports which pads would break spacing; those are removed and the rest
    ''' inserted. The InsertElements result then reruns the check.
    ''' </summary>
    Private Sub CorrectErrors(ByVal strByIncreasingCDorByDecreasingHD As String)

        'Steps

        '1.  Create a collection of newly increased pads.
        '2.  Write collection to physical file.
        '3.  Execute the "InsertElements" command with the filename.
        '4.  In "ProcessDFMResults", evaluate the results, if there were problems.
        '5.  Clear the previously written file.
        '6.  Write new file of problem insert-pads.
        '7.  Again, execute "InsertElements" again with the problem filename.

        '8.  Rerun the Minimum Annular Ring check and display whatever errors were not corrected.

        'However,

        'Evaluating and removing problematic pads are best performed here during "CorrectErrors", not in 
        'ProcessDFMResults.

        Dim cstrNewPads As New Collection(Of String)

        Select Case strByIncreasingCDorByDecreasingHD

            Case "ByIncreasingCD"

                Dim strNewPadSize As String = ""

                'cstrLabelDetails Format
                '1 strLayerType = astrNextParts(0).Trim
                '2 strLayerNumber = astrNextParts(1).Trim
                '3 strRegionType = astrNextParts(2).Trim
                '4 strToolCode = astrNextParts(3).Trim
                '5 strCopperDistance = astrNextParts(4).Trim
                '6 strHoleDiameter = astrNextParts(5).Trim
                '7 strX = astrNextParts(6).Trim
                '8 strY = astrNextParts(7).Trim

                If cstrLabelDetails.Count <> 0 Then

                    ' Only label details with at least eight fields are used; both layouts built
                    ' by CreateErrorMarkerCollection have more, so each marked error gets a pad.
                    For Each strNext In cstrLabelDetails

                        'Increase the pads around the offending drill hole(s).
                        astrNextParts = strNext.Split("|"c)
                        If astrNextParts.GetUpperBound(0) > 6 Then
                            strLayerType = astrNextParts(0).Trim
                            strLayerNumber = astrNextParts(1).Trim

                            strHoleDiameter = astrNextParts(5).Trim
                            strX = astrNextParts(6).Trim
                            strY = astrNextParts(7).Trim
                            'These coordinates are in the form "X20.3525 in", so the "in" portion must be removed.

                            Dim intIndex As Integer = -1
                            ' Stored coordinates carry a unit after the last space; it is cut off
                            ' and an axis letter is put in front, e.g. "20.3525 in" becomes
                            ' "X20.3525".
                            intIndex = strX.LastIndexOf(" "c)
                            If intIndex <> -1 Then
                                strX = strX.Substring(0, intIndex)
                                strX = "X" & strX
                            End If

                            intIndex = strY.LastIndexOf(" "c)
                            If intIndex <> -1 Then
                                strY = strY.Substring(0, intIndex)
                                strY = "Y" & strY
                            End If

                            Dim strLayerTypeInnerOrOuter As String = ""
                            Dim strLayerName As String = GetLayerNameOf(strLayerNumber, cstrLayerNames)

                            Select Case strLayerName
                                Case "TopCopper", "BottomCopper"
                                    strLayerTypeInnerOrOuter = "Outer"
                                Case Else
                                    strLayerTypeInnerOrOuter = "Inner"
                            End Select

                            'All CD constraints are defined via the chart.
                            strNewPadSize = GetNewPadSize(strHoleDiameter, strLayerTypeInnerOrOuter)

                            ' Insert line layout: Pad, True, diameter, X, Y, layer number, e.g.
                            ' "Pad, True, 0.05005, X20.3525, Y1.5, 3". ValidateSwollenPads and the
                            ' removal loop below both read the layer number from the last field.
                            cstrNewPads.Add("Pad, True, " & strNewPadSize & ", " & strX & ", " & strY & ", " & strLayerNumber)
                        End If
                    Next

                Else
                    'If here; there are no pads to be increased. Maybe the error was for an incorrect plated or non-plated
                    'drill hole below or above a surface mount pad.
                    Exit Sub
                End If

                'Now cstrNewPads is loaded with the artificially increased pads.
                'Save cstrNewPads to Physical File.
                Dim strNewPadsFileName As String = Me.TempDirectory & "\" & "NewPads.txt"

                ' Deleted first, so a file from an earlier correction is not left behind when
                ' there is nothing to write.
                If System.IO.File.Exists(strNewPadsFileName) = True Then
                    Try
                        System.IO.File.Delete(strNewPadsFileName)
                    Catch ex As Exception
                        System.Windows.Forms.MessageBox.Show(ex.Message)
                    End Try
                End If

                If cstrNewPads.Count <> 0 Then
                    'Write to the file "NewPadsFileName".
                    Try
                        Dim sw As New StreamWriter(strNewPadsFileName)
                        For Each strNext In cstrNewPads
                            sw.WriteLine(strNext)
                        Next
                        sw.Close()
                    Catch ex As Exception
                        System.Windows.Forms.MessageBox.Show(ex.Message)
                    End Try

                End If

                Dim cstrSwollenDFMResults As New Collection(Of String)
                ' Each returned line carries the offending pad's X and Y in fields 1 and 2, and
                ' its layer number, appended by ValidateSwollenPads, last.
                cstrSwollenDFMResults = ValidateSwollenPads(strNewPadsFileName)

                'The actual problem round pads must be removed from cstrNewPads if there are any.
                If cstrSwollenDFMResults.Count <> 0 Then

                    For Each strSwollenResult As String In cstrSwollenDFMResults
                        'Retrieve the layer number, X, Y that is to be changed within the insert file.
                        Dim astrNext As String() = strSwollenResult.Split(","c)
                        strLayerNumber = astrNext(astrNext.GetUpperBound(0)).Trim
                        Dim strOffendingX As String = astrNext(1).Trim
                        Dim strOffendingY As String = astrNext(2).Trim
                        'Find the equivalent commands in cstrNewPads that also has this layer number, X, Y.

                        Dim intRemoveThisPad As Integer = -1
                        ' A pad matches on its layer and on its coordinates with the axis letters
                        ' added back; only the first matching pad is removed. With no match, an
                        ' error is shown and the list stays unchanged.
                        For intIndex As Integer = 0 To cstrNewPads.Count - 1
                            intRemoveThisPad = -1
                            Dim strNextNewPad As String = cstrNewPads(intIndex)
                            Dim astrNewPadParts As String() = strNextNewPad.Split(","c)
                            Dim strNewPadLayerNumber As String = astrNewPadParts(astrNewPadParts.GetUpperBound(0)).Trim
                            If strNewPadLayerNumber = strLayerNumber Then
                                Dim strNewPadX As String = astrNewPadParts(3).Trim
                                Dim strNewPadY As String = astrNewPadParts(4).Trim
                                If strNewPadX = "X" & strOffendingX Then
                                    If strNewPadY = "Y" & strOffendingY Then
                                        intRemoveThisPad = intIndex
                                        Exit For
                                    End If
                                End If
                            End If
                        Next

                        If intRemoveThisPad <> -1 Then
                            'Remove that element.
                            cstrNewPads.RemoveAt(intRemoveThisPad)
                        Else
                            MessageBox.Show("An error occurred while trying to remove an offending pad from ""cstrNewPads""." & vbCrLf & vbCrLf & "This is an unexpected error." & vbCrLf & vbCrLf & "Please contact TeldeVan Technical Support.", "Error While Removing Pad", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If

                    Next

                    'Save cstrNewPads to Physical File.

                    If System.IO.File.Exists(strNewPadsFileName) = True Then
                        Try
                            System.IO.File.Delete(strNewPadsFileName)
                        Catch ex As Exception
                            System.Windows.Forms.MessageBox.Show(ex.Message)
                        End Try
                    End If

                    ' The remaining pads are written and inserted; if every pad was removed,
                    ' nothing is inserted.
                    If cstrNewPads.Count <> 0 Then
                        'Write to the file "NewPadsFileName".
                        Try
                            Dim sw As New StreamWriter(strNewPadsFileName)
                            For Each strNext In cstrNewPads
                                sw.WriteLine(strNext)
                            Next
                            sw.Close()
                        Catch ex As Exception
                            System.Windows.Forms.MessageBox.Show(ex.Message)
                        End Try

                        WF_DFMResults("No", "InsertElements, " & strNewPadsFileName)

                    End If

                    MessageBox.Show("Not all of the errors could be corrected by increasing the annular ring around the offending drill locations." & vbCrLf & vbCrLf & "Doing so would result in spacing violations on the affected layer." & vbCrLf & vbCrLf & "The check has been rerun.  Please review the remaining errors before continuing.", "Could not correct all the errors.", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub

                Else
                    ' No pad was flagged, so the whole file is inserted, and its result reruns the
                    ' check through ProcessDFMResults.
                    WF_DFMResults("No", "InsertElements, " & strNewPadsFileName)
                End If

            Case "ByDecreasingHD"

        End Select

    End Sub

    ''' <summary>
    ''' Groups the proposed pads by layer number (the last field) and writes each group to
    ''' PadsToValidate.txt, overwriting it for every layer. For each layer it sends a
    ''' ValidateSwollenPads command with the outer pad threshold for top and bottom copper, or the
    ''' inner one otherwise. After each command it reads cstrDFMResults, which ProcessDFMResults has
    ''' just filled. It appends the layer number to every line so CorrectErrors can match the
    ''' results to pads.
    ''' </summary>
    Private Function ValidateSwollenPads(ByVal strNewPadsFileName As String) As Collection(Of String)
        'Call this sub to see if the next bigger pad size would encroach upon any other pad on the same layer.

        Dim lngLargestIndex As Integer = -1
        Dim lngCurrentSpace As Integer = -1
        ValidateSwollenPads = New Collection(Of String)
        Dim cstrNewPads As Collection(Of String) = New Collection(Of String)

        'Read in the "NewPads.txt" file.
        Dim sr As StreamReader = New StreamReader(strNewPadsFileName)

        Do While sr.Peek() <> -1
            cstrNewPads.Add(sr.ReadLine)
        Loop

        sr.Close()

        Dim strNextLayerNumber As String = ""
        Dim strCurrentLayerNumber As String = ""
        Dim cstrLayerNumbers As New Collection(Of String)

        'First, collect the layer numbers used by the new pads.

        For intIndex = 0 To cstrNewPads.Count - 1
            Dim astrNewPad As String() = cstrNewPads(intIndex).Split(","c)
            strNextLayerNumber = astrNewPad(astrNewPad.GetUpperBound(0)).Trim
            ' Contains keeps each layer number once, in first-seen order.
            If cstrLayerNumbers.Contains(strNextLayerNumber) = False Then
                cstrLayerNumbers.Add(strNextLayerNumber)
            End If
        Next

        'Now have cstrLayerNumbers.
        For intIndex = 0 To cstrLayerNumbers.Count - 1

            strNextLayerNumber = cstrLayerNumbers(intIndex)
            Dim astrNextParts As String()

            'First, retrieve the strings in cstrNewPads that match this layer number.
            Dim cstrLayerPads As Collection(Of String) = New Collection(Of String)

            For intIndex2 = 0 To cstrNewPads.Count - 1
                astrNextParts = cstrNewPads(intIndex2).Split(","c)
                If astrNextParts(astrNextParts.GetUpperBound(0)).Trim = strNextLayerNumber Then
                    cstrLayerPads.Add(cstrNewPads(intIndex2))
                End If
            Next

            'Now have the elements belonging to one layer in cstrLayerPads.

            Dim strPadsToValidateFileName As String = Me.TempDirectory & "\" & "PadsToValidate.txt"

            Dim sw = New StreamWriter(strPadsToValidateFileName, False)

            For Each strLayerPad As String In cstrLayerPads
                sw.WriteLine(strLayerPad)
            Next

            sw.Close()

            strLayerName = GetLayerNameOf(strNextLayerNumber, cstrLayerNames)

            Select Case strLayerName
                Case "TopCopper", "BottomCopper"
                    Dim strEdgeToEdgePad_Requirement As String = dblEdgeToEdgePad_Requirement_Outer.ToString("##0.000###", ciUS)
                    'Only call this function if concerning the circumference of round pads. Do not call if endpoint rectangles are created.
                    WF_DFMResults("No", "ValidateSwollenPads, " & strNextLayerNumber & ", " & strEdgeToEdgePad_Requirement & ", " & strPadsToValidateFileName)
                Case Else
                    Dim strEdgeToEdgePad_Requirement As String = dblEdgeToEdgePad_Requirement_Inner.ToString("##0.000###", ciUS)
                    'Only call this function if concerning the circumference of round pads. Do not call if endpoint rectangles are created.
                    WF_DFMResults("No", "ValidateSwollenPads, " & strNextLayerNumber & ", " & strEdgeToEdgePad_Requirement & ", " & strPadsToValidateFileName)
            End Select

            If cstrDFMResults.Count <> 0 Then

                For intIndex2 = 0 To cstrDFMResults.Count - 1
                    ValidateSwollenPads.Add(cstrDFMResults.Item(intIndex2) & ", " & strNextLayerNumber)

                Next

            End If

        Next
    End Function


    ''' <summary>
    ''' Computes the diameter of the enlarged pad for a hole. The diameter text is split on spaces
    ''' and its first part parsed, e.g. "0.040 in" gives 0.040; if parsing fails, the diameter stays
    ''' 0.
    ''' </summary>
    Private Function GetNewPadSize(ByVal strHoleDiameter As String, ByVal strInnerOrOuter As String) As String

        Dim dblCurrentHoleDiameter As Double = 0
        Dim astrHoleDiameter As String() = strHoleDiameter.Split(" "c)

        Try
            dblCurrentHoleDiameter = c2dbl(astrHoleDiameter(0).Trim, ciUS)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        Dim dblCD As Double = 0

        Select Case strInnerOrOuter
            Case "Inner"
                dblCD = dblEdgeToEdgePad_Requirement_Inner
            Case "Outer"
                dblCD = dblEdgeToEdgePad_Requirement_Outer
        End Select

        ' Under hole ranges the requirement is the one for this hole's diameter, as
        ' CreateErrorMarkerCollection found it for the error.
        Select Case MARandMDCHoleRanges
            Case "TBD", ""
            Case Else
                dblCD = GetParameterValueFromHoleRange(dblCurrentHoleDiameter, "MinimumAnnularRing" & strInnerOrOuter, CreateHoleRangeCollection("MinimumAnnularRing" & strInnerOrOuter))
        End Select

        ' The pad is the hole plus a ring on each side slightly wider than the threshold: 0.040 +
        ' 2.01 × 0.005 = 0.05005, leaving 0.005025 per side and formatting as "0.05005".
        Dim dblNewPadSize = dblCurrentHoleDiameter + 2.01 * dblCD
        Return dblNewPadSize.ToString("##0.000###", ciUS)

    End Function

#End Region

#Region "Save XMZ File to DFM Reports Collection"

    ''' <summary>
    ''' Rewrites the Minimum_Annular_Ring rules node of the form report with the current error and
    ''' warning counts. It then sends the whole document through SaveXMZFile as the form name, a
    ''' pipe and the XML. When the lookup returns the document element itself, no node was found and
    ''' the counts are not written, but the document is still sent.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)
        Dim xmlXMZDocument As New XmlDocument
        xmlXMZDocument = GetXMLDocument(XMZFormName)
        Dim xmlRulesNode As XmlNode = XMLReportFile.GetXMLNode(xmlXMZDocument, "DFMRules, Minimum_Annular_Ring")

        If Not xmlRulesNode Is xmlXMZDocument.DocumentElement Then
            'A match to the document string was found if here.

            'Delete all the old child nodes.
            If xmlRulesNode.HasChildNodes Then
                xmlRulesNode.RemoveAll()
            End If

            Dim xmlErrorCount As XmlElement = xmlXMZDocument.CreateElement("Error_Count")
            xmlErrorCount.InnerText = ErrorQty.ToString
            xmlRulesNode.AppendChild(xmlErrorCount)

            Dim xmlWarningCount As XmlElement = xmlXMZDocument.CreateElement("Warning_Count")
            xmlWarningCount.InnerText = WarningQty.ToString
            xmlRulesNode.AppendChild(xmlWarningCount)

        Else
            'May not have previously processed the DFM Rules file. This might be the first time.
            'No action necessary here.

        End If

        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & xmlXMZDocument.InnerXml)

    End Sub

#End Region

#Region "Run DFM Review"

    ''' <summary>
    ''' Runs the check without user interaction and returns three strings: status, error count and
    ''' warning count, e.g. "Error", "2", "0". The control is set up first if it was never loaded,
    ''' and the report is updated before the values are returned.
    ''' </summary>
    Public Overrides Function RunDFMReview() As Collection(Of String)

        If blnMeLoadedAlready = False Then
            LoadDFMControlFromFormReport("")
        End If

        RunDFMReview = New Collection(Of String)
        Me.Cursor = Cursors.WaitCursor

        PerformCheck()

        UpdateFormReport(XMZFormName)
        Me.Cursor = Cursors.Arrow

        RunDFMReview.Add(DFMStatus)
        RunDFMReview.Add(ErrorQty.ToString)
        RunDFMReview.Add(WarningQty.ToString)

    End Function

#End Region

End Class
