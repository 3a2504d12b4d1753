' Checks copper trace widths on a board layout against width thresholds for the selected copper
' weight, and presents the failures as errors and warnings grouped by cost type. PerformCheck
' gathers layer names, units and measured segments through WF_DFMResults; ProcessDFMResults stores
' the replies in class fields. It then either checks all copper layers against one threshold set
' or, for an Outer|Inner weight pair, checks outer and inner layers with their own highest-cost
' thresholds. CreateErrorMarkerCollection merges the per-cost markers and label details highest
' cost first, and EvaluateResults, ShowNextError and DetermineDFMStatus view them through index
' ranges. Many scratch fields are shared and overwritten, so call order matters.
Imports System.Collections.ObjectModel

Public Class CMST_Minimum_Trace_Width
    Inherits TeldeVan.DFMControls.DFMUserControl

    ''' <summary>
    ''' Accumulates the raw result lines of the outer-layer request and then the inner-layer request
    ''' when outer and inner copper weights differ. It is cleared at the start of each such run, so
    ''' results never carry over between runs.
    ''' </summary>
    Private cstrMTWResults As New Collection(Of String)
    Private strInnerOrOuter As String = ""
    ''' <summary>
    ''' Copper weight text as returned by GetCopperWeight. A '|' in it selects the separate
    ''' outer/inner check in PerformCheck.
    ''' </summary>
    Private strSelectedCopperWeight As String = ""
    ''' <summary>
    ''' Outer and inner weights parsed from an 'Outer A B|Inner C D' style value; each holds the
    ''' second and third space-separated words, here 'A B' and 'C D'. PerformCheck resets both to
    ''' empty on every run, and EvaluateResults treats an empty outer weight as the single-weight
    ''' mode.
    ''' </summary>
    Private strSelectedCopperWeight_Outer As String = ""
    Private strSelectedCopperWeight_Inner As String = ""
    ''' <summary>
    ''' When True, optRB_CheckedChanged ignores cost radio-button changes.
    ''' </summary>
    Private blnDontRespondToRadioButtonChanges As Boolean = False
    ''' <summary>
    ''' Set once LoadDFMControlFromFormReport has done its one-time setup, so repeated calls to that
    ''' loader attach the event handlers only once.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' Layer names from the GetF10LayerNames reply. GetLayerNumberOf and GetLayerNameOf translate
    ''' between names such as TopCopper and the layer numbers used in requests and results.
    ''' </summary>
    Private cstrLayerNames As New Collection(Of String)
    ''' <summary>
    ''' Lines of the latest MinimumTraceWidth reply, replaced on every reply. The separate outer and
    ''' inner checks copy it out before the next request overwrites it.
    ''' </summary>
    Private cstrDFMResults As New Collection(Of String)
    ''' <summary>
    ''' One-based position in cstrLabelDetails of the entry currently shown by ShowNextError.
    ''' EvaluateResults sets it to 0 when it finds a range, so the next call starts at the first
    ''' entry of that range.
    ''' </summary>
    Private intErrorNumber As Integer = 0
    ''' <summary>
    ''' All error markers followed by all warning markers, each group ordered highest, medium,
    ''' lowest cost, as built by CreateErrorMarkerCollection.
    ''' </summary>
    Private cstrErrorMarkers As New Collection(Of String)
    ''' <summary>
    ''' Scratch values for the marker being built: the body carries the layer number and bare
    ''' coordinates, and the message carries the readable text with units.
    ''' </summary>
    Private strErrorMarkerBody As String = ""
    Private strErrorMarkerMessage As String = ""
    ''' <summary>
    ''' Merged label details, highest cost first. ShowNextError indexes it with intErrorNumber - 1.
    ''' </summary>
    Private cstrLabelDetails As New Collection(Of String)
    ''' <summary>
    ''' Label details per cost type, each entry '|'-separated: 0 cost type, 1 layer number, 2 layer
    ''' name, 3 to 6 X1, Y1, X2, Y2 with units, 7 measured width with units, 8 error margin, 9
    ''' requirement, 10 message. ShowNextError and RecalculateErrorMargins read these positions, so
    ''' the order must stay fixed. Error and warning details share these collections, with errors
    ''' added first.
    ''' </summary>
    Private cstrLabelDetails_LowestCost As New Collection(Of String)
    Private cstrLabelDetails_MediumCost As New Collection(Of String)
    Private cstrLabelDetails_HighestCost As New Collection(Of String)
    ''' <summary>
    ''' Error and warning lines extracted from the latest results by GetErrorCollection and
    ''' GetWarningCollection. Their combined count decides whether EvaluateResults looks for a range
    ''' to show.
    ''' </summary>
    Private cstrErrors As New Collection(Of String)
    Private cstrWarnings As New Collection(Of String)
    ''' <summary>
    ''' Marker strings per cost type in the form 'ShowNextError| layer| Arrow| X1| Y1| X2| Y2|
    ''' message'. DetermineDFMStatus reads the layer number from position 1 of each.
    ''' </summary>
    Private cstrErrors_LowestCost As New Collection(Of String)
    Private cstrErrors_MediumCost As New Collection(Of String)
    Private cstrErrors_HighestCost As New Collection(Of String)
    Private cstrWarnings_LowestCost As New Collection(Of String)
    Private cstrWarnings_MediumCost As New Collection(Of String)
    Private cstrWarnings_HighestCost As New Collection(Of String)
    ''' <summary>
    ''' Threshold texts taken from the MinimumTraceWidths row for the current copper weight and cut
    ''' at the first space. They stay in rule-set units and culture.
    ''' </summary>
    Private strMTW_Requirement_LowestCost As String = ""
    Private strMTW_Requirement_MediumCost As String = ""
    Private strMTW_Requirement_HighestCost As String = ""
    ''' <summary>
    ''' Parsed thresholds in rule-set units. Zero means the cost type has no threshold, which
    ''' disables its radio button and keeps its errors and warnings from being added.
    ''' </summary>
    Private dblMTW_Requirement_LowestCost As Double = 0
    Private dblMTW_Requirement_MediumCost As Double = 0
    Private dblMTW_Requirement_HighestCost As Double = 0
    ''' <summary>
    ''' Highest-cost thresholds for the separate outer and inner checks. They are stored in VMEZ
    ''' units and converted back to rule-set units by BuildHighestCostErrorCollection; the string
    ''' forms keep the formatted VMEZ-unit value.
    ''' </summary>
    Private dblMTW_Requirement_HighestCost_Outer As Double = 0
    Private dblMTW_Requirement_HighestCost_Inner As Double = 0
    Private strMTW_Requirement_HighestCost_Outer As String = ""
    Private strMTW_Requirement_HighestCost_Inner As String = ""
    ''' <summary>
    ''' Holds 'Errors' or 'Warnings' and chooses whether DetermineStartAndEndIndex ranges over the
    ''' error part or the warning part of the merged collections.
    ''' </summary>
    Private strErrorsOrWarnings As String = ""
    ''' <summary>
    ''' Per-entry scratch values shared by many methods and overwritten on every entry or lookup;
    ''' their content between calls is whatever the last method left.
    ''' </summary>
    Private strLayerNumber As String = ""
    Private strLayerName As String = ""
    Private strX1 As String = ""
    Private strY1 As String = ""
    Private strX2 As String = ""
    Private strY2 As String = ""
    Private strMTW As String = ""
    Private strErrorMargin As String = ""
    ''' <summary>
    ''' Inclusive zero-based range into the merged collections for the current errors-or-warnings
    ''' and cost view. Both are -1 when nothing is to be shown.
    ''' </summary>
    Private intStartIndex As Integer = 0
    Private intEndIndex As Integer = 0
    ''' <summary>
    ''' Per-layer widths from the GetMinimumTraceWidth reply, rewritten by CalculateMTWValuesByLayer
    ''' into 'layer | width unit' entries that UpdateFormReport writes to the report.
    ''' </summary>
    Private cstrMinimumTraceWidthByLayer As New Collection(Of String)
    ''' <summary>
    ''' Layer and status labels created by DrawControls, kept so the next redraw can dispose them
    ''' before adding new ones.
    ''' </summary>
    Private cctlLayerLabels As New Collection(Of Control)

    ''' <summary>
    ''' Attaches the button and radio-button handlers. LoadDFMControlFromFormReport calls it only on
    ''' the first load; a second call would make every event run its handler twice.
    ''' </summary>
    Private Sub AddEventHandlers()
        AddHandler btnReCheck.Click, AddressOf btnButton_Click
        AddHandler btnShowNext.Click, AddressOf btnButton_Click
        AddHandler optErrors.CheckedChanged, AddressOf optErrorsOrWarnings_CheckedChanged
        AddHandler optWarnings.CheckedChanged, AddressOf optErrorsOrWarnings_CheckedChanged
        AddHandler optLowestCostErrors.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler optMediumCostErrors.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler optHighestCostErrors.CheckedChanged, AddressOf optRB_CheckedChanged
    End Sub

    ''' <summary>
    ''' Both buttons share this handler and are told apart by control name, so renaming a button in
    ''' the designer disconnects its action without any error.
    ''' </summary>
    Private Sub btnButton_Click(ByVal sender As Object, ByVal ea As EventArgs)

        Dim btnButton As Button = CType(sender, Button)

        Select Case btnButton.Name

            Case "btnReCheck"

                PerformCheck()

            Case "btnShowNext"

                ShowNextError()

        End Select

    End Sub

    ''' <summary>
    ''' Switching radio buttons raises CheckedChanged on the button being cleared and on the one
    ''' being set. Acting only for the checked one runs EvaluateResults once per switch.
    ''' </summary>
    Private Sub optErrorsOrWarnings_CheckedChanged(ByVal sender As Object, ByVal ea As EventArgs)

        Dim rbButton As RadioButton = CType(sender, RadioButton)

        If rbButton.Checked Then

            Select Case rbButton.Name
                Case "optErrors"

                    strErrorsOrWarnings = "Errors"

                Case "optWarnings"

                    strErrorsOrWarnings = "Warnings"

            End Select

            ' Re-evaluates with the results already stored, so switching between errors and
            ' warnings needs no new check.
            EvaluateResults()

        End If

    End Sub

    ''' <summary>
    ''' Handles the three cost radio buttons the same way as the errors/warnings pair, acting only
    ''' for the newly checked button.
    ''' </summary>
    Private Sub optRB_CheckedChanged(ByVal sender As Object, ByVal ea As EventArgs)

        If blnDontRespondToRadioButtonChanges Then Exit Sub

        Dim rbButton As RadioButton = CType(sender, RadioButton)

        If rbButton.Checked Then

            Select Case rbButton.Name

                Case "optLowestCostErrors"
                    ' SelectedCostType is set before EvaluateResults because the range, status and
                    ' counts it computes all depend on it.
                    SelectedCostType = "LowestCost"

                Case "optMediumCostErrors"
                    SelectedCostType = "MediumCost"

                Case "optHighestCostErrors"
                    SelectedCostType = "HighestCost"

            End Select

            EvaluateResults()

        End If

    End Sub

    ''' <summary>
    ''' Passes the clicked label to PerformLabelClick for highlighting.
    ''' </summary>
    Private Sub lblLabel_Click(ByVal sender As Object, ByVal ea As EventArgs)

        Dim lbl As Label = CType(sender, Label)

        PerformLabelClick(lbl)

    End Sub

    Private Sub SCQT_Minimum_Trace_Width_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Does the first-load setup once, and re-enables the Back and Float buttons on every call.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)

        If blnMeLoadedAlready Then

        Else

            ' Handlers are attached before the radio button is checked. Checking it therefore
            ' fires optRB_CheckedChanged, which sets SelectedCostType and runs EvaluateResults at
            ' once.
            AddEventHandlers()

            'MTW Report
            optHighestCostErrors.Checked = True
            ' If the highest-cost button was already checked, no event fires, so the cost type is
            ' set directly here to guarantee a known starting value.
            If SelectedCostType <> "HighestCost" Then
                SelectedCostType = "HighestCost"
            End If


            blnMeLoadedAlready = True

        End If

        ' Back and Float are enabled on every call, not only on the first load.
        SetEZPCBQuoteProperty("BackButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Enabled")


    End Sub

    ''' <summary>
    ''' Stores the run mode, stop step and title, which EvaluateResults reads to decide whether to
    ''' advance automatically, then runs the check.
    ''' </summary>
    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)

        Me.AutoOrManual = strAutoOrManual
        Me.StopAfter = strStopAfter
        Me.DFMTitle = strDFMTitle

        PerformCheck()

    End Sub

    ''' <summary>
    ''' Runs the whole check: it fetches layer names and units, redraws the layer status labels and
    ''' looks up thresholds, then follows one of two paths. With a single copper weight it checks
    ''' every copper layer against one threshold set and splits errors and warnings by cost. With an
    ''' outer/inner pair it hands off to ProcessMTW_InnerAndOuterLayersDifferently. Both paths end
    ''' with CreateErrorMarkerCollection and EvaluateResults.
    ''' </summary>
    Private Sub PerformCheck()

        Dim dblMTWReqValue_Temp As Double = 0
        Dim strMTWReqValue_Temp As String = ""
        Dim strLayersToCheck As String = ""

        ' When handlers are attached and optErrors was not already checked, checking it fires its
        ' handler, which sets 'Errors' and evaluates. The second test covers the case where no
        ' event fired, so strErrorsOrWarnings is never empty below.
        If strErrorsOrWarnings = "" Then
            optErrors.Checked = True
        End If

        'VMEZ DFM Results File Processing for Error Markers
        If strErrorsOrWarnings = "" Then
            strErrorsOrWarnings = "Errors"
        End If

        ' Counts are cleared first so that a failure later in the run does not leave totals from
        ' the previous board.
        ErrorQty = 0
        WarningQty = 0

        ' Stays disabled until EvaluateResults finds a non-empty range.
        btnShowNext.Enabled = False

        'Get the Names of the Layers
        WF_DFMResults("No", "GetF10LayerNames")

        'Get the Units from VMEZ
        WF_DFMResults("", "GetUnits")

        'Now, look at the number of layers of the board, and the selected spec
        Dim strSelectedSpec As String = GetSelectedSpec()
        ' intNumberOfBoardLayers is shared with DetermineLayersToCheck and GetInnerLayerMTWErrors,
        ' which reload it themselves. Here it sizes the label grid drawn next.
        intNumberOfBoardLayers = GetNumberOfBoardLayers()

        'Initialize the error margin labels
        DrawControls(strSelectedSpec, intNumberOfBoardLayers)

        'Now, look at the selected copper weight
        strSelectedCopperWeight = GetCopperWeight()
        ' Reset on every run, so EvaluateResults sees an empty outer weight whenever this run
        ' takes the single-weight path.
        strSelectedCopperWeight_Outer = ""
        strSelectedCopperWeight_Inner = ""

        ' A value such as 'Outer A B|Inner C D' takes the separate outer/inner path.
        If strSelectedCopperWeight.Contains("|") Then

            strLayersToCheck = ""

            ' Only the first two '|' parts are read. A part that starts with Outer or Inner but
            ' has fewer than three space-separated words makes the indexing below throw.
            Dim astrSeparateLayersAndLayerGroups() As String = strSelectedCopperWeight.Split("|")
            Dim astrOuterOrInnerWeight() As String

            ' This local hides the class field of the same name for the rest of this block.
            Dim strInnerOrOuter As String

            'One, parse outer/inner first
            astrOuterOrInnerWeight = astrSeparateLayersAndLayerGroups(0).Trim.Split(" ")
            ' The side is the first word; a part starting with neither 'Outer' nor 'Inner' is
            ' ignored. Split on single spaces keeps empty entries, so 'Outer  A B' with two spaces
            ' yields ' A' rather than 'A B'.
            strInnerOrOuter = astrOuterOrInnerWeight(0).Trim

            Select Case strInnerOrOuter
                Case "Outer"
                    strSelectedCopperWeight_Outer = astrOuterOrInnerWeight(1).Trim & " " & astrOuterOrInnerWeight(2).Trim
                Case "Inner"
                    strSelectedCopperWeight_Inner = astrOuterOrInnerWeight(1).Trim & " " & astrOuterOrInnerWeight(2).Trim
            End Select

            'Two, parse out and assign the other parts
            '*** Please note 2 things:
            'Top copper has been assigned strSelectedCopperWeight_Outer, which is defined externally so code at the end of this sub can continue to work as it has
            'All inner layers have been assigned strSelectedCopperWeight_Inner
            astrOuterOrInnerWeight = astrSeparateLayersAndLayerGroups(1).Trim.Split(" ")
            ' The second part is parsed the same way, so the two parts may come in either order.
            ' If both name the same side, the second one wins and the other weight stays empty.
            strInnerOrOuter = astrOuterOrInnerWeight(0).Trim

            Select Case strInnerOrOuter
                Case "Outer"
                    strSelectedCopperWeight_Outer = astrOuterOrInnerWeight(1).Trim & " " & astrOuterOrInnerWeight(2).Trim
                Case "Inner"
                    strSelectedCopperWeight_Inner = astrOuterOrInnerWeight(1).Trim & " " & astrOuterOrInnerWeight(2).Trim
            End Select

            Dim strMTWRequirementStringFromLoad_Highest_Inner As String = ""
            Dim strMTWRequirementStringFromLoad_Highest_Outer As String = ""
            Dim strMTWRequirementStringFromLoad_Highest As String = ""

            ' Only boards with more than two layers have inner layers. The inner lookup runs first
            ' so that strMTW_Requirement_HighestCost holds the inner value while the inner label
            ' line is built.
            If intNumberOfBoardLayers > 2 Then

                AssignDFMParameters(strSelectedCopperWeight_Inner)

                strMTWRequirementStringFromLoad_Highest_Inner = " Inner Layer MTW must be >= " & Me.strMTW_Requirement_HighestCost & " " & DFMRuleSetUnits_Geometry

            End If

            ' The outer lookup runs last so the threshold fields hold outer values for the
            ' GetMinimumTraceWidth request below. It also rewrites lblMTW_Requirement and the cost
            ' radio buttons; the later label assignment overrides that text.
            AssignDFMParameters(strSelectedCopperWeight_Outer)

            If strMTWRequirementStringFromLoad_Highest_Inner <> "" Then

                ' Outer line first, inner line after a line break. On a board of two layers or
                ' fewer, only the outer line is shown.
                strMTWRequirementStringFromLoad_Highest_Outer = "Outer Layer MTW must be >= " & Me.strMTW_Requirement_HighestCost & " " & DFMRuleSetUnits_Geometry & ControlChars.NewLine & strMTWRequirementStringFromLoad_Highest_Inner

            Else

                strMTWRequirementStringFromLoad_Highest_Outer = "Outer Layer MTW must be >= " & Me.strMTW_Requirement_HighestCost & " " & DFMRuleSetUnits_Geometry

            End If

            strMTWRequirementStringFromLoad_Highest = strMTWRequirementStringFromLoad_Highest_Outer

            'Determine what layers to show/check that have this copper weight
            strLayersToCheck = DetermineLayersToCheck()

            'Set the visibility of the appropriate layers
            If strLayersToCheck <> "" Then
                ' Restricts the visible layers to the ones being checked before measuring.
                WF_DFMResults("", "SetLayerVisibility, Only, " & strLayersToCheck)
            End If

            ' Detail labels show 'TBD' until ShowNextError fills them.
            InitializeLabels()

            'Convert to VMEZ Units
            dblMTWReqValue_Temp = c2dbl(strMTW_Requirement_HighestCost, m_DFMRuleSetCulture)
            ' The threshold is converted into VMEZ units because the request is evaluated on
            ' coordinates in those units.
            If strVMEZUnits <> DFMRuleSetUnits_Geometry Then
                dblMTWReqValue_Temp = ConvertNumber(dblMTWReqValue_Temp, DFMRuleSetUnits_Geometry, strVMEZUnits)
            End If

            ' Formatted with ciUS so the decimal separator is always a period whatever the
            ' rule-set culture. With '###.0########' a value of 0.5 becomes '.5' and 5 becomes
            ' '5.0'.
            strMTWReqValue_Temp = dblMTWReqValue_Temp.ToString("###.0########", ciUS)

            ' The reply becomes cstrMinimumTraceWidthByLayer, which is later written to the
            ' report. This request uses the outer highest-cost threshold for all checked layers.
            WF_DFMResults("No", "GetMinimumTraceWidth, " & strMTWReqValue_Temp & ", " & strLayersToCheck)

            'Inner and outer layers with different MTW restrictions are checked and evaluated separately
            ProcessMTW_InnerAndOuterLayersDifferently()

            'Display MTW Requirements of this Spec for Selected Board Cost (Inner and outer layers differ)
            lblMTW_Requirement.Text = strMTWRequirementStringFromLoad_Highest

        Else

            'Determine the Copper Weight Requirements
            AssignDFMParameters(strSelectedCopperWeight)

            'Determine what layers to show/check that have this copper weight
            strLayersToCheck = DetermineLayersToCheck()

            'Set the visibility of the appropriate layers
            If strLayersToCheck <> "" Then
                ' Same visibility and measuring steps as the outer/inner path, using the single
                ' weight's thresholds.
                WF_DFMResults("", "SetLayerVisibility, Only, " & strLayersToCheck)
            End If

            InitializeLabels()

            'Convert to VMEZ Units
            dblMTWReqValue_Temp = c2dbl(strMTW_Requirement_HighestCost, m_DFMRuleSetCulture)
            If strVMEZUnits <> DFMRuleSetUnits_Geometry Then
                dblMTWReqValue_Temp = ConvertNumber(dblMTWReqValue_Temp, DFMRuleSetUnits_Geometry, strVMEZUnits)
            End If

            strMTWReqValue_Temp = dblMTWReqValue_Temp.ToString("###.0########", ciUS)

            ' The reply fills cstrMinimumTraceWidthByLayer for the report.
            WF_DFMResults("No", "GetMinimumTraceWidth, " & strMTWReqValue_Temp & ", " & strLayersToCheck)

            'Perform Check

            Dim dblMTW_Requirement_LowestCost_Temp As Double = 0
            Dim dblMTW_Requirement_MediumCost_Temp As Double = 0
            Dim dblMTW_Requirement_HighestCost_Temp As Double = 0
            Dim strMTW_Requirement_LowestCost_Temp As String = ""
            Dim strMTW_Requirement_MediumCost_Temp As String = ""
            Dim strMTW_Requirement_HighestCost_Temp As String = ""

            ' If parsing fails, the message is shown and the _Temp strings stay empty, so the
            ' request below is sent with empty limits.
            Try
                ' The dbl fields keep rule-set units and are used later by
                ' SeparateErrorsAccordingToCost; only the _Temp copies are converted for the
                ' request.
                dblMTW_Requirement_LowestCost = c2dbl(strMTW_Requirement_LowestCost, m_DFMRuleSetCulture)
                dblMTW_Requirement_MediumCost = c2dbl(strMTW_Requirement_MediumCost, m_DFMRuleSetCulture)
                dblMTW_Requirement_HighestCost = c2dbl(strMTW_Requirement_HighestCost, m_DFMRuleSetCulture)

                ' ConvertNumber runs only when the units differ. For example, a rule set in mil
                ' measured against VMEZ in inches gets converted _Temp values, while the fields
                ' themselves stay in mil.
                If strVMEZUnits <> DFMRuleSetUnits_Geometry Then

                    dblMTW_Requirement_LowestCost_Temp = ConvertNumber(dblMTW_Requirement_LowestCost, DFMRuleSetUnits_Geometry, strVMEZUnits)
                    dblMTW_Requirement_MediumCost_Temp = ConvertNumber(dblMTW_Requirement_MediumCost, DFMRuleSetUnits_Geometry, strVMEZUnits)
                    dblMTW_Requirement_HighestCost_Temp = ConvertNumber(dblMTW_Requirement_HighestCost, DFMRuleSetUnits_Geometry, strVMEZUnits)

                    ' '##0.000###' keeps at least one integer digit and three to six decimals in
                    ' US format: 5 becomes '5.000', 0.0041 becomes '0.0041', and 1.23456789
                    ' becomes '1.234568'.
                    strMTW_Requirement_LowestCost_Temp = dblMTW_Requirement_LowestCost_Temp.ToString("##0.000###", ciUS)
                    strMTW_Requirement_MediumCost_Temp = dblMTW_Requirement_MediumCost_Temp.ToString("##0.000###", ciUS)
                    strMTW_Requirement_HighestCost_Temp = dblMTW_Requirement_HighestCost_Temp.ToString("##0.000###", ciUS)

                Else

                    dblMTW_Requirement_LowestCost_Temp = dblMTW_Requirement_LowestCost
                    dblMTW_Requirement_MediumCost_Temp = dblMTW_Requirement_MediumCost
                    dblMTW_Requirement_HighestCost_Temp = dblMTW_Requirement_HighestCost

                    strMTW_Requirement_LowestCost_Temp = dblMTW_Requirement_LowestCost.ToString("##0.000###", ciUS)
                    strMTW_Requirement_MediumCost_Temp = dblMTW_Requirement_MediumCost.ToString("##0.000###", ciUS)
                    strMTW_Requirement_HighestCost_Temp = dblMTW_Requirement_HighestCost.ToString("##0.000###", ciUS)

                End If

            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show(ex.Message)
            End Try

            'Handle Lowest and Medium Spec Cost Possibilities
            If dblMTW_Requirement_LowestCost = 0 Then
                ' When there is no lowest-cost threshold, the lower limit sent is the medium
                ' threshold. If that is also zero, it is 1.1 times the highest one: a highest
                ' value of 0.005 sends '0.0055'.
                If dblMTW_Requirement_MediumCost = 0 Then
                    strMTW_Requirement_LowestCost_Temp = (1.1 * dblMTW_Requirement_HighestCost_Temp).ToString("##0.000###", ciUS)
                Else
                    strMTW_Requirement_LowestCost_Temp = dblMTW_Requirement_MediumCost_Temp.ToString("##0.000###", ciUS)
                End If
            End If

            ' Sends the highest and lower limits with the layer list. ProcessDFMResults stores the
            ' reply lines in cstrDFMResults.
            WF_DFMResults("", "MinimumTraceWidth, " & strMTW_Requirement_HighestCost_Temp & ", " & strMTW_Requirement_LowestCost_Temp & ", " & strLayersToCheck)

            If cstrErrors.Count <> 0 Then cstrErrors.Clear()
            If cstrWarnings.Count <> 0 Then cstrWarnings.Clear()

            ' Errors must be separated before warnings. SeparateErrorsAccordingToCost clears the
            ' per-cost label details, while SeparateWarningsAccordingToCost only appends, so
            ' reversing these calls would discard the warning details.
            cstrErrors = GetErrorCollection(cstrDFMResults)
            SeparateErrorsAccordingToCost(cstrErrors)

            ' SeparateWarningsAccordingToCost reads the cstrWarnings field assigned here.
            cstrWarnings = GetWarningCollection(cstrDFMResults)
            SeparateWarningsAccordingToCost(cstrWarnings)

            ' Merging must happen before EvaluateResults, whose index ranges point into the merged
            ' collections.
            CreateErrorMarkerCollection()

            'With what has been gathered so far, show what needs to be shown, set the DFM status, and, where possible, update the stackups
            EvaluateResults()

            WF_DFMResults("Yes", "")

        End If 'On strSelectedCopperWeight.Contains("|")

    End Sub

    ''' <summary>
    ''' Runs the outer check and then the inner check, pools their result lines, and builds only
    ''' highest-cost errors, each judged against the threshold of its own layer side. cstrWarnings
    ''' is cleared here and not refilled on this path.
    ''' </summary>
    Private Sub ProcessMTW_InnerAndOuterLayersDifferently()

        If cstrMTWResults.Count <> 0 Then cstrMTWResults.Clear()

        ' Outer runs first, so outer entries precede inner ones in cstrMTWResults and in the shown
        ' order.
        GetOuterLayerMTWErrors()

        GetInnerLayerMTWErrors()

        If cstrErrors.Count <> 0 Then cstrErrors.Clear()
        If cstrWarnings.Count <> 0 Then cstrWarnings.Clear()

        cstrErrors = GetErrorCollection(cstrMTWResults)

        ' Replaces the cost-split step of the single-weight path: every kept entry becomes a
        ' highest-cost error.
        BuildHighestCostErrorCollection(cstrErrors)

        CreateErrorMarkerCollection()

        'With what has been gathered so far, show what needs to be shown, set the DFM status, and, where possible, update the stackups
        EvaluateResults()

        WF_DFMResults("Yes", "")

    End Sub

    ''' <summary>
    ''' Checks only the top and bottom copper layers with the outer weight's thresholds and appends
    ''' the reply lines to cstrMTWResults. It also stores the outer highest-cost threshold, in VMEZ
    ''' units, for BuildHighestCostErrorCollection.
    ''' </summary>
    Private Sub GetOuterLayerMTWErrors()

        Dim strLayersToCheck As String = ""

        'Determine what layers to show/check that have this copper weight
        Dim strSelectedSpec As String = GetSelectedSpec()

        ' One-layer specs check their single copper side. Two-layer specs and all other specs
        ' check top and bottom, as 'top, bottom'.
        Select Case strSelectedSpec

            Case "1LayerCopperOnTopWithoutMask", "1LayerCopperOnTopWithMask"

                strLayerName = "TopCopper"
                strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                strLayersToCheck = strLayerNumber

            Case "1LayerCopperOnBottomWithoutMask", "1LayerCopperOnBottomWithMask"

                strLayerName = "BottomCopper"
                strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                strLayersToCheck = strLayerNumber

            Case "2LayerWithoutMask", "2LayerWithMask"

                strLayerName = "TopCopper"
                strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                strLayersToCheck = strLayerNumber

                strLayerName = "BottomCopper"
                strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                strLayersToCheck = strLayersToCheck & ", " & strLayerNumber

            Case Else

                strLayerName = "TopCopper"
                strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                strLayersToCheck = strLayerNumber

                strLayerName = "BottomCopper"
                strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                strLayersToCheck = strLayersToCheck & ", " & strLayerNumber

        End Select

        'Perform Check

        AssignDFMParameters(strSelectedCopperWeight_Outer)

        Dim dblMTW_Requirement_LowestCost_Temp As Double = 0
        Dim dblMTW_Requirement_MediumCost_Temp As Double = 0
        Dim dblMTW_Requirement_HighestCost_Temp As Double = 0
        Dim strMTW_Requirement_LowestCost_Temp As String = ""
        Dim strMTW_Requirement_MediumCost_Temp As String = ""
        Dim strMTW_Requirement_HighestCost_Temp As String = ""

        Try
            ' AssignDFMParameters above has reloaded the threshold strings for the outer weight;
            ' they are parsed with the rule-set culture.
            dblMTW_Requirement_LowestCost = c2dbl(strMTW_Requirement_LowestCost, m_DFMRuleSetCulture)
            dblMTW_Requirement_MediumCost = c2dbl(strMTW_Requirement_MediumCost, m_DFMRuleSetCulture)
            dblMTW_Requirement_HighestCost = c2dbl(strMTW_Requirement_HighestCost, m_DFMRuleSetCulture)

            ' The converted highest value is what becomes dblMTW_Requirement_HighestCost_Outer, so
            ' that field is in VMEZ units. If parsing throws, the field keeps its value from the
            ' previous run.
            If strVMEZUnits <> DFMRuleSetUnits_Geometry Then

                dblMTW_Requirement_LowestCost_Temp = ConvertNumber(dblMTW_Requirement_LowestCost, DFMRuleSetUnits_Geometry, strVMEZUnits)
                dblMTW_Requirement_MediumCost_Temp = ConvertNumber(dblMTW_Requirement_MediumCost, DFMRuleSetUnits_Geometry, strVMEZUnits)
                dblMTW_Requirement_HighestCost_Temp = ConvertNumber(dblMTW_Requirement_HighestCost, DFMRuleSetUnits_Geometry, strVMEZUnits)

                strMTW_Requirement_LowestCost_Temp = dblMTW_Requirement_LowestCost_Temp.ToString("##0.000###", ciUS)
                strMTW_Requirement_MediumCost_Temp = dblMTW_Requirement_MediumCost_Temp.ToString("##0.000###", ciUS)
                strMTW_Requirement_HighestCost_Temp = dblMTW_Requirement_HighestCost_Temp.ToString("##0.000###", ciUS)

            Else

                dblMTW_Requirement_LowestCost_Temp = dblMTW_Requirement_LowestCost
                dblMTW_Requirement_MediumCost_Temp = dblMTW_Requirement_MediumCost
                dblMTW_Requirement_HighestCost_Temp = dblMTW_Requirement_HighestCost

                strMTW_Requirement_LowestCost_Temp = dblMTW_Requirement_LowestCost.ToString("##0.000###", ciUS)
                strMTW_Requirement_MediumCost_Temp = dblMTW_Requirement_MediumCost.ToString("##0.000###", ciUS)
                strMTW_Requirement_HighestCost_Temp = dblMTW_Requirement_HighestCost.ToString("##0.000###", ciUS)

            End If
            'Units not showing for MTW
            dblMTW_Requirement_HighestCost_Outer = dblMTW_Requirement_HighestCost_Temp
            strMTW_Requirement_HighestCost_Outer = strMTW_Requirement_HighestCost_Temp

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try

        'Handle Lowest and Medium Spec Cost Possibilities
        If dblMTW_Requirement_LowestCost = 0 Then
            ' Same lower-limit fallback as the single-weight path: the medium threshold, or else
            ' 1.1 times the highest.
            If dblMTW_Requirement_MediumCost = 0 Then
                strMTW_Requirement_LowestCost_Temp = (1.1 * dblMTW_Requirement_HighestCost_Temp).ToString("##0.000###", ciUS)
            Else
                strMTW_Requirement_LowestCost_Temp = dblMTW_Requirement_MediumCost_Temp.ToString("##0.000###", ciUS)
            End If
        End If

        ' Only the outer layers are listed, so the reply lines refer only to top and bottom
        ' copper.
        WF_DFMResults("", "MinimumTraceWidth, " & strMTW_Requirement_HighestCost_Temp & ", " & strMTW_Requirement_LowestCost_Temp & ", " & strLayersToCheck)

        ' The lines are copied because the inner request that follows replaces cstrDFMResults.
        If cstrDFMResults.Count <> 0 Then

            For i As Integer = 0 To cstrDFMResults.Count - 1

                cstrMTWResults.Add(cstrDFMResults.Item(i))

            Next

        End If

    End Sub

    ''' <summary>
    ''' Checks inner layers with the inner weight's thresholds and appends the reply lines to
    ''' cstrMTWResults. One- and two-layer specs leave at once without a request and add nothing.
    ''' </summary>
    Private Sub GetInnerLayerMTWErrors()

        Dim strLayersToCheck As String = ""

        'Determine what layers to show/check that have this copper weight
        Dim strSelectedSpec As String = GetSelectedSpec()

        Select Case strSelectedSpec

            Case "1LayerCopperOnTopWithoutMask", "1LayerCopperOnTopWithMask"

                Exit Sub

            Case "1LayerCopperOnBottomWithoutMask", "1LayerCopperOnBottomWithMask"

                Exit Sub

            Case "2LayerWithoutMask", "2LayerWithMask"

                Exit Sub

            Case Else

                ' Inner layers are looked up by their number used as a name; for a 4-layer board
                ' the loop runs for '2' and '3'. With fewer than three layers under an unmatched
                ' spec the loop does not run, and the request goes out with an empty layer list.
                intNumberOfBoardLayers = GetNumberOfBoardLayers()

                For intLoop = 2 To intNumberOfBoardLayers - 1

                    strLayerName = intLoop.ToString
                    strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)

                    If strLayersToCheck = "" Then
                        strLayersToCheck = strLayerNumber
                    Else
                        strLayersToCheck = strLayersToCheck & ", " & strLayerNumber
                    End If

                Next

        End Select

        'Perform Check

        AssignDFMParameters(strSelectedCopperWeight_Inner)

        Dim dblMTW_Requirement_LowestCost_Temp As Double = 0
        Dim dblMTW_Requirement_MediumCost_Temp As Double = 0
        Dim dblMTW_Requirement_HighestCost_Temp As Double = 0
        Dim strMTW_Requirement_LowestCost_Temp As String = ""
        Dim strMTW_Requirement_MediumCost_Temp As String = ""
        Dim strMTW_Requirement_HighestCost_Temp As String = ""

        Try
            ' Reads the inner weight's thresholds. The highest one, converted to VMEZ units, is
            ' stored in dblMTW_Requirement_HighestCost_Inner.
            dblMTW_Requirement_LowestCost = c2dbl(strMTW_Requirement_LowestCost, m_DFMRuleSetCulture)
            dblMTW_Requirement_MediumCost = c2dbl(strMTW_Requirement_MediumCost, m_DFMRuleSetCulture)
            dblMTW_Requirement_HighestCost = c2dbl(strMTW_Requirement_HighestCost, m_DFMRuleSetCulture)

            If strVMEZUnits <> DFMRuleSetUnits_Geometry Then

                dblMTW_Requirement_LowestCost_Temp = ConvertNumber(dblMTW_Requirement_LowestCost, DFMRuleSetUnits_Geometry, strVMEZUnits)
                dblMTW_Requirement_MediumCost_Temp = ConvertNumber(dblMTW_Requirement_MediumCost, DFMRuleSetUnits_Geometry, strVMEZUnits)
                dblMTW_Requirement_HighestCost_Temp = ConvertNumber(dblMTW_Requirement_HighestCost, DFMRuleSetUnits_Geometry, strVMEZUnits)

                strMTW_Requirement_LowestCost_Temp = dblMTW_Requirement_LowestCost_Temp.ToString("##0.000###", ciUS)
                strMTW_Requirement_MediumCost_Temp = dblMTW_Requirement_MediumCost_Temp.ToString("##0.000###", ciUS)
                strMTW_Requirement_HighestCost_Temp = dblMTW_Requirement_HighestCost_Temp.ToString("##0.000###", ciUS)

            Else

                dblMTW_Requirement_LowestCost_Temp = dblMTW_Requirement_LowestCost
                dblMTW_Requirement_MediumCost_Temp = dblMTW_Requirement_MediumCost
                dblMTW_Requirement_HighestCost_Temp = dblMTW_Requirement_HighestCost

                strMTW_Requirement_LowestCost_Temp = dblMTW_Requirement_LowestCost.ToString("##0.000###", ciUS)
                strMTW_Requirement_MediumCost_Temp = dblMTW_Requirement_MediumCost.ToString("##0.000###", ciUS)
                strMTW_Requirement_HighestCost_Temp = dblMTW_Requirement_HighestCost.ToString("##0.000###", ciUS)

            End If
            'Units not showing for MTW
            dblMTW_Requirement_HighestCost_Inner = dblMTW_Requirement_HighestCost_Temp
            strMTW_Requirement_HighestCost_Inner = strMTW_Requirement_HighestCost_Temp

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try

        'Handle Lowest and Medium Spec Cost Possibilities
        If dblMTW_Requirement_LowestCost = 0 Then
            ' Same lower-limit fallback as the outer check.
            If dblMTW_Requirement_MediumCost = 0 Then
                strMTW_Requirement_LowestCost_Temp = (1.1 * dblMTW_Requirement_HighestCost_Temp).ToString("##0.000###", ciUS)
            Else
                strMTW_Requirement_LowestCost_Temp = dblMTW_Requirement_MediumCost_Temp.ToString("##0.000###", ciUS)
            End If
        End If

        ' The reply covers only inner layers.
        WF_DFMResults("", "MinimumTraceWidth, " & strMTW_Requirement_HighestCost_Temp & ", " & strMTW_Requirement_LowestCost_Temp & ", " & strLayersToCheck)

        ' Appended after the outer lines already in cstrMTWResults.
        If cstrDFMResults.Count <> 0 Then

            For i As Integer = 0 To cstrDFMResults.Count - 1

                cstrMTWResults.Add(cstrDFMResults.Item(i))

            Next

        End If

    End Sub

    ''' <summary>
    ''' Builds the ', '-separated layer-number list used for visibility and measuring. One-layer
    ''' specs get one side and two-layer specs get top and bottom; otherwise the order is top, inner
    ''' layers '2' to N-1, then bottom. For a 4-layer board the names TopCopper, '2', '3' and
    ''' BottomCopper are looked up in that order. It also leaves strLayerName and strLayerNumber at
    ''' the last lookup.
    ''' </summary>
    Private Function DetermineLayersToCheck() As String

        Dim strLayersToCheck As String = ""

        'Determine what layers to show/check that have this copper weight
        Dim strSelectedSpec As String = GetSelectedSpec()

        Select Case strSelectedSpec

            Case "1LayerCopperOnTopWithoutMask", "1LayerCopperOnTopWithMask"

                strLayerName = "TopCopper"
                strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                strLayersToCheck = strLayerNumber

            Case "1LayerCopperOnBottomWithoutMask", "1LayerCopperOnBottomWithMask"

                strLayerName = "BottomCopper"
                strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                strLayersToCheck = strLayerNumber

            Case "2LayerWithoutMask", "2LayerWithMask"

                strLayerName = "TopCopper"
                strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                strLayersToCheck = strLayerNumber

                strLayerName = "BottomCopper"
                strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                strLayersToCheck = strLayersToCheck & ", " & strLayerNumber

            Case Else

                strLayerName = "TopCopper"
                strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                strLayersToCheck = strLayerNumber

                ' Reloads the layer count because the shared field may have changed since
                ' PerformCheck read it.
                intNumberOfBoardLayers = GetNumberOfBoardLayers()

                For intLoop = 2 To intNumberOfBoardLayers - 1

                    strLayerName = intLoop.ToString
                    strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)

                    strLayersToCheck = strLayersToCheck & ", " & strLayerNumber

                Next

                strLayerName = "BottomCopper"
                strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                strLayersToCheck = strLayersToCheck & ", " & strLayerNumber

        End Select

        Return strLayersToCheck

    End Function

    ''' <summary>
    ''' Rebuilds the panel's layer rows, each a name label with a status label to its right. Names
    ''' come from the displayed text without spaces: 'Top Copper' gives lblTopCopper and
    ''' lblStatusTopCopper, and inner layer 3 gives lbl3 and lblStatus3. DetermineDFMStatus finds
    ''' status labels by comparing the suffix with the layer name, so this naming must stay in step
    ''' with the layer names.
    ''' </summary>
    Private Sub DrawControls(ByVal strSelectedSpec As String, ByVal intNumberOfBoardLayers As Integer)

        Dim cstrLayersDrawn As New Collection(Of String)

        Select Case intNumberOfBoardLayers

            ' A one-layer board gets a row only for a one-layer spec; any other spec leaves the
            ' panel empty.
            Case 1

                Select Case strSelectedSpec

                    Case "1LayerCopperOnTopWithoutMask", "1LayerCopperOnTopWithMask"

                        cstrLayersDrawn.Add("Top Copper")

                    Case "1LayerCopperOnBottomWithoutMask", "1LayerCopperOnBottomWithMask"

                        cstrLayersDrawn.Add("Bottom Copper")

                End Select

            Case Else

                ' Row 1 is Top Copper, row N is Bottom Copper, and the rows between are labelled
                ' by number. A 4-layer board gives Top Copper, 2, 3, Bottom Copper.
                For intLoop = 1 To intNumberOfBoardLayers

                    Select Case intLoop

                        Case 1

                            cstrLayersDrawn.Add("Top Copper")

                        Case intNumberOfBoardLayers

                            cstrLayersDrawn.Add("Bottom Copper")

                        Case Else

                            cstrLayersDrawn.Add(intLoop.ToString)

                    End Select

                Next

        End Select

        ' Layout in pixels: name labels start at x 5 and are 110 wide; status labels start at 5 +
        ' 110 + 3 = 118 and are 20 wide. Row i starts at y 3 + 24 i, so the third row (i = 2)
        ' starts at 51.
        Dim intTop As Integer = 3
        Dim intSpaceBetweenTopAndFirstLabel As Integer = 5
        Dim intLables_Width As Integer = 110
        Dim intSpaceBetweenLabelAndStatus As Integer = 3
        Dim intStatusLabel_Width As Integer = 20
        Dim labelHeight As Integer = 20
        Dim verticalSpaceBetweenLabels As Integer = 24 '24 affects the vertical spacing
        ' Layout is suspended while controls are removed and added, so the panel lays out once.
        pnlErrorSummary.SuspendLayout()

        ' The previous rows are disposed, which also removes them from the panel, before the list
        ' is cleared. Otherwise old labels would remain alongside new ones with the same names and
        ' confuse the name-based lookups.
        For Each ctrlOld As Control In cctlLayerLabels
            ctrlOld.Dispose()
        Next
        cctlLayerLabels.Clear()

        For intLoop = 0 To cstrLayersDrawn.Count - 1

            Dim lblToBeAdded As New Label()
            lblToBeAdded.Name = "lbl" & cstrLayersDrawn.Item(intLoop).Replace(" ", "")
            lblToBeAdded.Text = cstrLayersDrawn.Item(intLoop)
            lblToBeAdded.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            ' This pink is the normal background that PerformLabelClick restores on unselected
            ' labels.
            lblToBeAdded.BackColor = Color.FromArgb(255, 192, 192)
            lblToBeAdded.AutoSize = False

            lblToBeAdded.Left = intSpaceBetweenTopAndFirstLabel
            lblToBeAdded.Width = intLables_Width
            lblToBeAdded.Height = labelHeight


            lblToBeAdded.Top = intTop + (intLoop * verticalSpaceBetweenLabels)
            ' Setting Parent adds the label to the panel's Controls, where PerformLabelClick and
            ' DetermineDFMStatus look for it.
            lblToBeAdded.Parent = pnlErrorSummary
            cctlLayerLabels.Add(lblToBeAdded)

            Dim lblStatusToBeAdded As New Label()
            lblStatusToBeAdded.Name = "lblStatus" & cstrLayersDrawn.Item(intLoop).Replace(" ", "")
            lblStatusToBeAdded.Text = ""
            lblStatusToBeAdded.TextAlign = System.Drawing.ContentAlignment.MiddleCenter

            lblStatusToBeAdded.AutoSize = False

            lblStatusToBeAdded.BackColor = SystemColors.ControlDark
            ' Image 0 is the reset state that DetermineDFMStatus returns every status label to
            ' before marking warnings and errors.
            lblStatusToBeAdded.ImageList = imglstMTW
            lblStatusToBeAdded.BorderStyle = System.Windows.Forms.BorderStyle.None
            lblStatusToBeAdded.ImageAlign = ContentAlignment.MiddleCenter
            lblStatusToBeAdded.ImageIndex = 0
            lblStatusToBeAdded.Left = intSpaceBetweenTopAndFirstLabel + intLables_Width + intSpaceBetweenLabelAndStatus
            lblStatusToBeAdded.Width = intStatusLabel_Width

            lblStatusToBeAdded.Top = intTop + (intLoop * verticalSpaceBetweenLabels)
            lblStatusToBeAdded.Parent = pnlErrorSummary
            cctlLayerLabels.Add(lblStatusToBeAdded)

        Next

        pnlErrorSummary.ResumeLayout()

        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Highlights the clicked label after restoring the normal colors on every other non-status
    ''' label in the panel.
    ''' </summary>
    Private Sub PerformLabelClick(ByVal lblL As Label)

        If lblL Is Nothing Then Exit Sub

        Dim lbl As Label = Nothing

        'Set the background of all other layer labels to transparent
        For Each ctrlControl As Control In pnlErrorSummary.Controls

            If ctrlControl.GetType.Name = "Label" Then

                lbl = CType(ctrlControl, Label)

                ' Names shorter than nine characters, such as lbl2, cannot start with 'lblStatus'
                ' and would make the nine-character Substring throw, so they are reset directly.
                If lbl.Name.Length > 8 Then

                    Select Case lbl.Name.Substring(0, 9)

                        Case "lblStatus"

                        Case Else
                            lbl.BackColor = Color.FromArgb(255, 192, 192)
                            lbl.ForeColor = Color.Black

                    End Select

                Else
                    lbl.BackColor = Color.FromArgb(255, 192, 192)
                    lbl.ForeColor = Color.Black
                End If

            End If

        Next

        'Set the background of the layer label just clicked to highlight
        lblL.BackColor = SystemColors.Highlight
        lblL.ForeColor = SystemColors.HighlightText

        WF_DFMResults("Yes", "")

    End Sub

    ''' <summary>
    ''' Finds the MinimumTraceWidths rows whose first '|' field equals the copper weight and stores
    ''' each row's value under the cost type named in the second field. A row 'W|MediumCost|0.006 x'
    ''' sets strMTW_Requirement_MediumCost to '0.006'. A later matching row for the same cost type
    ''' overwrites an earlier one. A cost type with no matching row keeps its value from the
    ''' previous call, since nothing is cleared first.
    ''' </summary>
    Private Sub AssignDFMParameters(ByVal strCopperWeight As String)

        Dim intIndexOfPercent As Integer = -1

        For intLoop = 0 To MinimumTraceWidths.GetUpperBound(0)

            astrNextParts = MinimumTraceWidths(intLoop).Split("|")

            'Find the rows for this copper weight and assign the trace width of each cost type from them
            If astrNextParts(0).Trim = strCopperWeight Then

                Select Case astrNextParts(1).Trim
                    Case "LowestCost"

                        strMTW_Requirement_LowestCost = astrNextParts(2).Trim

                        ' Only the text before the first space is kept; a value with no space is
                        ' used whole.
                        intIndexOfPercent = strMTW_Requirement_LowestCost.IndexOf(" "c)

                        If Not intIndexOfPercent = -1 Then
                            strMTW_Requirement_LowestCost = strMTW_Requirement_LowestCost.Substring(0, intIndexOfPercent).Trim
                        End If

                    Case "MediumCost"

                        strMTW_Requirement_MediumCost = astrNextParts(2).Trim

                        intIndexOfPercent = strMTW_Requirement_MediumCost.IndexOf(" "c)

                        If Not intIndexOfPercent = -1 Then
                            strMTW_Requirement_MediumCost = strMTW_Requirement_MediumCost.Substring(0, intIndexOfPercent).Trim
                        End If

                    Case "HighestCost"

                        strMTW_Requirement_HighestCost = astrNextParts(2).Trim

                        intIndexOfPercent = strMTW_Requirement_HighestCost.IndexOf(" "c)

                        If Not intIndexOfPercent = -1 Then
                            strMTW_Requirement_HighestCost = strMTW_Requirement_HighestCost.Substring(0, intIndexOfPercent).Trim
                        End If

                End Select

            End If

        Next

        ' Only the medium and lowest values are parsed here; callers parse the highest value
        ' themselves.
        Try
            dblMTW_Requirement_MediumCost = c2dbl(strMTW_Requirement_MediumCost, m_DFMRuleSetCulture)
            dblMTW_Requirement_LowestCost = c2dbl(strMTW_Requirement_LowestCost, m_DFMRuleSetCulture)
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try


        ' A zero threshold disables the matching cost radio button, so that cost view cannot be
        ' chosen.
        optMediumCostErrors.Enabled = (dblMTW_Requirement_MediumCost <> 0)
        optLowestCostErrors.Enabled = (dblMTW_Requirement_LowestCost <> 0)

        'Display MTW Requirements of this Spec for Selected Board Cost
        'If there is a medium and/or lowest cost, then display all relevant values; otherwise, only show the highest cost
        If dblMTW_Requirement_LowestCost = 0 Then
            ' One line when only the highest threshold exists, two when a medium one also exists,
            ' three when a lowest one exists. The three-line form shows the medium line even if
            ' the medium value is zero.
            If dblMTW_Requirement_MediumCost = 0 Then
                lblMTW_Requirement.Text = "MTW must be >= " & Me.strMTW_Requirement_HighestCost & " " & DFMRuleSetUnits_Geometry
            Else
                lblMTW_Requirement.Text = "MTW >= " & Me.strMTW_Requirement_MediumCost & " " & DFMRuleSetUnits_Geometry & " - Medium Cost" & ControlChars.NewLine & "MTW >= " & Me.strMTW_Requirement_HighestCost & " " & DFMRuleSetUnits_Geometry & " - Highest Cost"
            End If
        Else
            lblMTW_Requirement.Text = "MTW >= " & Me.strMTW_Requirement_LowestCost & " " & DFMRuleSetUnits_Geometry & " - Lowest Cost" & ControlChars.NewLine & "MTW >= " & Me.strMTW_Requirement_MediumCost & " " & DFMRuleSetUnits_Geometry & " - Medium Cost" & ControlChars.NewLine & "MTW >= " & Me.strMTW_Requirement_HighestCost & " " & DFMRuleSetUnits_Geometry & " - Highest Cost"
        End If

    End Sub

    ''' <summary>
    ''' Shows the next entry of the current range in the detail labels and moves the viewer marker
    ''' to it. intErrorNumber is one-based and cycles through intStartIndex + 1 to intEndIndex + 1.
    ''' With a range of 0 to 2, successive calls give 1, 2, 3 and then 1 again, and a value below
    ''' the range jumps to its first entry.
    ''' </summary>
    Private Sub ShowNextError()

        Dim strErrorMarkers As String
        Dim astrLabelDetailsParts() As String

        ' -1 means DetermineStartAndEndIndex found nothing, so only a 'none found' text is shown.
        If intStartIndex = -1 Then

            Select Case optErrors.Checked
                Case True

                    Select Case SelectedCostType
                        Case "LowestCost"
                            lblRemainingErrors.Text = "No ""Lowest Cost"" Errors found."
                        Case "MediumCost"
                            lblRemainingErrors.Text = "No ""Medium Cost"" Errors found."
                        Case "HighestCost"
                            lblRemainingErrors.Text = "No ""Highest Cost"" Errors found."
                    End Select

                Case Else

                    Select Case SelectedCostType
                        Case "LowestCost"
                            lblRemainingErrors.Text = "No ""Lowest Cost"" Warnings found."
                        Case "MediumCost"
                            lblRemainingErrors.Text = "No ""Medium Cost"" Warnings found."
                        Case "HighestCost"
                            lblRemainingErrors.Text = "No ""Highest Cost"" Warnings found."
                    End Select

            End Select

        Else

            strErrorMarkers = ""

            ' A number past the end, or below the start after the range moved, restarts at the
            ' first entry; otherwise it steps by one.
            If intErrorNumber > intEndIndex Then
                intErrorNumber = intStartIndex + 1
            Else
                If intErrorNumber < intStartIndex Then
                    intErrorNumber = intStartIndex + 1
                Else
                    intErrorNumber += 1
                End If
            End If

            ' Label details are read at the one-based position minus one.
            strErrorMarkers = cstrLabelDetails.Item(intErrorNumber - 1)

            astrLabelDetailsParts = strErrorMarkers.Split("|")
            ' Positions 1 to 8 follow the label detail layout: layer number, layer name, the four
            ' coordinates, the width and the error margin.
            strLayerNumber = astrLabelDetailsParts(1).Trim
            strLayerName = astrLabelDetailsParts(2).Trim
            strX1 = astrLabelDetailsParts(3).Trim
            strY1 = astrLabelDetailsParts(4).Trim
            strX2 = astrLabelDetailsParts(5).Trim
            strY2 = astrLabelDetailsParts(6).Trim
            strMTW = astrLabelDetailsParts(7).Trim
            strErrorMargin = astrLabelDetailsParts(8).Trim

            lblLayerName.Text = strLayerName
            lblX1.Text = strX1
            lblY1.Text = strY1
            lblX2.Text = strX2
            lblY2.Text = strY2
            lblMTW.Text = strMTW
            lblErrorMargin.Text = strErrorMargin

            Dim strErrorSummaryOrErrorValueToLog As String = ""
            Dim strNumberOfErrorsLeft As String = ""
            Dim iCurrentErrorQty As Integer = -1
            Dim iTotalErrorQty As Integer = -1

            If optErrors.Checked Then

                'Calculate the number of errors of the appropriate type left
                Select Case SelectedCostType

                    ' The lowest-cost view includes all three cost types, so its total is
                    ' ErrorQty; the medium view adds medium to highest.
                    Case "LowestCost"

                        iTotalErrorQty = ErrorQty
                        iCurrentErrorQty = intErrorNumber
                        lblRemainingErrors.Text = iCurrentErrorQty & " of " & iTotalErrorQty & " Lowest Cost Errors"
                        SetEZPCBQuoteProperty("ErrorCount", ErrorQty.ToString)

                    Case "MediumCost"

                        iTotalErrorQty = ErrorQty_HighestCost + ErrorQty_MediumCost
                        iCurrentErrorQty = intErrorNumber
                        lblRemainingErrors.Text = iCurrentErrorQty & " of " & iTotalErrorQty & " Medium Cost Errors"
                        SetEZPCBQuoteProperty("ErrorCount", (ErrorQty_MediumCost + ErrorQty_HighestCost).ToString)

                    Case "HighestCost"

                        iTotalErrorQty = ErrorQty_HighestCost
                        iCurrentErrorQty = intErrorNumber
                        lblRemainingErrors.Text = iCurrentErrorQty & " of " & iTotalErrorQty & " Highest Cost Errors"
                        SetEZPCBQuoteProperty("ErrorCount", ErrorQty_HighestCost.ToString)

                    ' An unknown cost type shows a programmer alert and leaves the counter text
                    ' unchanged.
                    Case Else : MessageBox.Show("Additional cases need to be handled in CMST_Minimum_Trace_Width; ShowNextError;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)

                End Select

            Else

                'Calculate the number of warnings of the appropriate type left
                Select Case SelectedCostType

                    Case "LowestCost"

                        iTotalErrorQty = WarningQty
                        iCurrentErrorQty = intErrorNumber
                        SetEZPCBQuoteProperty("WarningCount", WarningQty.ToString)

                    Case "MediumCost"

                        iTotalErrorQty = WarningQty_HighestCost + WarningQty_MediumCost
                        iCurrentErrorQty = intErrorNumber
                        SetEZPCBQuoteProperty("WarningCount", (WarningQty_MediumCost + WarningQty_HighestCost).ToString)

                    Case "HighestCost"

                        iTotalErrorQty = WarningQty_HighestCost
                        iCurrentErrorQty = intErrorNumber
                        SetEZPCBQuoteProperty("WarningCount", WarningQty_HighestCost.ToString)

                    Case Else : MessageBox.Show("Additional cases need to be handled in CMST_Minimum_Trace_Width; ShowNextError;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)

                End Select

                ' Warnings sit after all errors in the merged order, so subtracting ErrorQty turns
                ' the position into a warning number. With 2 errors, intErrorNumber 3 shows '1 of
                ' ...'.
                lblRemainingErrors.Text = (intErrorNumber - ErrorQty).ToString & " of " & iTotalErrorQty.ToString & " Warnings"

            End If

            ' A zero total for the chosen cost replaces the counter text with a 'none found'
            ' message.
            If iTotalErrorQty = 0 Then

                Select Case SelectedCostType
                    Case "LowestCost"
                        lblRemainingErrors.Text = "No ""Lowest Cost"" Errors found."
                    Case "MediumCost"
                        lblRemainingErrors.Text = "No ""Medium Cost"" Errors found."
                    Case "HighestCost"
                        lblRemainingErrors.Text = "No ""Highest Cost"" Errors found."
                End Select

            End If

            'Show this next error
            ShowError(cstrErrorMarkers, intErrorNumber)

        End If

    End Sub

    ''' <summary>
    ''' Stores the reply to each request under the command word before the first comma, so
    ''' 'ShowErrors, True, file' is handled as 'ShowErrors'. Later steps of PerformCheck read the
    ''' fields filled here.
    ''' </summary>
    Public Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)

        Dim strDoDFMCommand As String = ""
        Dim astrDoDFMCommand() As String

        'Process the DoDFM command
        If DoDFM_EventArgument.IndexOf(","c) = -1 Then
            strDoDFMCommand = DoDFM_EventArgument
        Else
            astrDoDFMCommand = DoDFM_EventArgument.Split(",")
            strDoDFMCommand = astrDoDFMCommand(0).Trim
        End If

        Select Case strDoDFMCommand

            Case "GetF10LayerNames"

                If cstrLayerNames.Count <> 0 Then
                    cstrLayerNames.Clear()
                End If

                ' The reply collection replaces the layer names used by every later name and
                ' number lookup.
                cstrLayerNames = ReadDFMResultsFile(strReturnedFromVMEZQ)

            Case "GetUnits"

                Dim cstrUnits As New Collection(Of String)

                cstrUnits = ReadDFMResultsFile(strReturnedFromVMEZQ)

                ' The first reply line holds the unit; an empty reply makes Item(0) throw.
                strVMEZUnits = cstrUnits.Item(0).Trim '"mm", "cm", "in"

                Select Case strVMEZUnits
                    ' 'inch' is shortened to 'in' so comparisons with the rule-set unit, and the
                    ' 'in' rounding cases, match.
                    Case "inch"
                        strVMEZUnits = "in"
                End Select

            Case "GetMinimumTraceWidth"

                If cstrMinimumTraceWidthByLayer.Count <> 0 Then
                    cstrMinimumTraceWidthByLayer.Clear()
                End If

                ' The raw coordinate lines are stored and then replaced by 'layer | width unit'
                ' entries from CalculateMTWValuesByLayer.
                cstrMinimumTraceWidthByLayer = ReadDFMResultsFile(strReturnedFromVMEZQ)

                'Calculate the MTW values from each layer
                cstrMinimumTraceWidthByLayer = CalculateMTWValuesByLayer()

            Case "MinimumTraceWidth"

                If cstrDFMResults.Count <> 0 Then
                    cstrDFMResults.Clear()
                End If

                ' Replaced wholesale, so each MinimumTraceWidth request sees only its own results.
                cstrDFMResults = ReadDFMResultsFile(strReturnedFromVMEZQ)

            Case "ShowErrors"

                WF_DFMResults("Yes", "")

            Case Else

        End Select

    End Sub

    ''' <summary>
    ''' Turns error lines into highest-cost markers and label details and counts them. Each line
    ''' gives a layer number and two points; the distance between the points is taken as the
    ''' measured width, converted to rule-set units and rounded. Only widths below the highest-cost
    ''' threshold are kept, so every kept entry gets a negative margin in the HighestCost group.
    ''' Wider entries are dropped and not counted. This method clears all per-cost error and
    ''' label-detail collections first.
    ''' </summary>
    Private Sub SeparateErrorsAccordingToCost(ByVal cstrErrorCollection As Collection(Of String))
        '1,BottomCopper,6.8133990,7.1407208,7.1728523,7.6683730,in
        '2,TopCopper,7.4844035,7.4941428,7.5394342,7.6161727,in

        'With what has been gathered up until now:
        'MTW Limits Lowest, Medium, and Highest Costs for the User's Selected Spec, Copper Weight, and Board Cost

        ErrorQty = 0
        ErrorQty_LowestCost = 0
        ErrorQty_MediumCost = 0
        ErrorQty_HighestCost = 0

        If cstrErrors_LowestCost.Count <> 0 Then cstrErrors_LowestCost.Clear()
        If cstrErrors_MediumCost.Count <> 0 Then cstrErrors_MediumCost.Clear()
        If cstrErrors_HighestCost.Count <> 0 Then cstrErrors_HighestCost.Clear()

        If cstrLabelDetails_LowestCost.Count <> 0 Then cstrLabelDetails_LowestCost.Clear()
        If cstrLabelDetails_MediumCost.Count <> 0 Then cstrLabelDetails_MediumCost.Clear()
        If cstrLabelDetails_HighestCost.Count <> 0 Then cstrLabelDetails_HighestCost.Clear()

        If cstrErrors.Count <> 0 Then

            For Each strNext In cstrErrors

                'Get the layer name and coordinates
                astrNextParts = strNext.Split(",")

                ' Position 0 is not read. Position 1 is the layer number, and positions 2 to 5 are
                ' X1, Y1, X2, Y2 in VMEZ units, parsed with ciUS.
                strLayerNumber = astrNextParts(1).Trim
                strLayerName = GetLayerNameOf(strLayerNumber, cstrLayerNames)
                strX1 = astrNextParts(2).Trim
                strY1 = astrNextParts(3).Trim
                strX2 = astrNextParts(4).Trim
                strY2 = astrNextParts(5).Trim

                Dim dblX1 As Double = 0
                Dim dblY1 As Double = 0
                Dim dblX2 As Double = 0
                Dim dblY2 As Double = 0
                Dim dblSegmentLength As Double = 0
                Dim dblMTWErrorMargin As Double = 0
                Dim strCostType As String = ""

                Try
                    dblX1 = c2dbl(strX1, ciUS)
                    dblY1 = c2dbl(strY1, ciUS)
                    dblX2 = c2dbl(strX2, ciUS)
                    dblY2 = c2dbl(strY2, ciUS)

                    ' Points (0, 0) and (0.003, 0.004) give a width of 0.005.
                    dblSegmentLength = Math.Sqrt((dblX2 - dblX1) ^ 2 + (dblY2 - dblY1) ^ 2)

                    If strVMEZUnits <> DFMRuleSetUnits_Geometry Then
                        dblSegmentLength = ConvertNumber(dblSegmentLength, strVMEZUnits, DFMRuleSetUnits_Geometry)

                    End If


                    ' Rounding depends on the rule-set unit: 6 decimals for in, 5 for cm, 4 for mm
                    ' and 3 for mil. Any other unit shows a message and leaves the value
                    ' unrounded.
                    Select Case DFMRuleSetUnits_Geometry
                        Case "in"
                            dblSegmentLength = Math.Round(dblSegmentLength, 6)
                        Case "mil"
                            dblSegmentLength = Math.Round(dblSegmentLength, 3)
                        Case "cm"
                            dblSegmentLength = Math.Round(dblSegmentLength, 5)
                        Case "mm"
                            dblSegmentLength = Math.Round(dblSegmentLength, 4)
                        Case Else
                            MessageBox.Show("Additional cases need to be handled in CMST_Minimum_Trace_Width; SeparateErrorsAccordingToCost;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Select

                    ' With a highest threshold of 0.005, a width of 0.004 is kept with margin
                    ' 0.004 - 0.005 = -0.001, and a width of 0.005 is dropped.
                    If dblSegmentLength < dblMTW_Requirement_HighestCost Then

                        'Determine what the cost type group of this error is
                        If dblSegmentLength < dblMTW_Requirement_HighestCost Then
                            strCostType = "HighestCost"
                        Else
                            If dblSegmentLength < dblMTW_Requirement_MediumCost Then
                                strCostType = "MediumCost"
                            Else
                                strCostType = "LowestCost"
                            End If
                        End If

                        'Determine what the margin of error is
                        Select Case strCostType

                            Case "LowestCost"
                                dblMTWErrorMargin = dblSegmentLength - dblMTW_Requirement_LowestCost
                            Case "MediumCost"
                                dblMTWErrorMargin = dblSegmentLength - dblMTW_Requirement_MediumCost
                            Case "HighestCost"
                                dblMTWErrorMargin = dblSegmentLength - dblMTW_Requirement_HighestCost

                        End Select

                        ' Width and margin are formatted in the rule-set culture, and
                        ' RecalculateErrorMargins later parses the width back with that culture.
                        strMTW = FormatDouble(dblSegmentLength) & " " & DFMRuleSetUnits_Geometry
                        strErrorMargin = FormatDouble(dblMTWErrorMargin) & " " & DFMRuleSetUnits_Geometry
                        'Make the error marker by classifying the errors
                        strErrorMarkerBody = "ShowNextError| " & strLayerNumber & "| Arrow| " & strX1 & "| " & strY1 & "| " & strX2 & "| " & strY2 & "| "
                        ' Units are appended only after the marker body is built, so the marker
                        ' carries bare coordinates while the message and label details show units.
                        strX1 &= " " & strVMEZUnits
                        strY1 &= " " & strVMEZUnits
                        strX2 &= " " & strVMEZUnits
                        strY2 &= " " & strVMEZUnits
                        strErrorMarkerMessage = "A minimum trace width error" & ControlChars.NewLine & _
                        "was found on layer """ & strLayerName & """ at " & ControlChars.NewLine & _
                        "(X = " & strX1 & ", Y = " & strY1 & ")" & ControlChars.NewLine & _
                        "(X = " & strX2 & ", Y = " & strY2 & ")" & ControlChars.NewLine & _
                        "MTW = " & strMTW

                        Select Case strCostType
                            Case "LowestCost"

                                ' Lowest- and medium-cost entries are kept only when their
                                ' threshold is nonzero.
                                If dblMTW_Requirement_LowestCost <> 0 Then

                                    cstrErrors_LowestCost.Add(strErrorMarkerBody & strErrorMarkerMessage)

                                    cstrLabelDetails_LowestCost.Add( _
                                    strCostType & "| " & _
                                    strLayerNumber & "| " & _
                                    strLayerName & "| " & _
                                    strX1 & "| " & _
                                    strY1 & "| " & _
                                    strX2 & "| " & _
                                    strY2 & "| " & _
                                    strMTW & "| " & _
                                    strErrorMargin & "| " & _
                                    strMTW_Requirement_LowestCost & " " & DFMRuleSetUnits_Geometry & "| " & _
                                    strErrorMarkerMessage)

                                    ErrorQty_LowestCost += 1
                                    ErrorQty += 1

                                End If

                            Case "MediumCost"

                                If dblMTW_Requirement_MediumCost <> 0 Then

                                    cstrErrors_MediumCost.Add(strErrorMarkerBody & strErrorMarkerMessage)

                                    cstrLabelDetails_MediumCost.Add( _
                                    strCostType & "| " & _
                                    strLayerNumber & "| " & _
                                    strLayerName & "| " & _
                                    strX1 & "| " & _
                                    strY1 & "| " & _
                                    strX2 & "| " & _
                                    strY2 & "| " & _
                                    strMTW & "| " & _
                                    strErrorMargin & "| " & _
                                    strMTW_Requirement_MediumCost & " " & DFMRuleSetUnits_Geometry & "| " & _
                                    strErrorMarkerMessage)

                                    ErrorQty_MediumCost += 1
                                    ErrorQty += 1

                                End If

                            Case "HighestCost"

                                cstrErrors_HighestCost.Add(strErrorMarkerBody & strErrorMarkerMessage)

                                cstrLabelDetails_HighestCost.Add( _
                                strCostType & "| " & _
                                strLayerNumber & "| " & _
                                strLayerName & "| " & _
                                strX1 & "| " & _
                                strY1 & "| " & _
                                strX2 & "| " & _
                                strY2 & "| " & _
                                strMTW & "| " & _
                                strErrorMargin & "| " & _
                                strMTW_Requirement_HighestCost & " " & DFMRuleSetUnits_Geometry & "| " & _
                                strErrorMarkerMessage)

                                ErrorQty_HighestCost += 1
                                ErrorQty += 1

                            Case Else
                                'Do Nothing

                        End Select

                    End If 'If dblSegmentLength < dblMTW_Requirement_HighestCost

                Catch ex As Exception
                    ' A parse failure shows a message and skips this line without adding or
                    ' counting it.
                    MessageBox.Show(ex.Message, "Error While Trying to Determine MTW Error Margin", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            Next

        End If

    End Sub

    ''' <summary>
    ''' Classifies warning lines by cost type and adds their markers and label details. Every
    ''' warning is classified: below the highest threshold it is HighestCost, else below the medium
    ''' threshold MediumCost, else LowestCost. With a highest threshold of 0.005 and a medium one of
    ''' 0.006, a width of 0.0055 is MediumCost and 0.007 is LowestCost. Label details are appended
    ''' after the error details and are not cleared here.
    ''' </summary>
    Private Sub SeparateWarningsAccordingToCost(ByVal cstrErrorCollection As Collection(Of String))

        WarningQty = 0
        WarningQty_LowestCost = 0
        WarningQty_MediumCost = 0
        WarningQty_HighestCost = 0

        If cstrWarnings_LowestCost.Count <> 0 Then cstrWarnings_LowestCost.Clear()
        If cstrWarnings_MediumCost.Count <> 0 Then cstrWarnings_MediumCost.Clear()
        If cstrWarnings_HighestCost.Count <> 0 Then cstrWarnings_HighestCost.Clear()

        If cstrWarnings.Count <> 0 Then

            For Each strNext In cstrWarnings

                'Get the layer name and coordinates
                astrNextParts = strNext.Split(",")

                strLayerNumber = astrNextParts(1).Trim
                strLayerName = GetLayerNameOf(strLayerNumber, cstrLayerNames)
                strX1 = astrNextParts(2).Trim
                strY1 = astrNextParts(3).Trim
                strX2 = astrNextParts(4).Trim
                strY2 = astrNextParts(5).Trim

                Dim dblX1 As Double = 0
                Dim dblY1 As Double = 0
                Dim dblX2 As Double = 0
                Dim dblY2 As Double = 0
                Dim dblSegmentLength As Double = 0
                Dim dblMTWErrorMargin As Double = 0
                Dim strCostType As String = ""

                Try
                    dblX1 = c2dbl(strX1, ciUS)
                    dblY1 = c2dbl(strY1, ciUS)
                    dblX2 = c2dbl(strX2, ciUS)
                    dblY2 = c2dbl(strY2, ciUS)

                    dblSegmentLength = Math.Sqrt((dblX2 - dblX1) ^ 2 + (dblY2 - dblY1) ^ 2)

                    If strVMEZUnits <> DFMRuleSetUnits_Geometry Then
                        dblSegmentLength = ConvertNumber(dblSegmentLength, strVMEZUnits, DFMRuleSetUnits_Geometry)

                    End If


                    Select Case DFMRuleSetUnits_Geometry
                        Case "in"
                            dblSegmentLength = Math.Round(dblSegmentLength, 6)
                        Case "mil"
                            dblSegmentLength = Math.Round(dblSegmentLength, 3)
                        Case "cm"
                            dblSegmentLength = Math.Round(dblSegmentLength, 5)
                        Case "mm"
                            dblSegmentLength = Math.Round(dblSegmentLength, 4)
                        Case Else
                            MessageBox.Show("Additional cases need to be handled in CMST_Minimum_Trace_Width; SeparateErrorsAccordingToCost;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Select

                    'Determine what the cost type group of this warning is
                    If dblSegmentLength < dblMTW_Requirement_HighestCost Then
                        strCostType = "HighestCost"
                    Else
                        If dblSegmentLength < dblMTW_Requirement_MediumCost Then
                            strCostType = "MediumCost"
                        Else
                            strCostType = "LowestCost"
                        End If
                    End If

                    'Determine what the margin of error is
                    Select Case strCostType

                        Case "LowestCost"
                            dblMTWErrorMargin = dblSegmentLength - dblMTW_Requirement_LowestCost
                        Case "MediumCost"
                            dblMTWErrorMargin = dblSegmentLength - dblMTW_Requirement_MediumCost
                        Case "HighestCost"
                            dblMTWErrorMargin = dblSegmentLength - dblMTW_Requirement_HighestCost

                    End Select

                    strMTW = FormatDouble(dblSegmentLength) & " " & DFMRuleSetUnits_Geometry
                    strErrorMargin = FormatDouble(dblMTWErrorMargin) & " " & DFMRuleSetUnits_Geometry

                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Error While Trying to Determine MTW Error Margin", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

                'Make the error marker by classifying the warnings
                strErrorMarkerBody = "ShowNextError| " & strLayerNumber & "| Arrow| " & strX1 & "| " & strY1 & "| " & strX2 & "| " & strY2 & "| "
                strX1 &= " " & strVMEZUnits
                strY1 &= " " & strVMEZUnits
                strX2 &= " " & strVMEZUnits
                strY2 &= " " & strVMEZUnits
                strErrorMarkerMessage = "A minimum trace width warning" & ControlChars.NewLine & _
                "was found on layer """ & strLayerName & """ at " & ControlChars.NewLine & _
                "(X = " & strX1 & ", Y = " & strY1 & ")" & ControlChars.NewLine & _
                "(X = " & strX2 & ", Y = " & strY2 & ")" & ControlChars.NewLine & _
                "MTW = " & strMTW

                Select Case strCostType
                    Case "LowestCost"

                        ' A LowestCost warning is dropped when there is no lowest threshold, and a
                        ' MediumCost warning likewise when there is no medium threshold.
                        If dblMTW_Requirement_LowestCost <> 0 Then

                            cstrWarnings_LowestCost.Add(strErrorMarkerBody & strErrorMarkerMessage)

                            cstrLabelDetails_LowestCost.Add( _
                            strCostType & "| " & _
                            strLayerNumber & "| " & _
                            strLayerName & "| " & _
                            strX1 & "| " & _
                            strY1 & "| " & _
                            strX2 & "| " & _
                            strY2 & "| " & _
                            strMTW & "| " & _
                            strErrorMargin & "| " & _
                            strMTW_Requirement_LowestCost & " " & DFMRuleSetUnits_Geometry & "| " & _
                            strErrorMarkerMessage)

                            WarningQty_LowestCost += 1
                            WarningQty += 1

                        End If

                    Case "MediumCost"

                        If dblMTW_Requirement_MediumCost <> 0 Then

                            cstrWarnings_MediumCost.Add(strErrorMarkerBody & strErrorMarkerMessage)

                            cstrLabelDetails_MediumCost.Add( _
                            strCostType & "| " & _
                            strLayerNumber & "| " & _
                            strLayerName & "| " & _
                            strX1 & "| " & _
                            strY1 & "| " & _
                            strX2 & "| " & _
                            strY2 & "| " & _
                            strMTW & "| " & _
                            strErrorMargin & "| " & _
                            strMTW_Requirement_MediumCost & " " & DFMRuleSetUnits_Geometry & "| " & _
                            strErrorMarkerMessage)

                            WarningQty_MediumCost += 1
                            WarningQty += 1

                        End If

                    Case "HighestCost"

                        cstrWarnings_HighestCost.Add(strErrorMarkerBody & strErrorMarkerMessage)

                        cstrLabelDetails_HighestCost.Add( _
                        strCostType & "| " & _
                        strLayerNumber & "| " & _
                        strLayerName & "| " & _
                        strX1 & "| " & _
                        strY1 & "| " & _
                        strX2 & "| " & _
                        strY2 & "| " & _
                        strMTW & "| " & _
                        strErrorMargin & "| " & _
                        strMTW_Requirement_HighestCost & " " & DFMRuleSetUnits_Geometry & "| " & _
                        strErrorMarkerMessage)

                        WarningQty_HighestCost += 1
                        WarningQty += 1

                    Case Else
                        'Do Nothing

                End Select

            Next

        End If

    End Sub


    ''' <summary>
    ''' Used on the outer/inner path. It pools outer and inner error lines and keeps those narrower
    ''' than the highest-cost threshold of their own layer side: top and bottom copper use the outer
    ''' threshold, every other layer the inner one. It clears the per-cost error and label-detail
    ''' collections, so all kept entries become HighestCost errors.
    ''' </summary>
    Private Sub BuildHighestCostErrorCollection(ByVal cstrErrorCollection As Collection(Of String))
        '1,BottomCopper,6.8133990,7.1407208,7.1728523,7.6683730,in
        '2,TopCopper,7.4844035,7.4941428,7.5394342,7.6161727,in

        'With what has been gathered up until now:
        'MTW Limits Lowest, Medium, and Highest Costs for the User's Selected Spec, Copper Weight, and Board Cost

        ErrorQty = 0
        ErrorQty_LowestCost = 0
        ErrorQty_MediumCost = 0
        ErrorQty_HighestCost = 0

        If cstrErrors_LowestCost.Count <> 0 Then cstrErrors_LowestCost.Clear()
        If cstrErrors_MediumCost.Count <> 0 Then cstrErrors_MediumCost.Clear()
        If cstrErrors_HighestCost.Count <> 0 Then cstrErrors_HighestCost.Clear()

        If cstrLabelDetails_LowestCost.Count <> 0 Then cstrLabelDetails_LowestCost.Clear()
        If cstrLabelDetails_MediumCost.Count <> 0 Then cstrLabelDetails_MediumCost.Clear()
        If cstrLabelDetails_HighestCost.Count <> 0 Then cstrLabelDetails_HighestCost.Clear()

        If cstrErrors.Count <> 0 Then

            ' The stored thresholds are in VMEZ units and are converted into rule-set units once,
            ' before the loop, to match the converted widths. GetOuterLayerMTWErrors and
            ' GetInnerLayerMTWErrors set them again before every run.
            If strVMEZUnits <> DFMRuleSetUnits_Geometry Then

                dblMTW_Requirement_HighestCost_Outer = ConvertNumber(dblMTW_Requirement_HighestCost_Outer, strVMEZUnits, DFMRuleSetUnits_Geometry)
                dblMTW_Requirement_HighestCost_Inner = ConvertNumber(dblMTW_Requirement_HighestCost_Inner, strVMEZUnits, DFMRuleSetUnits_Geometry)

            End If

            For Each strNext In cstrErrors

                'Get the layer name and coordinates
                astrNextParts = strNext.Split(",")

                strLayerNumber = astrNextParts(1).Trim
                strLayerName = GetLayerNameOf(strLayerNumber, cstrLayerNames)
                strX1 = astrNextParts(2).Trim
                strY1 = astrNextParts(3).Trim
                strX2 = astrNextParts(4).Trim
                strY2 = astrNextParts(5).Trim

                Dim dblX1 As Double = 0
                Dim dblY1 As Double = 0
                Dim dblX2 As Double = 0
                Dim dblY2 As Double = 0
                Dim dblSegmentLength As Double = 0
                Dim dblMTWErrorMargin As Double = 0
                Dim strCostType As String = "HighestCost"

                Try
                    dblX1 = c2dbl(strX1, ciUS)
                    dblY1 = c2dbl(strY1, ciUS)
                    dblX2 = c2dbl(strX2, ciUS)
                    dblY2 = c2dbl(strY2, ciUS)

                    dblSegmentLength = Math.Sqrt((dblX2 - dblX1) ^ 2 + (dblY2 - dblY1) ^ 2)

                    If strVMEZUnits <> DFMRuleSetUnits_Geometry Then
                        dblSegmentLength = ConvertNumber(dblSegmentLength, strVMEZUnits, DFMRuleSetUnits_Geometry)

                    End If


                    Select Case DFMRuleSetUnits_Geometry
                        Case "in"
                            dblSegmentLength = Math.Round(dblSegmentLength, 6)
                        Case "mil"
                            dblSegmentLength = Math.Round(dblSegmentLength, 3)
                        Case "cm"
                            dblSegmentLength = Math.Round(dblSegmentLength, 5)
                        Case "mm"
                            dblSegmentLength = Math.Round(dblSegmentLength, 4)
                        Case Else
                            MessageBox.Show("Additional cases need to be handled in CMST_Minimum_Trace_Width; SeparateErrorsAccordingToCost;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Select

                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Error While Trying to Determine MTW Error Margin", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

                'The errors passed in may come from both outer and inner layers, which can have
                'different highest cost thresholds, so the threshold is chosen by the layer of each error

                Dim blnExecuteErrorCode As Boolean = False

                ' The side is chosen by layer name, so any layer not named TopCopper or
                ' BottomCopper is judged against the inner threshold.
                Select Case strLayerName
                    Case "TopCopper", "BottomCopper"

                        If dblSegmentLength < dblMTW_Requirement_HighestCost_Outer Then

                            ' A width below the threshold is still not reported when
                            ' ValuesAreCloseEnough accepts it and the threshold with the '2.1%'
                            ' argument.
                            If ValuesAreCloseEnough("2.1%", dblMTW_Requirement_HighestCost_Outer, dblSegmentLength) Then
                                blnExecuteErrorCode = False
                            Else
                                blnExecuteErrorCode = True
                            End If

                        End If

                    Case Else


                        If dblSegmentLength < dblMTW_Requirement_HighestCost_Inner Then

                            If ValuesAreCloseEnough("2.1%", dblMTW_Requirement_HighestCost_Inner, dblSegmentLength) Then
                                blnExecuteErrorCode = False
                            Else
                                blnExecuteErrorCode = True
                            End If

                        End If

                End Select

                If blnExecuteErrorCode Then

                    Select Case strLayerName

                        Case "TopCopper", "BottomCopper"

                            dblMTWErrorMargin = dblSegmentLength - dblMTW_Requirement_HighestCost_Outer
                            ' strMTW_Requirement_HighestCost is overwritten with the threshold of
                            ' each reported entry. After the loop it holds the last reported one,
                            ' which UpdateFormReport then writes.
                            strMTW_Requirement_HighestCost = FormatDouble(dblMTW_Requirement_HighestCost_Outer)

                        Case Else

                            dblMTWErrorMargin = dblSegmentLength - dblMTW_Requirement_HighestCost_Inner
                            strMTW_Requirement_HighestCost = FormatDouble(dblMTW_Requirement_HighestCost_Inner)

                    End Select

                    strMTW = FormatDouble(dblSegmentLength) & " " & DFMRuleSetUnits_Geometry
                    strErrorMargin = FormatDouble(dblMTWErrorMargin) & " " & DFMRuleSetUnits_Geometry

                    'Make the error marker by classifying the errors
                    strErrorMarkerBody = "ShowNextError| " & strLayerNumber & "| Arrow| " & strX1 & "| " & strY1 & "| " & strX2 & "| " & strY2 & "| "
                    strX1 &= " " & strVMEZUnits
                    strY1 &= " " & strVMEZUnits
                    strX2 &= " " & strVMEZUnits
                    strY2 &= " " & strVMEZUnits
                    strErrorMarkerMessage = "A minimum trace width error" & ControlChars.NewLine & _
                    "was found on layer """ & strLayerName & """ at " & ControlChars.NewLine & _
                    "(X = " & strX1 & ", Y = " & strY1 & ")" & ControlChars.NewLine & _
                    "(X = " & strX2 & ", Y = " & strY2 & ")" & ControlChars.NewLine & _
                    "MTW = " & strMTW

                    cstrErrors_HighestCost.Add(strErrorMarkerBody & strErrorMarkerMessage)

                    cstrLabelDetails_HighestCost.Add( _
                    strCostType & "| " & _
                    strLayerNumber & "| " & _
                    strLayerName & "| " & _
                    strX1 & "| " & _
                    strY1 & "| " & _
                    strX2 & "| " & _
                    strY2 & "| " & _
                    strMTW & "| " & _
                    strErrorMargin & "| " & _
                    strMTW_Requirement_HighestCost & " " & DFMRuleSetUnits_Geometry & "| " & _
                    strErrorMarkerMessage)

                    ErrorQty_HighestCost += 1
                    ErrorQty += 1

                End If

            Next

        End If

    End Sub

    ''' <summary>
    ''' Warning counterpart of BuildHighestCostErrorCollection: every warning line becomes a
    ''' HighestCost warning with a 'ShowNextWarning' marker. Margins use the stored outer or inner
    ''' threshold as it is, and the requirement text is the stored formatted value.
    ''' </summary>
    Private Sub BuildHighestCostWarningCollection(ByVal cstrWarningCollection As Collection(Of String))

        WarningQty = 0
        WarningQty_LowestCost = 0
        WarningQty_MediumCost = 0
        WarningQty_HighestCost = 0

        If cstrWarnings_LowestCost.Count <> 0 Then cstrWarnings_LowestCost.Clear()
        If cstrWarnings_MediumCost.Count <> 0 Then cstrWarnings_MediumCost.Clear()
        If cstrWarnings_HighestCost.Count <> 0 Then cstrWarnings_HighestCost.Clear()

        If cstrLabelDetails_LowestCost.Count <> 0 Then cstrLabelDetails_LowestCost.Clear()
        If cstrLabelDetails_MediumCost.Count <> 0 Then cstrLabelDetails_MediumCost.Clear()
        If cstrLabelDetails_HighestCost.Count <> 0 Then cstrLabelDetails_HighestCost.Clear()

        If cstrWarnings.Count <> 0 Then

            For Each strNext In cstrWarnings

                'Get the layer name and coordinates
                astrNextParts = strNext.Split(",")

                strLayerNumber = astrNextParts(1).Trim
                strLayerName = GetLayerNameOf(strLayerNumber, cstrLayerNames)
                strX1 = astrNextParts(2).Trim
                strY1 = astrNextParts(3).Trim
                strX2 = astrNextParts(4).Trim
                strY2 = astrNextParts(5).Trim

                Dim dblX1 As Double = 0
                Dim dblY1 As Double = 0
                Dim dblX2 As Double = 0
                Dim dblY2 As Double = 0
                Dim dblSegmentLength As Double = 0
                Dim dblMTWErrorMargin As Double = 0
                Dim strCostType As String = "HighestCost"

                Try
                    dblX1 = c2dbl(strX1, ciUS)
                    dblY1 = c2dbl(strY1, ciUS)
                    dblX2 = c2dbl(strX2, ciUS)
                    dblY2 = c2dbl(strY2, ciUS)

                    dblSegmentLength = Math.Sqrt((dblX2 - dblX1) ^ 2 + (dblY2 - dblY1) ^ 2)

                    If strVMEZUnits <> DFMRuleSetUnits_Geometry Then
                        dblSegmentLength = ConvertNumber(dblSegmentLength, strVMEZUnits, DFMRuleSetUnits_Geometry)

                    End If


                    Select Case DFMRuleSetUnits_Geometry
                        Case "in"
                            dblSegmentLength = Math.Round(dblSegmentLength, 6)
                        Case "mil"
                            dblSegmentLength = Math.Round(dblSegmentLength, 3)
                        Case "cm"
                            dblSegmentLength = Math.Round(dblSegmentLength, 5)
                        Case "mm"
                            dblSegmentLength = Math.Round(dblSegmentLength, 4)
                        Case Else
                            MessageBox.Show("Additional cases need to be handled in CMST_Minimum_Trace_Width; SeparateWarningsAccordingToCost;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End Select

                    Select Case strLayerName

                        Case "TopCopper", "BottomCopper"

                            dblMTWErrorMargin = dblSegmentLength - dblMTW_Requirement_HighestCost_Outer
                            strMTW_Requirement_HighestCost = strMTW_Requirement_HighestCost_Outer

                        Case Else

                            dblMTWErrorMargin = dblSegmentLength - dblMTW_Requirement_HighestCost_Inner
                            strMTW_Requirement_HighestCost = strMTW_Requirement_HighestCost_Inner

                    End Select

                    strMTW = FormatDouble(dblSegmentLength) & " " & DFMRuleSetUnits_Geometry
                    strErrorMargin = FormatDouble(dblMTWErrorMargin) & " " & DFMRuleSetUnits_Geometry

                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Warning While Trying to Determine MTW Warning Margin", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End Try

                'Make the warning marker
                strErrorMarkerBody = "ShowNextWarning| " & strLayerNumber & "| Arrow| " & strX1 & "| " & strY1 & "| " & strX2 & "| " & strY2 & "| "
                strX1 &= " " & strVMEZUnits
                strY1 &= " " & strVMEZUnits
                strX2 &= " " & strVMEZUnits
                strY2 &= " " & strVMEZUnits
                strErrorMarkerMessage = "A minimum trace width Warning" & ControlChars.NewLine & _
                "was found on layer """ & strLayerName & """ at " & ControlChars.NewLine & _
                "(X = " & strX1 & ", Y = " & strY1 & ")" & ControlChars.NewLine & _
                "(X = " & strX2 & ", Y = " & strY2 & ")" & ControlChars.NewLine & _
                "MTW = " & strMTW

                cstrWarnings_HighestCost.Add(strErrorMarkerBody & strErrorMarkerMessage)

                cstrLabelDetails_HighestCost.Add( _
                strCostType & "| " & _
                strLayerNumber & "| " & _
                strLayerName & "| " & _
                strX1 & "| " & _
                strY1 & "| " & _
                strX2 & "| " & _
                strY2 & "| " & _
                strMTW & "| " & _
                strErrorMargin & "| " & _
                strMTW_Requirement_HighestCost & " " & DFMRuleSetUnits_Geometry & "| " & _
                strErrorMarkerMessage)

                WarningQty_HighestCost += 1
                WarningQty += 1

            Next

        End If

    End Sub

    ''' <summary>
    ''' Turns each 'layer,X1,Y1,X2,Y2' reply line into 'layer | width unit', where the width is the
    ''' distance between the two points, converted to rule-set units and rounded. For
    ''' '3,0,0,0.003,0.004' with a rule set in inches, this gives '3 | 0.005 in'. Unlike result
    ''' lines, these lines have the layer number at position 0. A line that fails to parse shows a
    ''' message and is left out.
    ''' </summary>
    Private Function CalculateMTWValuesByLayer() As Collection(Of String)

        Dim cstrMTWByLayer As New Collection(Of String)
        Dim strLayer As String = ""

        For i As Integer = 0 To cstrMinimumTraceWidthByLayer.Count - 1

            strLayer = cstrMinimumTraceWidthByLayer(i)

            'Get the layer number and coordinates
            Dim astrLayerParts() As String = strLayer.Split(",")

            strLayerNumber = astrLayerParts(0).Trim
            strX1 = astrLayerParts(1).Trim
            strY1 = astrLayerParts(2).Trim
            strX2 = astrLayerParts(3).Trim
            strY2 = astrLayerParts(4).Trim

            Dim dblX1 As Double = 0
            Dim dblY1 As Double = 0
            Dim dblX2 As Double = 0
            Dim dblY2 As Double = 0
            Dim dblSegmentLength As Double = 0
            Dim dblUnused As Double = 0
            Dim strCostType As String = ""

            Try
                dblX1 = c2dbl(strX1, ciUS)
                dblY1 = c2dbl(strY1, ciUS)
                dblX2 = c2dbl(strX2, ciUS)
                dblY2 = c2dbl(strY2, ciUS)

                dblSegmentLength = Math.Sqrt((dblX2 - dblX1) ^ 2 + (dblY2 - dblY1) ^ 2)

                If strVMEZUnits <> DFMRuleSetUnits_Geometry Then
                    dblSegmentLength = ConvertNumber(dblSegmentLength, strVMEZUnits, DFMRuleSetUnits_Geometry)

                End If

                Select Case DFMRuleSetUnits_Geometry
                    Case "in"
                        dblSegmentLength = Math.Round(dblSegmentLength, 6)
                    Case "mil"
                        dblSegmentLength = Math.Round(dblSegmentLength, 3)
                    Case "cm"
                        dblSegmentLength = Math.Round(dblSegmentLength, 5)
                    Case "mm"
                        dblSegmentLength = Math.Round(dblSegmentLength, 4)
                    Case Else
                        MessageBox.Show("Additional cases need to be handled in CMST_Minimum_Trace_Width; SeparateErrorsAccordingToCost;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Select

                strMTW = FormatDouble(dblSegmentLength) & " " & DFMRuleSetUnits_Geometry
                cstrMTWByLayer.Add(strLayerNumber & " | " & strMTW)

            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

        Next

        Return cstrMTWByLayer

    End Function

    ''' <summary>
    ''' Applies the current view. It recalculates margins for the chosen cost in single-weight mode,
    ''' clears old markers, finds the range to show and writes a new marker file for it. It then
    ''' sets the DFM status and status icons and updates the quote form's buttons and counts. It
    ''' reuses the stored results and runs again on every radio-button change.
    ''' </summary>
    Private Sub EvaluateResults()

        'With what has been gathered so far, show what needs to be shown, set the DFM status, and, where possible, update the stackups

        Dim strMarkerFile As String

        ' Only the single-weight path recalculates margins. On the outer/inner path each margin
        ' was computed against its own layer's threshold, and RecalculateErrorMargins would
        ' replace it with a margin against one shared value.
        If strSelectedCopperWeight_Outer = "" Then
            'Calculate the MTW Error Margins determined by the most recent costing
            RecalculateErrorMargins(SelectedCostType)

        End If

        ' Any existing marker file is deleted and the markers hidden before a new file may be
        ' written for the new view.
        If System.IO.File.Exists(TempDirectory & "\" & m_strMarkerFileName) Then

            Try
                System.IO.File.Delete(TempDirectory & "\" & m_strMarkerFileName)
                WF_DFMResults("", "ShowErrors, False")
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

        End If

        ' On the outer/inner path cstrWarnings is empty, so only errors count here.
        Dim intErrorCount As Integer = cstrErrors.Count + cstrWarnings.Count

        If intErrorCount <> 0 Then

            DetermineStartAndEndIndex()

            If Not intStartIndex = -1 Then

                btnShowNext.Enabled = True

                ' Only entries from intStartIndex to intEndIndex go into the marker file, so the
                ' viewer shows just the current view.
                CreateErrorMarkerFile(cstrErrorMarkers, intStartIndex, intEndIndex, m_strMarkerFileName)

                'Show the errors
                WF_DFMResults("No", "ShowErrors, True, " & m_strMarkerFileName)

                ' ShowNextError then moves this to the first entry of the range.
                intErrorNumber = 0

            End If

        Else

            If cstrLabelDetails.Count <> 0 Then cstrLabelDetails.Clear()

        End If

        ' DetermineDFMStatus also sets the status icons, so it runs after the results for this
        ' view are in place.
        DFMStatus = DetermineDFMStatus()

        Select Case DFMStatus
            Case "OK", "Warning"

                'No errors found - enable next step
                SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
                ' In automatic mode the flow advances unless this step is the one to stop after.
                If AutoOrManual = "Auto" AndAlso StopAfter <> DFMTitle Then
                    SetEZPCBQuoteProperty("Advance", "True")
                End If

                'No errors or warnings found
                WF_DFMResults("", "ZoomIn, Home")

                ' With status OK, any leftover marker file is removed and the view is reset.
                If DFMStatus = "OK" Then

                    strMarkerFile = TempDirectory & "\" & m_strMarkerFileName

                    If System.IO.File.Exists(strMarkerFile) Then

                        'Remove all markers from the current DFM Rule and go on
                        Try
                            System.IO.File.Delete(TempDirectory & "\" & m_strMarkerFileName)
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try

                        WF_DFMResults("", "ShowErrors, False")
                        WF_DFMResults("", "ZoomIn, Home")
                        WF_DFMResults("Yes", "")

                    End If

                End If

            ' The first error is shown at once, Next is disabled and Advance is set to False.
            Case "Error"

                'If there are errors found, show the first error
                Me.ShowNextError()

                'Disable the next button
                SetEZPCBQuoteProperty("NextButtonStatus", "Disabled")

                'Turn off the advance flag to stop the Timertick from advancing in automode
                SetEZPCBQuoteProperty("Advance", "False")

        End Select

        'Update the quoting form with the error and warning count
        Select Case SelectedCostType

            ' The counts reported follow the same cumulative rule as the views: lowest includes
            ' all costs, and medium includes highest.
            Case "LowestCost"

                SetEZPCBQuoteProperty("ErrorCount", ErrorQty.ToString)
                SetEZPCBQuoteProperty("WarningCount", WarningQty.ToString)

            Case "MediumCost"

                SetEZPCBQuoteProperty("ErrorCount", (ErrorQty_MediumCost + ErrorQty_HighestCost).ToString)
                SetEZPCBQuoteProperty("WarningCount", (WarningQty_MediumCost + WarningQty_HighestCost).ToString)

            Case "HighestCost"

                SetEZPCBQuoteProperty("ErrorCount", ErrorQty_HighestCost.ToString)
                SetEZPCBQuoteProperty("WarningCount", WarningQty_HighestCost.ToString)

            Case Else : MessageBox.Show("Additional cases need to be handled in CMST_Minimum_Trace_Width; EvaluateResults;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Select

    End Sub

    ''' <summary>
    ''' Merges the per-cost collections into the order the index ranges assume: errors highest,
    ''' medium, lowest, then warnings in the same order. Because highest comes first, each cheaper
    ''' view is a prefix of the next. With 2 highest and 3 medium errors, the highest view is
    ''' entries 0 to 1 and the medium view 0 to 4. Label details are merged highest, medium, lowest,
    ''' each group holding its errors before its warnings.
    ''' </summary>
    Friend Overrides Sub CreateErrorMarkerCollection()
        'With the board units, create the error marker collection from the highest down to the lowest cost markers
        If cstrErrorMarkers.Count <> 0 Then cstrErrorMarkers.Clear()

        If cstrErrors_HighestCost.Count <> 0 Then
            For Each strNext In cstrErrors_HighestCost
                cstrErrorMarkers.Add(strNext)
            Next
        End If

        If cstrErrors_MediumCost.Count <> 0 Then
            For Each strNext In cstrErrors_MediumCost
                cstrErrorMarkers.Add(strNext)
            Next
        End If

        If cstrErrors_LowestCost.Count <> 0 Then
            For Each strNext In cstrErrors_LowestCost
                cstrErrorMarkers.Add(strNext)
            Next
        End If

        If cstrWarnings_HighestCost.Count <> 0 Then
            For Each strNext In cstrWarnings_HighestCost
                cstrErrorMarkers.Add(strNext)
            Next
        End If

        If cstrWarnings_MediumCost.Count <> 0 Then
            For Each strNext In cstrWarnings_MediumCost
                cstrErrorMarkers.Add(strNext)
            Next
        End If

        If cstrWarnings_LowestCost.Count <> 0 Then
            For Each strNext In cstrWarnings_LowestCost
                cstrErrorMarkers.Add(strNext)
            Next
        End If


        'Create the label detail collection from the highest to the lowest cost label markers
        If cstrLabelDetails.Count <> 0 Then cstrLabelDetails.Clear()

        For Each strNext In cstrLabelDetails_HighestCost
            cstrLabelDetails.Add(strNext)
        Next

        For Each strNext In cstrLabelDetails_MediumCost
            cstrLabelDetails.Add(strNext)
        Next

        For Each strNext In cstrLabelDetails_LowestCost
            cstrLabelDetails.Add(strNext)
        Next


        Me.ErrorMarkers = cstrErrorMarkers
        Me.LabelDetails = cstrLabelDetails

    End Sub

    ''' <summary>
    ''' Rewrites the error margin and requirement of every label detail for the given cost type,
    ''' using the width stored at position 7. In a culture with a period separator, a width of
    ''' '0.004 in' with a medium threshold of 0.006 gets margin '-0.002 in' and requirement '0.006
    ''' in'.
    ''' </summary>
    Public Overrides Sub RecalculateErrorMargins(ByVal strCostType As String)

        Dim dblSegmentLength As Double = 0
        Dim dblMTWErrorMargin As Double = 0
        Dim strSpaceBreaker() As String = Nothing

        Dim cstrLabelDetailsUpdated As New Collection(Of String)
        Dim strLabelDetailsUpdated As String = ""

        If cstrLabelDetails.Count <> 0 Then

            'Loop through the collection of label details, converting the Error Margin to the cost type selected
            For intLoop = 0 To cstrLabelDetails.Count - 1

                strNext = cstrLabelDetails(intLoop)
                astrNextParts = strNext.Split("|")

                'Calculate the minimum trace width value
                strMTW = astrNextParts(7).Trim 'strMTW = "0.0041 mil"

                ' "0.0041 mil" splits to "0.0041".
                strSpaceBreaker = strMTW.Split(" ")

                strMTW = strSpaceBreaker(0).Trim

                Try
                    ' The width was written by FormatDouble in the rule-set culture, so it is read
                    ' back with the same culture.
                    dblSegmentLength = c2dbl(strMTW, m_DFMRuleSetCulture)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try

                'Calculate the error margin
                Dim strMarginMessage As String = ""
                Select Case strCostType

                    Case "LowestCost"
                        dblMTWErrorMargin = dblSegmentLength - dblMTW_Requirement_LowestCost
                        strMarginMessage = FormatDouble(dblMTW_Requirement_LowestCost) & " " & DFMRuleSetUnits_Geometry
                    Case "MediumCost"
                        dblMTWErrorMargin = dblSegmentLength - dblMTW_Requirement_MediumCost
                        strMarginMessage = FormatDouble(dblMTW_Requirement_MediumCost) & " " & DFMRuleSetUnits_Geometry
                    Case "HighestCost"
                        dblMTWErrorMargin = dblSegmentLength - dblMTW_Requirement_HighestCost
                        strMarginMessage = FormatDouble(dblMTW_Requirement_HighestCost) & " " & DFMRuleSetUnits_Geometry

                End Select

                'Place the new error margin and requirement value in the correct position in the array and add it to the updated collection of label details
                strErrorMargin = FormatDouble(dblMTWErrorMargin) & " " & DFMRuleSetUnits_Geometry
                ' Positions 8 and 9 are the margin and the requirement in the label detail layout;
                ' the other parts are kept.
                astrNextParts(8) = strErrorMargin
                astrNextParts(9) = strMarginMessage
                strLabelDetailsUpdated = ""

                ' All parts but the last are trimmed and joined with ' | '. The final message part
                ' is appended as built, and ShowNextError's split-and-trim reading still accepts
                ' the result.
                For intLoop2 As Integer = 0 To astrNextParts.GetUpperBound(0) - 1
                    strLabelDetailsUpdated &= astrNextParts(intLoop2).Trim & " | "
                Next
                strLabelDetailsUpdated &= astrNextParts(astrNextParts.GetUpperBound(0))

                cstrLabelDetailsUpdated.Add(strLabelDetailsUpdated)

            Next

        End If

        'Clear the label details collection and replace it with the updated label details collection
        If cstrLabelDetails.Count <> 0 Then cstrLabelDetails.Clear()
        For Each strNext In cstrLabelDetailsUpdated
            cstrLabelDetails.Add(strNext)
        Next

        Me.LabelDetails = cstrLabelDetails

    End Sub

    ''' <summary>
    ''' Sets the inclusive range of the merged collections for the current view. Errors start at 0
    ''' and warnings at ErrorQty, and the end adds the counts of the chosen cost and all dearer
    ''' ones. With 2 highest, 3 medium and 1 lowest error, the views are 0 to 1, 0 to 4 and 0 to 5.
    ''' With 1 highest warning, the highest warning view is 6 to 6. Both stay -1 when the view is
    ''' empty.
    ''' </summary>
    Private Sub DetermineStartAndEndIndex()
        intStartIndex = -1
        intEndIndex = -1

        Select Case strErrorsOrWarnings

            Case "Errors"

                Select Case SelectedCostType

                    Case "HighestCost"

                        'Determine start and end index Highest 
                        If ErrorQty_HighestCost <> 0 Then
                            intStartIndex = 0
                            intEndIndex = ErrorQty_HighestCost - 1
                        End If

                    Case "MediumCost"

                        'Determine start and end index Medium
                        If ErrorQty_MediumCost <> 0 Then
                            intStartIndex = 0
                            intEndIndex = ErrorQty_HighestCost + ErrorQty_MediumCost - 1
                        Else
                            If ErrorQty_HighestCost <> 0 Then
                                intStartIndex = 0
                                intEndIndex = ErrorQty_HighestCost - 1
                            End If
                        End If

                    Case "LowestCost"

                        'Determine start and end index Lowest
                        If ErrorQty_LowestCost <> 0 Then
                            intStartIndex = 0
                            intEndIndex = ErrorQty_HighestCost + ErrorQty_MediumCost + ErrorQty_LowestCost - 1
                        Else
                            ' For the lowest view without lowest-cost errors, the range covers the
                            ' highest and medium errors.
                            If ErrorQty_HighestCost + ErrorQty_MediumCost <> 0 Then
                                intStartIndex = 0
                                intEndIndex = ErrorQty_HighestCost + ErrorQty_MediumCost - 1
                            End If
                        End If

                    Case Else : MessageBox.Show("Additional cases need to be handled in CMST_Minimum_Trace_Width; DetermineStartAndEndIndex;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)

                End Select

            Case "Warnings"

                Select Case SelectedCostType

                    Case "HighestCost"

                        'Determine start and end index Highest 
                        If WarningQty_HighestCost <> 0 Then
                            ' Warnings begin right after all errors in the merged order, so
                            ' ErrorQty is their start index.
                            intStartIndex = ErrorQty
                            intEndIndex = ErrorQty + WarningQty_HighestCost - 1
                        End If


                    Case "MediumCost"

                        'Determine start and end index Medium
                        If WarningQty_MediumCost <> 0 Then
                            intStartIndex = ErrorQty
                            intEndIndex = ErrorQty + WarningQty_HighestCost + WarningQty_MediumCost - 1
                        Else
                            If WarningQty_HighestCost <> 0 Then
                                intStartIndex = ErrorQty
                                intEndIndex = ErrorQty + WarningQty_HighestCost - 1
                            End If
                        End If

                    Case "LowestCost"

                        'Determine start and end index Lowest
                        If WarningQty_LowestCost <> 0 Then
                            intStartIndex = ErrorQty
                            intEndIndex = ErrorQty + WarningQty_HighestCost + WarningQty_MediumCost + WarningQty_LowestCost - 1
                        Else
                            If WarningQty_HighestCost + WarningQty_MediumCost <> 0 Then
                                intStartIndex = ErrorQty
                                intEndIndex = ErrorQty + WarningQty_HighestCost + WarningQty_MediumCost - 1
                            End If
                        End If

                    Case Else : MessageBox.Show("Additional cases need to be handled in CMST_Minimum_Trace_Width; DetermineStartAndEndIndex;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                End Select

            Case Else : MessageBox.Show("Additional cases need to be handled in CMST_Minimum_Trace_Width; DetermineStartAndEndIndex;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)


        End Select

    End Sub

    ''' <summary>
    ''' Resets every status icon, then marks layers with warnings (image 2) and layers with errors
    ''' (image 1) for the cost types in the current view. It returns 'Error', 'Warning' or 'OK'.
    ''' Errors are marked last, so a layer with both shows the error icon. Each marker's layer
    ''' number, at position 1, is turned into a layer name and matched against the status label name
    ''' after 'lblStatus'. A layer with no matching label stays unmarked.
    ''' </summary>
    Public Overrides Function DetermineDFMStatus() As String

        Dim strDFMStatus As String = "OK"

        'Reset the status labels
        Dim lbl As Label
        Dim strLabelNameFirstPart As String = ""
        Dim strLabelNameSecondPart As String = ""
        For Each ctrlControl As Control In pnlErrorSummary.Controls
            If ctrlControl.GetType.Name = "Label" Then
                lbl = CType(ctrlControl, Label)
                ' A length greater than nine leaves a suffix to compare and excludes names too
                ' short for the nine-character prefix test.
                If lbl.Name.Length > 9 Then
                    strLabelNameFirstPart = lbl.Name.Substring(0, 9)
                    If strLabelNameFirstPart = "lblStatus" Then
                        lbl.ImageIndex = 0
                    End If
                End If
            End If
        Next

        Select Case SelectedCostType

            Case "HighestCost"

                'Turn the highest cost status labels on off according to warnings found
                If WarningQty_HighestCost <> 0 Then
                    strDFMStatus = "Warning"
                    For Each strNext In cstrWarnings_HighestCost
                        astrNextParts = strNext.Split("|")
                        strLayerName = GetLayerNameOf(astrNextParts(1).Trim, cstrLayerNames)
                        For Each ctrlControl As Control In pnlErrorSummary.Controls
                            If ctrlControl.GetType.Name = "Label" Then
                                lbl = CType(ctrlControl, Label)
                                If lbl.Name.Length > 9 Then
                                    strLabelNameFirstPart = lbl.Name.Substring(0, 9)
                                    If strLabelNameFirstPart = "lblStatus" Then
                                        strLabelNameSecondPart = lbl.Name.Substring(9)
                                        If strLabelNameSecondPart = strLayerName Then
                                            'Mark them with "warning" status
                                            lbl.ImageIndex = 2
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    Next
                Else
                    ' With no warnings in this view the detail labels are set to N/A. The error
                    ' pass below may still find errors, and EvaluateResults then shows the first
                    ' one.
                    SetLabelsToNA()
                End If

            Case "MediumCost"

                'Turn the medium cost status labels on off according to warnings found
                If WarningQty_HighestCost + WarningQty_MediumCost <> 0 Then
                    strDFMStatus = "Warning"
                    For Each strNext In cstrWarnings_HighestCost
                        astrNextParts = strNext.Split("|")

                        strLayerName = GetLayerNameOf(astrNextParts(1).Trim, cstrLayerNames)
                        For Each ctrlControl As Control In pnlErrorSummary.Controls
                            If ctrlControl.GetType.Name = "Label" Then
                                lbl = CType(ctrlControl, Label)
                                If lbl.Name.Length > 9 Then
                                    strLabelNameFirstPart = lbl.Name.Substring(0, 9)
                                    If strLabelNameFirstPart = "lblStatus" Then
                                        strLabelNameSecondPart = lbl.Name.Substring(9)
                                        If strLabelNameSecondPart = strLayerName Then
                                            'Mark them with "warning" status
                                            lbl.ImageIndex = 2
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    Next
                    For Each strNext In cstrWarnings_MediumCost
                        astrNextParts = strNext.Split("|")

                        strLayerName = GetLayerNameOf(astrNextParts(1).Trim, cstrLayerNames)
                        For Each ctrlControl As Control In pnlErrorSummary.Controls
                            If ctrlControl.GetType.Name = "Label" Then
                                lbl = CType(ctrlControl, Label)
                                If lbl.Name.Length > 9 Then
                                    strLabelNameFirstPart = lbl.Name.Substring(0, 9)
                                    If strLabelNameFirstPart = "lblStatus" Then
                                        strLabelNameSecondPart = lbl.Name.Substring(9)
                                        If strLabelNameSecondPart = strLayerName Then
                                            'Mark them with "warning" status
                                            lbl.ImageIndex = 2
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    Next
                Else
                    SetLabelsToNA()
                End If

            Case "LowestCost"

                'Turn the lowest cost status labels on off according to warnings found
                If WarningQty <> 0 Then
                    strDFMStatus = "Warning"
                    For Each strNext In cstrWarnings_HighestCost
                        astrNextParts = strNext.Split("|")

                        strLayerName = GetLayerNameOf(astrNextParts(1).Trim, cstrLayerNames)
                        For Each ctrlControl As Control In pnlErrorSummary.Controls
                            If ctrlControl.GetType.Name = "Label" Then
                                lbl = CType(ctrlControl, Label)
                                If lbl.Name.Length > 9 Then
                                    strLabelNameFirstPart = lbl.Name.Substring(0, 9)
                                    If strLabelNameFirstPart = "lblStatus" Then
                                        strLabelNameSecondPart = lbl.Name.Substring(9)
                                        If strLabelNameSecondPart = strLayerName Then
                                            'Mark them with "warning" status
                                            lbl.ImageIndex = 2
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    Next
                    For Each strNext In cstrWarnings_MediumCost
                        astrNextParts = strNext.Split("|")

                        strLayerName = GetLayerNameOf(astrNextParts(1).Trim, cstrLayerNames)
                        For Each ctrlControl As Control In pnlErrorSummary.Controls
                            If ctrlControl.GetType.Name = "Label" Then
                                lbl = CType(ctrlControl, Label)
                                If lbl.Name.Length > 9 Then
                                    strLabelNameFirstPart = lbl.Name.Substring(0, 9)
                                    If strLabelNameFirstPart = "lblStatus" Then
                                        strLabelNameSecondPart = lbl.Name.Substring(9)
                                        If strLabelNameSecondPart = strLayerName Then
                                            'Mark them with "warning" status
                                            lbl.ImageIndex = 2
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    Next
                    For Each strNext In cstrWarnings_LowestCost
                        astrNextParts = strNext.Split("|")
                        strLayerName = GetLayerNameOf(astrNextParts(1).Trim, cstrLayerNames)
                        For Each ctrlControl As Control In pnlErrorSummary.Controls
                            If ctrlControl.GetType.Name = "Label" Then
                                lbl = CType(ctrlControl, Label)
                                If lbl.Name.Length > 9 Then
                                    strLabelNameFirstPart = lbl.Name.Substring(0, 9)
                                    If strLabelNameFirstPart = "lblStatus" Then
                                        strLabelNameSecondPart = lbl.Name.Substring(9)
                                        If strLabelNameSecondPart = strLayerName Then
                                            'Mark them with "warning" status
                                            lbl.ImageIndex = 2
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    Next
                Else
                    SetLabelsToNA()
                End If

        End Select

        Select Case SelectedCostType

            Case "HighestCost"

                'Turn the highest cost status labels on off according to errors found
                If ErrorQty_HighestCost <> 0 Then
                    ' Any error in the view makes the status 'Error', replacing 'Warning'.
                    strDFMStatus = "Error"
                    For Each strNext In cstrErrors_HighestCost
                        astrNextParts = strNext.Split("|")
                        strLayerName = GetLayerNameOf(astrNextParts(1).Trim, cstrLayerNames)
                        For Each ctrlControl As Control In pnlErrorSummary.Controls
                            If ctrlControl.GetType.Name = "Label" Then
                                lbl = CType(ctrlControl, Label)
                                If lbl.Name.Length > 9 Then
                                    strLabelNameFirstPart = lbl.Name.Substring(0, 9)
                                    If strLabelNameFirstPart = "lblStatus" Then
                                        strLabelNameSecondPart = lbl.Name.Substring(9)
                                        If strLabelNameSecondPart = strLayerName Then
                                            'Mark them with "error" status
                                            lbl.ImageIndex = 1
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    Next
                Else
                    SetLabelsToNA()
                End If

            Case "MediumCost"

                'Turn the medium cost status labels on off according to errors found
                If ErrorQty_HighestCost + ErrorQty_MediumCost <> 0 Then
                    strDFMStatus = "Error"
                    For Each strNext In cstrErrors_HighestCost
                        astrNextParts = strNext.Split("|")
                        strLayerName = GetLayerNameOf(astrNextParts(1).Trim, cstrLayerNames)
                        For Each ctrlControl As Control In pnlErrorSummary.Controls
                            If ctrlControl.GetType.Name = "Label" Then
                                lbl = CType(ctrlControl, Label)
                                If lbl.Name.Length > 9 Then
                                    strLabelNameFirstPart = lbl.Name.Substring(0, 9)
                                    If strLabelNameFirstPart = "lblStatus" Then
                                        strLabelNameSecondPart = lbl.Name.Substring(9)
                                        If strLabelNameSecondPart = strLayerName Then
                                            'Mark them with "error" status
                                            lbl.ImageIndex = 1
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    Next
                    For Each strNext In cstrErrors_MediumCost
                        astrNextParts = strNext.Split("|")
                        strLayerName = GetLayerNameOf(astrNextParts(1).Trim, cstrLayerNames)
                        For Each ctrlControl As Control In pnlErrorSummary.Controls
                            If ctrlControl.GetType.Name = "Label" Then
                                lbl = CType(ctrlControl, Label)
                                If lbl.Name.Length > 9 Then
                                    strLabelNameFirstPart = lbl.Name.Substring(0, 9)
                                    If strLabelNameFirstPart = "lblStatus" Then
                                        strLabelNameSecondPart = lbl.Name.Substring(9)
                                        If strLabelNameSecondPart = strLayerName Then
                                            'Mark them with "error" status
                                            lbl.ImageIndex = 1
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    Next
                Else
                    SetLabelsToNA()
                End If

            Case "LowestCost"

                'Turn the lowest cost status labels on off according to errors found
                If ErrorQty <> 0 Then
                    strDFMStatus = "Error"
                    For Each strNext In cstrErrors_HighestCost
                        astrNextParts = strNext.Split("|")
                        strLayerName = GetLayerNameOf(astrNextParts(1).Trim, cstrLayerNames)
                        For Each ctrlControl As Control In pnlErrorSummary.Controls
                            If ctrlControl.GetType.Name = "Label" Then
                                lbl = CType(ctrlControl, Label)
                                If lbl.Name.Length > 9 Then
                                    strLabelNameFirstPart = lbl.Name.Substring(0, 9)
                                    If strLabelNameFirstPart = "lblStatus" Then
                                        strLabelNameSecondPart = lbl.Name.Substring(9)
                                        If strLabelNameSecondPart = strLayerName Then
                                            'Mark them with "error" status
                                            lbl.ImageIndex = 1
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    Next
                    For Each strNext In cstrErrors_MediumCost
                        astrNextParts = strNext.Split("|")
                        strLayerName = GetLayerNameOf(astrNextParts(1).Trim, cstrLayerNames)
                        For Each ctrlControl As Control In pnlErrorSummary.Controls
                            If ctrlControl.GetType.Name = "Label" Then
                                lbl = CType(ctrlControl, Label)
                                If lbl.Name.Length > 9 Then
                                    strLabelNameFirstPart = lbl.Name.Substring(0, 9)
                                    If strLabelNameFirstPart = "lblStatus" Then
                                        strLabelNameSecondPart = lbl.Name.Substring(9)
                                        If strLabelNameSecondPart = strLayerName Then
                                            'Mark them with "error" status
                                            lbl.ImageIndex = 1
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    Next
                    For Each strNext In cstrErrors_LowestCost
                        astrNextParts = strNext.Split("|")
                        strLayerName = GetLayerNameOf(astrNextParts(1).Trim, cstrLayerNames)
                        For Each ctrlControl As Control In pnlErrorSummary.Controls
                            If ctrlControl.GetType.Name = "Label" Then
                                lbl = CType(ctrlControl, Label)
                                If lbl.Name.Length > 9 Then
                                    strLabelNameFirstPart = lbl.Name.Substring(0, 9)
                                    If strLabelNameFirstPart = "lblStatus" Then
                                        strLabelNameSecondPart = lbl.Name.Substring(9)
                                        If strLabelNameSecondPart = strLayerName Then
                                            'Mark them with "error" status
                                            lbl.ImageIndex = 1
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    Next
                Else
                    SetLabelsToNA()
                End If

        End Select

        Return strDFMStatus

    End Function

    ''' <summary>
    ''' Resets the detail labels to 'TBD' before a new check.
    ''' </summary>
    Private Sub InitializeLabels()

        'Initialize the error information labels
        lblRemainingErrors.Text = "TBD"
        lblErrorMargin.Text = "TBD"
        lblLayerName.Text = "TBD"
        lblMTW.Text = "TBD"
        lblX1.Text = "TBD"
        lblY1.Text = "TBD"
        lblX2.Text = "TBD"
        lblY2.Text = "TBD"

    End Sub

    ''' <summary>
    ''' Sets the detail labels to N/A under a 'No Errors Found' summary.
    ''' </summary>
    Private Sub InitializeLabels_NoMoreErrors()

        'Initialize the error information labels
        lblRemainingErrors.Text = "No Errors Found"
        lblErrorMargin.Text = "N/A"
        lblLayerName.Text = "N/A"
        lblMTW.Text = "N/A"
        lblX1.Text = "N/A"
        lblY1.Text = "N/A"
        lblX2.Text = "N/A"
        lblY2.Text = "N/A"

    End Sub

    ''' <summary>
    ''' Sets the detail labels to N/A under a 'No Warnings Found' summary.
    ''' </summary>
    Private Sub InitializeLabels_NoMoreWarnings()

        'Initialize the warning information labels
        lblRemainingErrors.Text = "No Warnings Found"
        lblErrorMargin.Text = "N/A"
        lblLayerName.Text = "N/A"
        lblMTW.Text = "N/A"
        lblX1.Text = "N/A"
        lblY1.Text = "N/A"
        lblX2.Text = "N/A"
        lblY2.Text = "N/A"

    End Sub

    ''' <summary>
    ''' Shows a 'none found' summary for the selected cost, worded for errors or warnings according
    ''' to optErrors, and sets the detail labels to N/A.
    ''' </summary>
    Private Sub SetLabelsToNA()

        Select Case SelectedCostType
            Case "LowestCost"
                If optErrors.Checked Then
                    lblRemainingErrors.Text = "No ""Lowest Cost"" Errors found."
                Else
                    lblRemainingErrors.Text = "No ""Lowest Cost"" Warnings found."
                End If
            Case "MediumCost"
                If optErrors.Checked Then
                    lblRemainingErrors.Text = "No ""Medium Cost"" Errors found."
                Else
                    lblRemainingErrors.Text = "No ""Medium Cost"" Warnings found."
                End If
            Case "HighestCost"
                If optErrors.Checked Then
                    lblRemainingErrors.Text = "No ""Highest Cost"" Errors found."
                Else
                    lblRemainingErrors.Text = "No ""Highest Cost"" Warnings found."
                End If
        End Select

        lblErrorMargin.Text = "N/A"
        lblLayerName.Text = "N/A"
        lblMTW.Text = "N/A"
        lblX1.Text = "N/A"
        lblY1.Text = "N/A"
        lblX2.Text = "N/A"
        lblY2.Text = "N/A"

    End Sub

    ''' <summary>
    ''' Formats in the rule-set culture with at least one integer digit and three to six decimals: 5
    ''' gives '5.000' and 0.0041 gives '0.0041'. The decimal separator follows that culture, unlike
    ''' the ciUS strings sent in requests.
    ''' </summary>
    Private Function FormatDouble(ByVal dblValueToFormat As Double) As String

        Return dblValueToFormat.ToString("##0.000###", m_DFMRuleSetCulture)

    End Function

    ''' <summary>
    ''' Runs this rule without user interaction: it loads the control if needed, runs the check,
    ''' writes the report, and returns the status, ErrorQty and WarningQty. ErrorQty and WarningQty
    ''' count all cost types, whatever cost view is selected.
    ''' </summary>
    Public Overrides Function RunDFMReview() As Collection(Of String)
        'THE RUNDFMREVIEW SUB HAS BEEN PLACED IN ALL DFM CONTROLS! DO NOT DELETE ANY DFM RULES UNTIL RUNDFMREVIEW REMOVED!

        'Load the control with this call if it isn't loaded
        If blnMeLoadedAlready Then
        Else
            LoadDFMControlFromFormReport("")
        End If

        'Initialize the return value
        Dim cstrReturnResultsForThisDFMRule As New Collection(Of String)

        ' The wait cursor stays on through the check and the report update.
        Me.Cursor = Cursors.WaitCursor

        'Call the main processing function
        PerformCheck()

        UpdateFormReport(XMZFormName)

        Me.Cursor = Cursors.Arrow

        'Return the status and the error and warning counts of this DFM rule
        cstrReturnResultsForThisDFMRule.Add(DFMStatus)
        cstrReturnResultsForThisDFMRule.Add(ErrorQty.ToString)
        cstrReturnResultsForThisDFMRule.Add(WarningQty.ToString)

        Return cstrReturnResultsForThisDFMRule

    End Function

    ''' <summary>
    ''' Replaces the contents of the Minimum_Trace_Width report node with the total counts, the
    ''' requirement and error count for each cost type, and the per-layer widths. It then saves the
    ''' document through the SaveXMZFile property as 'form name|xml'.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)
        'THE UPDATEFORMREPORT SUB HAS BEEN PLACED IN ALL DFM CONTROLS! DO NOT DELETE ANY DFM RULES UNTIL UPDATEFORMREPORT REMOVED!

        'Replace the existing node with the MTW node

        Dim xmlDoc As New System.Xml.XmlDocument()
        xmlDoc = Me.GetXMLDocument(Me.XMZFormName)

        Dim xmlOldNode As System.Xml.XmlNode = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, Minimum_Trace_Width")

        ' When the lookup returns the document element itself, nothing is changed under it, but
        ' the document is still saved below.
        If Not xmlOldNode Is xmlDoc.DocumentElement Then

            ' RemoveAll also drops the node's attributes, not only its children.
            If xmlOldNode.HasChildNodes Then
                ' Remove all previous elements
                xmlOldNode.RemoveAll()
            End If

            'Insert all subnodes under the existing node
            'ERROR COUNT
            Dim xmlErrorCount As System.Xml.XmlElement = xmlDoc.CreateElement("Error_Count")
            xmlErrorCount.InnerText = ErrorQty.ToString
            xmlOldNode.AppendChild(xmlErrorCount)

            'WARNING COUNT
            Dim xmlWarningCount As System.Xml.XmlElement = xmlDoc.CreateElement("Warning_Count")
            xmlWarningCount.InnerText = WarningQty.ToString
            xmlOldNode.AppendChild(xmlWarningCount)

            'HIGHEST COST
            Dim xmlParentNodeHighestCost As System.Xml.XmlElement = xmlDoc.CreateElement("HighestCost")
            'MTW Requirement
            Dim xmlMTW_RequirementHighestCost As System.Xml.XmlElement = xmlDoc.CreateElement("MTWRequirement")
            ' The requirement strings are whatever the last threshold lookup left. On the
            ' outer/inner path that is the inner weight when inner layers were checked, otherwise
            ' the outer weight. The highest text is replaced by BuildHighestCostErrorCollection
            ' whenever it reports an entry.
            xmlMTW_RequirementHighestCost.InnerText = strMTW_Requirement_HighestCost & " " & m_DFMRuleSetUnits_Geometry
            xmlParentNodeHighestCost.AppendChild(xmlMTW_RequirementHighestCost)
            'Error Count
            Dim xmlErrorCountHighestCost As System.Xml.XmlElement = xmlDoc.CreateElement("ErrorCount")
            xmlErrorCountHighestCost.InnerText = ErrorQty_HighestCost.ToString
            xmlParentNodeHighestCost.AppendChild(xmlErrorCountHighestCost)
            'Append the element to the root
            xmlOldNode.AppendChild(xmlParentNodeHighestCost)

            'MEDIUM COST
            Dim xmlParentNodeMediumCost As System.Xml.XmlElement = xmlDoc.CreateElement("MediumCost")
            'MTW Requirement
            Dim xmlMTW_RequirementMediumCost As System.Xml.XmlElement = xmlDoc.CreateElement("MTWRequirement")
            xmlMTW_RequirementMediumCost.InnerText = strMTW_Requirement_MediumCost & " " & m_DFMRuleSetUnits_Geometry
            xmlParentNodeMediumCost.AppendChild(xmlMTW_RequirementMediumCost)
            'Error Count
            Dim xmlErrorCountMediumCost As System.Xml.XmlElement = xmlDoc.CreateElement("ErrorCount")
            xmlErrorCountMediumCost.InnerText = ErrorQty_MediumCost.ToString
            xmlParentNodeMediumCost.AppendChild(xmlErrorCountMediumCost)
            'Append the element to the root
            xmlOldNode.AppendChild(xmlParentNodeMediumCost)

            'LOWEST COST
            Dim xmlParentNodeLowestCost As System.Xml.XmlElement = xmlDoc.CreateElement("LowestCost")
            'MTW Requirement
            Dim xmlMTW_RequirementLowestCost As System.Xml.XmlElement = xmlDoc.CreateElement("MTWRequirement")
            xmlMTW_RequirementLowestCost.InnerText = strMTW_Requirement_LowestCost & " " & m_DFMRuleSetUnits_Geometry
            xmlParentNodeLowestCost.AppendChild(xmlMTW_RequirementLowestCost)
            'Error Count
            Dim xmlErrorCountLowestCost As System.Xml.XmlElement = xmlDoc.CreateElement("ErrorCount")
            xmlErrorCountLowestCost.InnerText = ErrorQty_LowestCost.ToString
            xmlParentNodeLowestCost.AppendChild(xmlErrorCountLowestCost)
            'Append the element to the root
            xmlOldNode.AppendChild(xmlParentNodeLowestCost)

            Dim strMTWValue As String = ""
            Dim dblMTWValue As Double = 0

            'Create the MTW element for each layer and add to the xml file
            Dim xmlParentNode As System.Xml.XmlElement = xmlDoc.CreateElement("MinimumTraceWidthByLayer")

            ' Each 'layer | width unit' entry becomes an MTWByLayer element holding the layer's
            ' name and width.
            For Each strMTWByLayer As String In cstrMinimumTraceWidthByLayer

                astrNextParts = strMTWByLayer.Split("|")

                strLayerNumber = astrNextParts(0).Trim
                strLayerName = GetLayerNameOf(strLayerNumber, cstrLayerNames)
                strMTWValue = astrNextParts(1).Trim

                'Add the parent node
                Dim xmlMTWParentNodeByLayer As System.Xml.XmlElement = xmlDoc.CreateElement("MTWByLayer")

                'Add the layer name
                Dim xmlLayerName As System.Xml.XmlElement = xmlDoc.CreateElement("LayerName")
                xmlLayerName.InnerText = strLayerName
                xmlMTWParentNodeByLayer.AppendChild(xmlLayerName)
                '
                'Add the minimum trace width
                Dim xmlMinimumTraceWidth As System.Xml.XmlElement = xmlDoc.CreateElement("MinimumTraceWidth")
                xmlMinimumTraceWidth.InnerText = strMTWValue
                xmlMTWParentNodeByLayer.AppendChild(xmlMinimumTraceWidth)
                'Append the parent element to the root
                xmlParentNode.AppendChild(xmlMTWParentNodeByLayer)
                ' Appending the same MinimumTraceWidthByLayer element again inside the loop only
                ' moves it to the end, so it appears once. With no per-layer entries it is not
                ' added at all.
                xmlOldNode.AppendChild(xmlParentNode)
            Next
        End If

        ' The whole document is saved, even when no node was rewritten.
        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & xmlDoc.InnerXml)

    End Sub

    Private Sub grpShow_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles grpShow.Enter

    End Sub
End Class
