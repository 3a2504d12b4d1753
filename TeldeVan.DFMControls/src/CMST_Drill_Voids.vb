' Checks a board for drill voids, adds pads to fill them when the user allows it, and otherwise
' steps through them as error markers. Requests go out through WF_DFMResults as comma-separated
' command strings, and replies come back through ProcessDFMResults. StartDFMStep and RunDFMReview
' both call PerformCheck. PerformCheck gathers layer names, units and rule values, then asks for
' MinimumDrillRegions on outer and inner layers. Each reply line is tagged with the current
' strLayerType and appended to cstrDrillRegions, so strLayerType must be set before each request.
' CheckResults then filters the plated void entries and either sends a pad file for insertion or
' builds markers for ShowNextError.
Imports System.Collections.ObjectModel
Imports System.IO

Public Class CMST_Drill_Voids
    Inherits DFMUserControl

    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Set once, after LoadDFMControlFromFormReport attaches the handlers. The button handler
    ''' ignores clicks until then, and RunDFMReview uses this flag to trigger that first load.
    ''' </summary>
    Dim blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' Name and value split from the last string passed to AssignDFMProperty.
    ''' </summary>
    Dim strPropertyToAssign As String = ""
    Dim strPropertyValueToAssign As String = ""

    ''' <summary>
    ''' Filled from the GetF10LayerNames reply; every GetLayerNumberOf lookup in this control
    ''' searches this collection.
    ''' </summary>
    Dim cstrLayerNames As New Collection(Of String)
    ''' <summary>
    ''' Raw lines of the most recent MinimumDrillRegions reply only; cstrDrillRegions keeps the
    ''' lines from all replies.
    ''' </summary>
    Dim cstrDFMResults As New Collection(Of String)

    ''' <summary>
    ''' 1-based index of the void currently shown. 0 means none has been shown yet, so the next
    ''' ShowNextError moves to the first void.
    ''' </summary>
    Dim intErrorNumber As Integer = 0
    ''' <summary>
    ''' One marker per void, in the same order as cstrDrillVoids and cstrLabelDetails, so a single
    ''' index selects matching entries in all three.
    ''' </summary>
    Dim cstrErrorMarkers As New Collection(Of String)
    Dim strErrorMarkerBody As String = ""
    Dim strErrorMarkerMessage As String = ""

    Dim cstrLabelDetails As New Collection(Of String)
    ''' <summary>
    ''' Scratch fields overwritten on every parsed line by several methods; they only ever hold the
    ''' values from the last line parsed.
    ''' </summary>
    Dim strLayerNumber As String = ""
    Dim strLayerName As String = ""
    Dim strRegionType As String = ""
    Dim strToolCode As String = ""
    Dim strClearanceDistance As String = ""
    Dim dblClearanceDistance As Double = 0
    Dim strPadDiameter As String = ""
    Dim dblPadDiameter As Double = 0
    Dim strHoleDiameter As String = ""
    Dim strX As String = ""
    Dim strY As String = ""

    Dim intStartIndex As Integer = 0
    Dim intEndIndex As Integer = 0

    ''' <summary>
    ''' Region lines that passed GetDrillVoids, each still in the form "&lt;layer type&gt; |
    ''' &lt;reply fields&gt;".
    ''' </summary>
    Dim cstrDrillVoids As New Collection(Of String)
    Dim cstrClearanceErrors As New Collection(Of String)
    Dim cstrPadErrors As New Collection(Of String)


    'Property Assignments
    Dim strEdgeToEdgeClearance_Requirement As String = ""
    ''' <summary>
    ''' Rule values after unit conversion, formatted with ciUS; AssignDFMParameters fills them and
    ''' PerformCheck splices them into MinimumDrillRegions commands.
    ''' </summary>
    Dim strEdgeToEdgeClearance_Requirement_Outer As String = ""
    Dim strEdgeToEdgeClearance_Requirement_Inner As String = ""
    Dim dblEdgetoEdgeClearance_Requirement As Double = 0
    Dim dblEdgetoEdgeClearance_Requirement_Outer As Double = 0
    Dim dblEdgetoEdgeClearance_Requirement_Inner As Double = 0

    Dim strEdgeToEdgePad_Requirement As String = ""
    Dim strEdgeToEdgePad_Requirement_Outer As String = ""
    Dim strEdgeToEdgePad_Requirement_Inner As String = ""
    Dim dblEdgeToEdgePad_Requirement As Double = 0
    Dim dblEdgeToEdgePad_Requirement_Outer As Double = 0
    Dim dblEdgeToEdgePad_Requirement_Inner As Double = 0

    ''' <summary>
    ''' Layer last isolated by ShowError, so consecutive markers on the same layer skip repeating
    ''' SetLayerVisibility.
    ''' </summary>
    Dim strErrorLayerNumber As String = ""

    Dim m_AutoCorrectDrillVoids As String = ""

    ''' <summary>
    ''' "Name = Value" lines from GetDrillRoutSpecs.
    ''' </summary>
    Dim cstrDrillRoutSpecs As New Collection(Of String)
    ''' <summary>
    ''' Only assigned when their key appears in the specs, so a missing key leaves the value from a
    ''' previous check in place.
    ''' </summary>
    Dim blnContainsPlatedThroughHoles As Boolean = False
    Dim blnContainsNonPlatedThroughHoles As Boolean = False

    ''' <summary>
    ''' Tag written into every MinimumDrillRegions reply line. GetDrillVoids,
    ''' CreateErrorMarkerCollection and ShowNextError also reuse it as scratch.
    ''' </summary>
    Dim strLayerType As String = ""
    ''' <summary>
    ''' Accumulates reply lines across all outer and inner requests of one check; PerformCheck
    ''' clears it before the first request.
    ''' </summary>
    Dim cstrDrillRegions As New Collection(Of String)

#Region "Event Handlers"
    ''' <summary>
    ''' Both buttons share one handler and both radio buttons share another, each dispatching on the
    ''' control Name. Because AddHandler stacks handlers, running this a second time would fire each
    ''' handler twice, which is why blnMeLoadedAlready guards it.
    ''' </summary>
    Private Sub AddEventHandlers()

        AddHandler btnReCheck.Click, AddressOf btnButton_Check
        AddHandler btnShowNext.Click, AddressOf btnButton_Check

        AddHandler optAutoCorrectYes.CheckedChanged, AddressOf optRadioButton_CheckedChanged
        AddHandler optAutoCorrectNo.CheckedChanged, AddressOf optRadioButton_CheckedChanged

    End Sub

    ''' <summary>
    ''' Routes by control Name, so renaming a button in the designer silently disables its action.
    ''' </summary>
    Private Sub btnButton_Check(ByVal sender As System.Object, ByVal ea As System.EventArgs)

        If blnMeLoadedAlready = False Then Return

        Dim btnButton As Button
        btnButton = DirectCast(sender, Button)

        Select Case btnButton.Name

            Case "btnReCheck"

                PerformCheck()
            Case "btnShowNext"

                ShowNextError()

        End Select

    End Sub

    ''' <summary>
    ''' CheckedChanged fires both for the option being cleared and for the option being set. The
    ''' early return means only the newly selected option writes AutoCorrectDrillVoids.
    ''' </summary>
    Private Sub optRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal ea As System.EventArgs)

        Dim optRadioButton As RadioButton = DirectCast(sender, RadioButton)

        If optRadioButton.Checked = False Then Return

        Select Case optRadioButton.Name
            Case "optAutoCorrectYes"
                SetEZPCBQuoteProperty("AutoCorrectDrillVoids", "Yes")
            Case "optAutoCorrectNo"
                SetEZPCBQuoteProperty("AutoCorrectDrillVoids", "No")
        End Select

    End Sub

#End Region

#Region "DFM Subs and Functions"

    ''' <summary>
    ''' Expects "Name, Value", e.g. "AutoCorrectDrillVoids, Yes", which splits into two parts giving
    ''' "AutoCorrectDrillVoids" and "Yes". When there are more than two parts, the value is taken as
    ''' the text from the first comma onward.
    ''' </summary>
    Friend Overrides Sub AssignDFMProperty(ByVal strValue As String)
        'Extract property assignments.
        astrNextParts = strValue.Split(New Char() {","c})
        strPropertyToAssign = astrNextParts(0).Trim
        If astrNextParts.GetUpperBound(0) = 1 Then
            strPropertyValueToAssign = astrNextParts(1).Trim
        Else
            strPropertyValueToAssign = strValue.Substring(strValue.IndexOf(","c))
        End If

        Select Case strPropertyToAssign

            ' Checking a radio button raises CheckedChanged. Once AddEventHandlers has run, that
            ' handler pushes the same Yes or No back through SetEZPCBQuoteProperty.
            Case "AutoCorrectDrillVoids"
                m_AutoCorrectDrillVoids = strPropertyValueToAssign
                Select Case m_AutoCorrectDrillVoids
                    Case "Yes"
                        optAutoCorrectYes.Checked = True
                    Case "No"
                        optAutoCorrectNo.Checked = True
                    ' Any other value leaves both radio buttons as they were.
                    Case Else
                        MessageBox.Show("Additional cases need to be handled in SCQT_Drill_Voids; ExtractFromSetDFMProperty;", "Alert to programmer!", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Select

            Case Else
                MessageBox.Show("An error was encountered while trying to read ""AutoCorrectDrillVoids"".", "Could not read property", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select

    End Sub

    Private Sub CMST_Drill_Voids_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


    End Sub

    ''' <summary>
    ''' strControlText is not read. Each call re-enables the Back and Float buttons, but handlers
    ''' are attached only on the first call.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)

        If blnMeLoadedAlready = False Then
            AddEventHandlers()
            blnMeLoadedAlready = True
        End If

        SetEZPCBQuoteProperty("BackButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Enabled")


    End Sub

    ''' <summary>
    ''' CheckResults later compares StopAfter with DFMTitle to decide whether an Auto run may
    ''' advance past this step.
    ''' </summary>
    Public Overrides Sub StartDFMStep(strAutoOrManual As String, strStopAfter As String, strDFMTitle As String)

        AutoOrManual = strAutoOrManual
        StopAfter = strStopAfter
        DFMTitle = strDFMTitle

        PerformCheck()

    End Sub

    Private Sub PerformCheck()

        Dim strDrillLayerNumber As String = ""
        Dim strLayersToCheck As String = ""

        ' Both requests must come first: GetLayerNumberOf needs cstrLayerNames, and
        ' AssignDFMParameters compares against strVMEZUnits.
        WF_DFMResults("No", "GetF10LayerNames")
        WF_DFMResults("No", "GetUnits")

        AssignDFMParameters()

        'Get Drill and Rout Specs.
        If cstrDrillRoutSpecs.Count <> 0 Then cstrDrillRoutSpecs.Clear()
        ' Each spec line is split on "=" and trimmed, so "ContainsPlatedThroughHoles = True" sets
        ' the plated flag; any other value sets it False.
        cstrDrillRoutSpecs = GetDrillRoutSpecs()
        For Each strNext In cstrDrillRoutSpecs
            astrNextParts = strNext.Split(New Char() {"="c})
            Select Case astrNextParts(0).Trim
                Case "ContainsPlatedThroughHoles"
                    If astrNextParts(1).Trim = "True" Then blnContainsPlatedThroughHoles = True _
                    Else blnContainsPlatedThroughHoles = False
                Case "ContainsNonPlatedThroughHoles"
                    If astrNextParts(1).Trim = "True" Then blnContainsNonPlatedThroughHoles = True _
                    Else blnContainsNonPlatedThroughHoles = False
            End Select
        Next

        'Clear Drill Regions
        If cstrDrillRegions.Count <> 0 Then cstrDrillRegions.Clear()

        ' The outer pass uses the _Outer rule strings and the inner pass the _Inner ones; both
        ' append to the same cstrDrillRegions.
        strLayersToCheck = DetermineLayersToCheck("Outer")
        strDrillLayerNumber = ""

        ' strLayerType is set before the request because ProcessDFMResults stamps it onto each
        ' reply line. That stamp is the only thing GetDrillVoids later filters by.
        If blnContainsPlatedThroughHoles Then
            strLayerType = "PlatedDrills"
            strDrillLayerNumber = GetLayerNumberOf("PlatedDrills", cstrLayerNames)
            ' Makes only the copper layers under test and the drill layer visible; the region
            ' query then receives the drill layer, clearance, pad value and the same layer list.
            WF_DFMResults("", "SetLayerVisibility, Only, " & strLayersToCheck & ", " & strDrillLayerNumber)
            WF_DFMResults("No", "MinimumDrillRegions, " & strDrillLayerNumber & ", " & strEdgeToEdgeClearance_Requirement_Outer & ", " & strEdgeToEdgePad_Requirement_Outer & ", " & strLayersToCheck)
        End If
        If blnContainsNonPlatedThroughHoles Then
            strLayerType = "NonPlatedDrills"
            strDrillLayerNumber = GetLayerNumberOf("NonPlatedDrills", cstrLayerNames)
            WF_DFMResults("", "SetLayerVisibility, Only, " & strLayersToCheck & ", " & strDrillLayerNumber)
            WF_DFMResults("No", "MinimumDrillRegions, " & strDrillLayerNumber & ", " & strEdgeToEdgeClearance_Requirement_Outer & ", " & strEdgeToEdgePad_Requirement_Outer & ", " & strLayersToCheck)
        End If

        strLayersToCheck = DetermineLayersToCheck("Inner")
        ' An empty list means a one- or two-layer spec, or no inner copper, so the inner pass is
        ' skipped.
        If strLayersToCheck = "" Then GoTo CheckResults

        If blnContainsPlatedThroughHoles Then
            strLayerType = "PlatedDrills"
            strDrillLayerNumber = GetLayerNumberOf("PlatedDrills", cstrLayerNames)
            WF_DFMResults("", "SetLayerVisibility, Only, " & strLayersToCheck & ", " & strDrillLayerNumber)
            WF_DFMResults("No", "MinimumDrillRegions, " & strDrillLayerNumber & ", " & strEdgeToEdgeClearance_Requirement_Inner & ", " & strEdgeToEdgePad_Requirement_Inner & ", " & strLayersToCheck)
        End If

        If blnContainsNonPlatedThroughHoles Then
            strLayerType = "NonPlatedDrills"
            strDrillLayerNumber = GetLayerNumberOf("NonPlatedDrills", cstrLayerNames)
            WF_DFMResults("", "SetLayerVisibility, Only, " & strLayersToCheck & ", " & strDrillLayerNumber)
            WF_DFMResults("No", "MinimumDrillRegions, " & strDrillLayerNumber & ", " & strEdgeToEdgeClearance_Requirement_Inner & ", " & strEdgeToEdgePad_Requirement_Inner & ", " & strLayersToCheck)
        End If

CheckResults:
        ' Runs after every region request has been issued, so it sees cstrDrillRegions for both
        ' passes and both drill types.
        CheckResults()


        WF_DFMResults("Yes", "")

    End Sub

    ''' <summary>
    ''' Resets the detail labels to "N/A" and reports the corrected count, using the singular only
    ''' for "1": "1 Error Corrected", but "3 Errors Corrected".
    ''' </summary>
    Private Sub InitializeLabels(ByVal strNumberOfErrorsCorrected As String)

        lblToolCode.Text = "N/A"
        lblLayerNumber.Text = "N/A"

        If strNumberOfErrorsCorrected = "1" Then
            lblRemainingErrors.Text = strNumberOfErrorsCorrected & " Error Corrected"
        Else
            lblRemainingErrors.Text = strNumberOfErrorsCorrected & " Errors Corrected"
        End If

        lblHD.Text = "N/A"
        lblXCoordinate.Text = "N/A"
        lblYCoordinate.Text = "N/A"

    End Sub

    ''' <summary>
    ''' Returns a ", "-joined list of layer numbers, or "" when none apply, and overwrites the
    ''' strLayerName and strLayerNumber fields as a side effect. Outer gives top only, bottom only,
    ''' or top then bottom; any unlisted spec is treated as multilayer. Inner applies only to
    ''' unlisted specs, looking up layers named "2" through "N-1". For example, 4 board layers look
    ''' up "2" and "3"; with 2 layers the loop never runs and the result is "".
    ''' </summary>
    Private Function DetermineLayersToCheck(ByVal strInnerOrOuter As String) As String

        Dim strCheckThese As String = ""
        Dim strSelectedSpec As String = GetSelectedSpec()

        Select Case strInnerOrOuter

            Case "Outer"

                Select Case strSelectedSpec

                    Case "1LayerCopperOnTopWithoutMask", "1LayerCopperOnTopWithMask"

                        strLayerName = "TopCopper"
                        strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                        strCheckThese = strLayerNumber

                    Case "1LayerCopperOnBottomWithoutMask", "1LayerCopperOnBottomWithMask"

                        strLayerName = "BottomCopper"
                        strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                        strCheckThese = strLayerNumber

                    Case "2LayerWithoutMask", "2LayerWithMask"

                        strLayerName = "TopCopper"
                        strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                        strCheckThese = strLayerNumber
                        strLayerName = "BottomCopper"
                        strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                        strCheckThese = strCheckThese & ", " & strLayerNumber

                    Case Else

                        strLayerName = "TopCopper"
                        strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                        strCheckThese = strLayerNumber
                        strLayerName = "BottomCopper"
                        strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                        strCheckThese = strCheckThese & ", " & strLayerNumber

                End Select

            Case "Inner"

                Select Case strSelectedSpec
                    Case "1LayerCopperOnTopWithoutMask", "1LayerCopperOnTopWithMask"

                        'NA

                    Case "1LayerCopperOnBottomWithoutMask", "1LayerCopperOnBottomWithMask"

                        'NA

                    Case "2LayerWithoutMask", "2LayerWithMask"

                        'NA

                    Case Else

                        intNumberOfBoardLayers = GetNumberOfBoardLayers()
                        For intLoop = 2 To intNumberOfBoardLayers - 1
                            strLayerName = intLoop.ToString
                            strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                            If strCheckThese = "" Then
                                strCheckThese = strLayerNumber
                            Else
                                strCheckThese = strCheckThese & ", " & strLayerNumber
                            End If
                        Next

                End Select

        End Select

        Return strCheckThese

    End Function

    ''' <summary>
    ''' The function name is the text before the first comma of the request, so
    ''' "MinimumDrillRegions, 5, 0.010000, ..." is handled as "MinimumDrillRegions".
    ''' </summary>
    Public Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)

        Dim strFunctionName As String = ""
        Dim astrFunctionParts() As String
        If DoDFM_EventArgument.IndexOf(","c) <> -1 Then
            astrFunctionParts = DoDFM_EventArgument.Split(New Char() {","c})
            strFunctionName = astrFunctionParts(0).Trim
        Else
            strFunctionName = DoDFM_EventArgument
        End If

        'Process DFM Results here.
        Select Case strFunctionName

            Case "GetF10LayerNames"

                ' Replaces the layer-name list outright rather than merging into it.
                If cstrLayerNames.Count <> 0 Then cstrLayerNames.Clear()
                cstrLayerNames = ReadDFMResultsFile(strReturnedFromVMEZQ)
                WF_DFMResults("Yes", "")

            Case "GetUnits"

                Dim strUnits As New Collection(Of String)

                strUnits = ReadDFMResultsFile(strReturnedFromVMEZQ)

                ' Only the first reply line is read, and "inch" is rewritten to "in" so it matches
                ' the "in" case used when sizing pads.
                strVMEZUnits = strUnits(0).Trim()

                Select Case strVMEZUnits
                    Case Is = "inch"
                        strVMEZUnits = "in"
                End Select

            ' Appends rather than replaces, so regions from every pass accumulate. Each line is
            ' prefixed "<strLayerType> | ".
            Case "MinimumDrillRegions"

                If cstrDFMResults.Count <> 0 Then cstrDFMResults.Clear()
                cstrDFMResults = ReadDFMResultsFile(strReturnedFromVMEZQ)

                For Each strNext In cstrDFMResults
                    cstrDrillRegions.Add(strLayerType & " | " & strNext)
                Next

            ' Closes out the pad insertion request sent by InsertPadsInCopperVoids.
            Case "InsertElements"

                WF_DFMResults("Yes", "")

        End Select

    End Sub

    ''' <summary>
    ''' Review runs only set the counts. Interactive runs either insert pads, automatically or after
    ''' a Yes/No prompt, or load markers for stepping. The no-void and no-region paths both report
    ''' zero errors, clear markers and may advance.
    ''' </summary>
    Private Sub CheckResults()

        ' A review run only sets DFMStatus and the counts. It never shows a dialog, inserts pads or loads
        ' markers.
        If blnRunningDFMReview Then

            If cstrDrillRegions.Count <> 0 Then

                ' Only CVD entries tagged PlatedDrills count, even though NonPlatedDrills regions
                ' may also have been collected.
                cstrDrillVoids = GetDrillVoids(cstrDrillRegions, "PlatedDrills")

                If cstrDrillVoids.Count <> 0 Then
                    DFMStatus = "Error"
                    ErrorQty = cstrDrillVoids.Count
                    WarningQty = 0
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

            WF_DFMResults("Yes", "")

            Exit Sub

        End If

        If cstrDrillRegions.Count <> 0 Then

            If cstrDrillVoids.Count <> 0 Then cstrDrillVoids.Clear()

            cstrDrillVoids = GetDrillVoids(cstrDrillRegions, "PlatedDrills")

            If cstrDrillVoids.Count <> 0 Then

                ' With auto-correct selected, pads are inserted without asking and the step is
                ' reported as passed.
                If optAutoCorrectYes.Checked = True Then

                    'OK to add pads.
                    InsertPadsInCopperVoids(cstrDrillVoids)

                    'Enable and Disable buttons.
                    btnShowNext.Enabled = False
                    DFMStatus = "OK"
                    SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")

                    'Determine if we should advance to the next check.
                    If AutoOrManual = "Auto" Then
                        If StopAfter <> DFMTitle Then
                            SetEZPCBQuoteProperty("Advance", "True")
                        End If
                    End If

                    SetEZPCBQuoteProperty("ErrorCount", "0")
                    SetEZPCBQuoteProperty("WarningCount", "0")
                    WF_DFMResults("No", "ShowErrors, False")

                    WF_DFMResults("Yes", "")

                    'Initialize labels.
                    InitializeLabels(cstrDrillVoids.Count.ToString)

                Else

                    'Ask to add pads.

                    ErrorQty = cstrDrillVoids.Count
                    WarningQty = 0

                    Dim strMessage As String = ""

                    ' The message is singular only for exactly one void.
                    If ErrorQty = 1 Then

                        strMessage = "One Drill Void was found in your design.  Do you want to automatically fill the void?"

                    Else

                        strMessage = ErrorQty.ToString & " Drill Voids were found in your design.  Do you want to automatically fill the voids?"

                    End If

                    Dim diagresult As DialogResult

                    diagresult = MessageBox.Show(strMessage, "One or more Drill Voids found", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                    Select Case diagresult

                        Case Windows.Forms.DialogResult.Yes

                            ' Same outcome as auto-correct, but this path also zooms to the Home
                            ' extent.
                            InsertPadsInCopperVoids(cstrDrillVoids)

                            btnShowNext.Enabled = False
                            DFMStatus = "OK"
                            SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")

                            If AutoOrManual = "Auto" Then
                                'Determine if we should advance to the next check.
                                If StopAfter <> DFMTitle Then
                                    SetEZPCBQuoteProperty("Advance", "True")
                                End If
                            End If

                            SetEZPCBQuoteProperty("ErrorCount", "0")
                            SetEZPCBQuoteProperty("WarningCount", "0")

                            'Don't show any errors.
                            WF_DFMResults("", "ShowErrors, False")

                            'Zoom in to Home extent.
                            WF_DFMResults("", "ZoomIn, Home")

                            WF_DFMResults("Yes", "")

                            'Initialize Labels.
                            InitializeLabels(cstrDrillVoids.Count.ToString)

                        Case Windows.Forms.DialogResult.No

                            'Load error markers.

                            lblRemainingErrors.Text = ErrorQty.ToString

                            SetEZPCBQuoteProperty("ErrorCount", ErrorQty.ToString)
                            SetEZPCBQuoteProperty("WarningCount", WarningQty.ToString)

                            ' Markers must be built before ShowNextError runs, because it reads
                            ' cstrLabelDetails and cstrErrorMarkers by index.
                            CreateErrorMarkerCollection()

                            ' Indices 0 to Count - 1 select every marker for the file.
                            CreateErrorMarkerFile(cstrErrorMarkers, 0, cstrErrorMarkers.Count - 1, m_strMarkerFileName)

                            WF_DFMResults("", "ShowErrors, True, ErrorMarkers.txt")

                            'End gracefully
                            WF_DFMResults("Yes", "")

                            'Enable btnShowNext
                            btnShowNext.Enabled = True

                            ' Reset to 0 so the following call moves to void 1.
                            intErrorNumber = 0
                            ShowNextError()
                    End Select


                End If

            Else

                ' Regions were found but none were plated CVD entries, which is treated exactly
                ' like finding no regions.
                btnShowNext.Enabled = False

                DFMStatus = "OK"



                SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")

                If AutoOrManual = "Auto" Then
                    'Determine if we should advance to the next check.
                    If StopAfter <> DFMTitle Then
                        SetEZPCBQuoteProperty("Advance", "True")
                    End If
                End If

                SetEZPCBQuoteProperty("ErrorCount", "0")
                SetEZPCBQuoteProperty("WarningCount", "0")

                lblRemainingErrors.Text = "No Errors Found"

                WF_DFMResults("", "ShowErrors, False")

                'Zoom in to Home extent.
                WF_DFMResults("", "ZoomIn, Home")

                WF_DFMResults("Yes", "")

            End If


        Else 'No drill regions found.

            ' No region lines came back at all, so the step passes with zero errors.
            btnShowNext.Enabled = False

            DFMStatus = "OK"


            SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")

            If AutoOrManual = "Auto" Then
                'Determine if we should advance to the next check.
                If StopAfter <> DFMTitle Then
                    SetEZPCBQuoteProperty("Advance", "True")
                End If
            End If

            SetEZPCBQuoteProperty("ErrorCount", "0")
            SetEZPCBQuoteProperty("WarningCount", "0")

            lblRemainingErrors.Text = "No Errors Found"

            WF_DFMResults("", "ShowErrors, False")

            'Zoom in to Home extent.
            WF_DFMResults("", "ZoomIn, Home")


            WF_DFMResults("Yes", "")


        End If

    End Sub

    ''' <summary>
    ''' Each input line looks like "PlatedDrills | 3, CVD, ..."; the comma split gives "PlatedDrills
    ''' | 3" first and "CVD" second. Splitting the first part on "|" recovers the tag. The local
    ''' collection shadows the field of the same name, and the strRegionType and strLayerType fields
    ''' are overwritten.
    ''' </summary>
    Private Function GetDrillVoids(ByVal cstrAllErrors As Collection(Of String), ByVal strLyrType As String) As Collection(Of String)

        Dim cstrDrillVoids As New Collection(Of String)

        For Each strNext In cstrAllErrors

            astrNextParts = strNext.Split(New Char() {","c})

            strRegionType = astrNextParts(1).Trim

            Select Case strRegionType

                Case "CVD"


                    Dim astrSubdivides() As String = astrNextParts(0).Split(New Char() {"|"c})
                    strLayerType = astrSubdivides(0).Trim

                    If strLayerType = strLyrType Then
                        cstrDrillVoids.Add(strNext)
                    End If

                Case Else

                    'Skip it, not a drill void error.

            End Select

        Next

        Return cstrDrillVoids

    End Function

    ''' <summary>
    ''' Turning commas into pipes makes one split yield tag, layer number, region type, tool code,
    ''' index 4, hole diameter, X and Y. Index 4 is not given its own field. The marker and label
    ''' collections are rebuilt in cstrDrillVoids order and then handed to the base-class
    ''' ErrorMarkers and LabelDetails.
    ''' </summary>
    Friend Overrides Sub CreateErrorMarkerCollection()

        If cstrErrorMarkers.Count <> 0 Then cstrErrorMarkers.Clear()
        If cstrLabelDetails.Count <> 0 Then cstrLabelDetails.Clear()

        For Each strNext In cstrDrillVoids

            strNext = strNext.Replace(","c, "|"c)

            astrNextParts = strNext.Split(New Char() {"|"c})
            strLayerType = astrNextParts(0).Trim
            strLayerNumber = astrNextParts(1).Trim
            strRegionType = astrNextParts(2).Trim
            strToolCode = astrNextParts(3).Trim
            strHoleDiameter = astrNextParts(5).Trim
            strX = astrNextParts(6).Trim
            strY = astrNextParts(7).Trim

            ' Pipe-delimited so ShowError can find the layer number at index 1 and later turn the
            ' pipes back into commas to form a ShowNextError command.
            strErrorMarkerBody = "ShowNextError| " & strLayerNumber & "| Position| " & strX & "| " & strY & "| "
            strErrorMarkerMessage = "A Drill Void violation was found at " & vbCrLf & "(X = " & strX & ", Y = " & strY & ")."

            cstrErrorMarkers.Add(strErrorMarkerBody & strErrorMarkerMessage)

            ' These display names are the exact strings ShowNextError matches to pick the drill
            ' layer; changing one here breaks that lookup.
            Select Case strLayerType
                Case Is = "PlatedDrills"
                    strLayerType = "Plated Drills"
                Case Is = "NonPlatedDrills"
                    strLayerType = "NonPlated Drills"
            End Select

            ' Rebuilt with the display name in place of the tag, keeping field positions so
            ' ShowNextError can read index 1 for the layer and 5–7 for the hole and position.
            strNext = strLayerType
            For i As Integer = 1 To astrNextParts.GetUpperBound(0)
                strNext = strNext & "| " & astrNextParts(i)
            Next

            cstrLabelDetails.Add(strNext & "| " & strErrorMarkerMessage)

        Next

        ErrorMarkers = cstrErrorMarkers
        LabelDetails = cstrLabelDetails

    End Sub

    ''' <summary>
    ''' Each pad is the hole diameter plus one mil in the board units: 0.001 in, 1 mils, 0.00254 cm
    ''' or 0.0254 mm, with no addition for any other unit. For example, hole "0.0320" in inches
    ''' becomes "0.033", giving "Pad, True, 0.033, X1.2, Y0.5, 3". All commands go into one file,
    ''' which InsertElements then names.
    ''' </summary>
    Private Sub InsertPadsInCopperVoids(ByVal cstrCopperVoids As Collection(Of String))

        'Drill Voids are identified as Copper Regions
        ' that have the same location as a Drilled Hole.

        'We will add pads of equivalent size TO the voids.


        'First Write pads of equivalent size to a file.
        Dim strPadFileName As String = TempDirectory & "\CopperVoidPads.txt"
        Dim cstrPadsForInsert As New Collection(Of String)
        Dim strPadDia As String = ""
        Dim dblPadDia As Double = 0
        Dim strPadCommand As String = ""

        For Each strNext In cstrCopperVoids

            strNext = strNext.Replace(","c, "|"c)

            astrNextParts = strNext.Split(New Char() {"|"c})

            'Get Layer number.
            strLayerNumber = astrNextParts(1).Trim

            'Get Hole Diameter
            strHoleDiameter = astrNextParts(5).Trim

            'Get X, Y Coordinate
            strX = "X" & astrNextParts(6).Trim
            strY = "Y" & astrNextParts(7).Trim

            Try
                dblPadDia = c2dbl(strHoleDiameter, ciUS)

                Select Case strVMEZUnits
                    Case Is = "in"
                        dblPadDia = dblPadDia + 0.001
                    Case Is = "mils"
                        dblPadDia = dblPadDia + 1
                    Case Is = "cm"
                        dblPadDia = dblPadDia + 0.00254
                    Case Is = "mm"
                        dblPadDia = dblPadDia + 0.0254
                End Select

                strPadDia = dblPadDia.ToString("#####0.000###", ciUS)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

            strPadCommand = "Pad, True, " & strPadDia & ", " & strX & ", " & strY & ", " & strLayerNumber
            cstrPadsForInsert.Add(strPadCommand)

        Next

        ' The status text starts with the number of pads written.
        SetEZPCBQuoteProperty("Status Text", cstrPadsForInsert.Count.ToString & " copper voids corrected on ")

        'Check if new file exists.  If so delete it.
        If File.Exists(strPadFileName) Then
            Try
                File.Delete(strPadFileName)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If

        'Create new Pad File.
        Dim sw As New StreamWriter(strPadFileName)

        For Each strNext In cstrPadsForInsert
            sw.WriteLine(strNext)
        Next

        sw.Close()

        ' The reply arrives in ProcessDFMResults under the InsertElements case.
        WF_DFMResults("No", "InsertElements, " & strPadFileName)

    End Sub

    ''' <summary>
    ''' Cycles through the voids 1-based and wraps after the last: with 3 voids the index goes 0→1,
    ''' 1→2, 2→3, then 3→1. Then it fills the labels, shows the marker and turns on the matching
    ''' drill layer.
    ''' </summary>
    Private Sub ShowNextError()

        If intErrorNumber < cstrDrillVoids.Count Then
            intErrorNumber += 1
        Else
            intErrorNumber = 1
        End If

        'Put Label values in place.
        Dim strSelectedLabelDetails As String = cstrLabelDetails(intErrorNumber - 1)

        Dim astrLabels() As String = strSelectedLabelDetails.Split(New Char() {"|"c})

        strLayerType = astrLabels(0).Trim
        strLayerNumber = astrLabels(1).Trim
        strRegionType = astrLabels(2).Trim
        strToolCode = astrLabels(3).Trim
        strHoleDiameter = astrLabels(5).Trim
        strX = astrLabels(6).Trim
        strY = astrLabels(7).Trim

        Dim strPlotThisLayer As String = ""

        lblToolCode.Text = strToolCode
        lblLayerNumber.Text = strLayerNumber
        lblHD.Text = strHoleDiameter
        lblXCoordinate.Text = strX
        lblYCoordinate.Text = strY
        lblRemainingErrors.Text = intErrorNumber & " of " & cstrDrillVoids.Count

        ShowError(cstrErrorMarkers, intErrorNumber)

        strPlotThisLayer = ""

        Select Case strLayerType

            Case Is = "Plated Drills"
                strPlotThisLayer = GetLayerNumberOf("PlatedDrills", cstrLayerNames)

            Case Is = "NonPlated Drills"
                strPlotThisLayer = GetLayerNumberOf("NonPlatedDrills", cstrLayerNames)

            Case Else

        End Select

        ' An unrecognised layer type leaves the layer number empty in this request.
        WF_DFMResults("", "SetLayerVisibility, On, " & strPlotThisLayer)

    End Sub

    ''' <summary>
    ''' intErrorNumber is 1-based. Layer visibility is reset only when the marker's layer differs
    ''' from strErrorLayerNumber, and it pairs that layer with the layer named "Drill". The marker's
    ''' pipes then become commas, so "ShowNextError| 3| Position| ..." is sent as "ShowNextError, 3,
    ''' Position, ...". The result is "OK", or "Error" after an exception is reported.
    ''' </summary>
    Friend Overrides Function ShowError(ByVal cstrErrorMarkers As System.Collections.ObjectModel.Collection(Of String), ByVal intErrorNumber As Integer) As String

        'Define how errors are shown.
        'Each control in the Support Tools section that checks for element intersection
        'should have a variation of this function included in this file.
        Dim strErrorMarker As String = cstrErrorMarkers(intErrorNumber - 1)
        Dim astrErrorComponents() As String = strErrorMarker.Split(New Char() {"|"c})

        'Only change layer visibility if the layer changes.
        If astrErrorComponents(1).Trim <> strErrorLayerNumber Then

            'Set layer visibility appropriately.
            strErrorLayerNumber = astrErrorComponents(1).Trim
            Dim strDrillLayerNumber As String = GetLayerNumberOf("Drill", cstrLayerNames)
            WF_DFMResults("No", "SetLayerVisibility, Only, " & strErrorLayerNumber & ", " & strDrillLayerNumber)

        End If

        Try

            strErrorMarker = strErrorMarker.Replace("|"c, ","c)
            WF_DFMResults("No", strErrorMarker)
            WF_DFMResults("Yes", "")

            Return "OK"

        Catch ex As Exception

            MessageBox.Show(ex.Message, "Error occured while trying to ""Show Next Error""", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return "Error"

        End Try

    End Function

    ''' <summary>
    ''' Rule strings like "0.010 in" are cut at the first space, parsed with the rule-set culture,
    ''' and converted when the rule-set units differ from strVMEZUnits. They are then formatted with
    ''' ciUS as "##0.000###", with three to six decimals, so 0.01 becomes "0.010". This must run
    ''' after GetUnits so the comparison uses the board units.
    ''' </summary>
    Private Sub AssignDFMParameters()

        'Get Edge-to-Edge Clearance Requirement.
        ' Assign to strEdgeToEdgeClearance_Requirement
        strEdgeToEdgeClearance_Requirement_Outer = MinimumDrillClearance_Outer.Substring(0, MinimumDrillClearance_Outer.IndexOf(" "c)).Trim
        strEdgeToEdgeClearance_Requirement_Inner = MinimumDrillClearance_Inner.Substring(0, MinimumDrillClearance_Inner.IndexOf(" "c)).Trim

        dblEdgetoEdgeClearance_Requirement_Outer = c2dbl(strEdgeToEdgeClearance_Requirement_Outer, m_DFMRuleSetCulture)
        dblEdgetoEdgeClearance_Requirement_Inner = c2dbl(strEdgeToEdgeClearance_Requirement_Inner, m_DFMRuleSetCulture)

        'Make sure units are correct.
        If strVMEZUnits <> m_DFMRuleSetUnits_Geometry Then
            dblEdgetoEdgeClearance_Requirement_Outer = ConvertNumber(dblEdgetoEdgeClearance_Requirement_Outer, m_DFMRuleSetUnits_Geometry, strVMEZUnits)
            dblEdgetoEdgeClearance_Requirement_Inner = ConvertNumber(dblEdgetoEdgeClearance_Requirement_Inner, m_DFMRuleSetUnits_Geometry, strVMEZUnits)
        End If

        strEdgeToEdgeClearance_Requirement_Outer = dblEdgetoEdgeClearance_Requirement_Outer.ToString("##0.000###", ciUS)
        strEdgeToEdgeClearance_Requirement_Inner = dblEdgetoEdgeClearance_Requirement_Inner.ToString("##0.000###", ciUS)

        'Get Edge-to-Edge Pad Requirement.
        ' Assign to strEdgeToEdgePad_Requirement
        strEdgeToEdgePad_Requirement_Outer = MinimumDrillPad_Outer.Substring(0, MinimumDrillPad_Outer.IndexOf(" "c)).Trim
        strEdgeToEdgePad_Requirement_Inner = MinimumDrillPad_Inner.Substring(0, MinimumDrillPad_Inner.IndexOf(" "c)).Trim

        dblEdgeToEdgePad_Requirement_Outer = c2dbl(strEdgeToEdgePad_Requirement_Outer, m_DFMRuleSetCulture)
        dblEdgeToEdgePad_Requirement_Inner = c2dbl(strEdgeToEdgePad_Requirement_Inner, m_DFMRuleSetCulture)

        'Make sure units are correct.
        If strVMEZUnits <> m_DFMRuleSetUnits_Geometry Then
            dblEdgeToEdgePad_Requirement_Outer = ConvertNumber(dblEdgeToEdgePad_Requirement_Outer, m_DFMRuleSetUnits_Geometry, strVMEZUnits)
            dblEdgeToEdgePad_Requirement_Inner = ConvertNumber(dblEdgeToEdgePad_Requirement_Inner, m_DFMRuleSetUnits_Geometry, strVMEZUnits)
        End If

        strEdgeToEdgePad_Requirement_Outer = dblEdgeToEdgePad_Requirement_Outer.ToString("##0.000###", ciUS)
        strEdgeToEdgePad_Requirement_Inner = dblEdgeToEdgePad_Requirement_Inner.ToString("##0.000###", ciUS)

    End Sub

    ''' <summary>
    ''' Loads the control first if needed, then returns DFMStatus, ErrorQty and WarningQty, in that
    ''' order. The counts come from the review branch of CheckResults only when blnRunningDFMReview
    ''' is set, which this method does not set itself.
    ''' </summary>
    Public Overrides Function RunDFMReview() As Collection(Of String)

        If blnMeLoadedAlready = False Then
            LoadDFMControlFromFormReport("")
        End If

        Dim cstrReturnValues As New Collection(Of String)

        Me.Cursor = Cursors.WaitCursor

        PerformCheck()

        Me.Cursor = Cursors.Arrow

        cstrReturnValues.Add(DFMStatus)
        cstrReturnValues.Add(ErrorQty.ToString)
        cstrReturnValues.Add(WarningQty.ToString)

        Return cstrReturnValues

    End Function

    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)

    End Sub

    Private Sub lblHD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblHD.Click

    End Sub
#End Region

End Class
