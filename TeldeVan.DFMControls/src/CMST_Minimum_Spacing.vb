' Runs a minimum-spacing design check and lets the user step through its findings by cost level.
' PerformCheck fetches layer names and units, draws per-layer status labels, looks up spacing
' requirements for the selected copper weight and sends MinimumSpacing commands through
' WF_DFMResults, whose replies ProcessDFMResults stores. With separate outer and inner copper
' weights, each layer group is checked against its own highest-cost requirement; otherwise
' findings are sorted into highest, medium and lowest cost tiers. EvaluateResults then picks the
' index range for the selected mode and level, sets status icons and host properties, and
' UpdateFormReport writes the results into the XML report.
Imports System.Collections.ObjectModel

''' <summary>
''' The fields below are shared scratch state that the check methods overwrite in turn. Most of them
''' are meaningful only right after the method that sets them, so the order of calls in PerformCheck
''' and EvaluateResults matters when changing any of them.
''' </summary>
Public Class CMST_Minimum_Spacing
    Inherits DFMUserControl

    ''' <summary>
    ''' Raw result lines of the separate outer-layer and inner-layer MinimumSpacing runs.
    ''' ProcessMS_InnerAndOuterLayersDifferently clears it once per pass, then GetOuterLayerMSErrors
    ''' and GetInnerLayerMSErrors append to it in that order.
    ''' </summary>
    Private cstrMSResults As New Collection(Of String)
    Private strInnerOrOuter As String = ""
    ''' <summary>
    ''' Copper-weight text from GetCopperWeight. If it contains '|', it is split into the outer and
    ''' inner weights below; otherwise it is used as the single key into MinimumSpacings for every
    ''' layer.
    ''' </summary>
    Private strSelectedCopperWeight As String = ""
    ''' <summary>
    ''' Outer and inner copper-weight keys, each made of the second and third space-separated words
    ''' of its half, e.g. 'Outer 1 oz' gives '1 oz'. They are only assigned in PerformCheck and are
    ''' never cleared.
    ''' </summary>
    Private strSelectedCopperWeight_Outer As String = ""
    Private strSelectedCopperWeight_Inner As String = ""

    ''' <summary>
    ''' While True, optRB_CheckedChanged ignores cost-level radio changes and does not re-evaluate.
    ''' </summary>
    Private blnDontRespondToRadioButtonChanges As Boolean = False
    ''' <summary>
    ''' Guards the one-time set-up in LoadDFMControlFromFormReport so handlers are attached only
    ''' once. It also lets RunDFMReview run that set-up itself when the control has never been
    ''' loaded.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False

    Private cstrLayerNames As New Collection(Of String)
    ''' <summary>
    ''' Lines of the most recent 'MinimumSpacing' reply, replaced by ProcessDFMResults. The sorting
    ''' methods read each line as comma-separated, with the layer number at index 1 and X1, Y1, X2,
    ''' Y2 at indexes 2 to 5.
    ''' </summary>
    Private cstrDFMResults As New Collection(Of String)
    ''' <summary>
    ''' 1-based position of the finding shown by ShowNextError. EvaluateResults resets it to 0 so
    ''' that the next ShowNextError starts at the first entry of the range.
    ''' </summary>
    Private intErrorNumber As Integer = 0
    ''' <summary>
    ''' Marker strings in the order highest, medium and lowest cost errors, then highest, medium and
    ''' lowest cost warnings. CreateErrorMarkerCollection rebuilds it, and intStartIndex and
    ''' intEndIndex index into this order.
    ''' </summary>
    Private cstrErrorMarkers As New Collection(Of String)
    ''' <summary>
    ''' Scratch values for the marker being built. The body holds 'ShowNextError| layer| Arrow| X1|
    ''' Y1| X2| Y2| ' with the raw coordinates; the message holds the multi-line text shown to the
    ''' user.
    ''' </summary>
    Private strErrorMarkerBody As String = ""
    Private strErrorMarkerMessage As String = ""
    Private cstrLabelDetails As New Collection(Of String)   'Holds the specific details of errors for use in controls on the form

    ''' <summary>
    ''' Per-tier label detail strings, each '|'-separated as cost type, layer number, layer name,
    ''' X1, Y1, X2, Y2, MS, error margin, requirement and message. Error sorting and warning sorting
    ''' both append to these same three collections.
    ''' </summary>
    Private cstrLabelDetails_LowestCost As New Collection(Of String)
    Private cstrLabelDetails_MediumCost As New Collection(Of String)
    Private cstrLabelDetails_HighestCost As New Collection(Of String)

    ''' <summary>
    ''' Raw error and warning lines taken from the check results by GetErrorCollection and
    ''' GetWarningCollection.
    ''' </summary>
    Private cstrErrors As New Collection(Of String)
    Private cstrWarnings As New Collection(Of String)

    ''' <summary>
    ''' Marker strings per tier, filled by the Separate... and BuildHighestCost... methods and
    ''' merged in tier order by CreateErrorMarkerCollection.
    ''' </summary>
    Private cstrErrors_LowestCost As New Collection(Of String)
    Private cstrErrors_MediumCost As New Collection(Of String)
    Private cstrErrors_HighestCost As New Collection(Of String)
    Private cstrWarnings_LowestCost As New Collection(Of String)
    Private cstrWarnings_MediumCost As New Collection(Of String)
    Private cstrWarnings_HighestCost As New Collection(Of String)

    ''' <summary>
    ''' Requirement numbers read from MinimumSpacings, with any unit text after the first space
    ''' removed, kept in rule-set geometry units and culture. AssignDFMParameters overwrites them
    ''' for each copper weight it is given.
    ''' </summary>
    Private strMS_Requirement_LowestCost As String = ""
    Private strMS_Requirement_MediumCost As String = ""
    Private strMS_Requirement_HighestCost As String = ""
    ''' <summary>
    ''' Numeric forms of the requirements. The sorting and labelling code treats 0.0 as 'not
    ''' entered' for the medium and lowest tiers.
    ''' </summary>
    Private dblMS_Requirement_LowestCost As Double = 0.0
    Private dblMS_Requirement_MediumCost As Double = 0.0
    Private dblMS_Requirement_HighestCost As Double = 0.0

    ''' <summary>
    ''' Highest-cost requirements kept separately for outer and inner layers. The doubles are saved
    ''' in strVMEZUnits and converted back to rule-set units inside BuildHighestCostErrorCollection.
    ''' The strings stay in rule-set units for display, and an empty outer string tells
    ''' EvaluateResults that the split path has not run.
    ''' </summary>
    Private dblMS_Requirement_HighestCost_Outer As Double = 0.0
    Private dblMS_Requirement_HighestCost_Inner As Double = 0.0
    Private strMS_Requirement_HighestCost_Outer As String = ""
    Private strMS_Requirement_HighestCost_Inner As String = ""

    ''' <summary>
    ''' Holds 'Errors' or 'Warnings', set by the mode radio buttons or defaulted to 'Errors'.
    ''' DetermineStartAndEndIndex uses it to choose which part of cstrErrorMarkers to show.
    ''' </summary>
    Private strErrorsOrWarnings As String = ""
    ''' <summary>
    ''' Scratch fields for one finding, reused by every parsing loop. After a loop they hold the
    ''' values of its last entry.
    ''' </summary>
    Private strLayerNumber As String = ""
    Private strLayerName As String = ""
    Private strX1 As String = ""
    Private strY1 As String = ""
    Private strX2 As String = ""
    Private strY2 As String = ""
    Private strMS As String = ""
    Private strErrorMargin As String = ""
    Private intStartIndex As Integer = 0        'holds the first of the ErrorQty's errors in the selected layers and for the selected cost zone
    Private intEndIndex As Integer = 0          'holds the last of the ErrorQty's errors in the selected layers and for the selected cost zone

    ''' <summary>
    ''' Per-layer spacing entries of the form 'layer | value units', built by
    ''' CalculateMSValuesByLayer from the 'GetMinimumSpacing' reply and written to the report by
    ''' UpdateFormReport.
    ''' </summary>
    Private cstrMinimumSpacingByLayer As New Collection(Of String)
#Region "Constructor"
    ''' <summary>
    ''' Only runs the designer set-up; event wiring is left to LoadDFMControlFromFormReport.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
#End Region

#Region "Event Handling"
    ''' <summary>
    ''' Wires the buttons and radio buttons to shared handlers that branch on each control's Name,
    ''' so renaming a control in the designer silently drops its case. It is called once, guarded by
    ''' blnMeLoadedAlready, so repeated loads do not stack handlers.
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
    ''' ReCheck reruns the whole check, while ShowNext only advances to the next finding in the
    ''' current range.
    ''' </summary>
    Private Sub btnButton_Click(ByVal sender As Object, ByVal ea As System.EventArgs)

        ' DirectCast throws if anything other than a Button is attached to this handler.
        Dim btnButton As Button = DirectCast(sender, Button)
        Select Case btnButton.Name
            Case "btnReCheck"
                PerformCheck()

            Case "btnShowNext"
                ShowNextError()
        End Select

    End Sub
    ''' <summary>
    ''' Both mode radios raise CheckedChanged when the choice flips. Only the newly checked one
    ''' acts, so EvaluateResults runs once per change.
    ''' </summary>
    Private Sub optErrorsOrWarnings_CheckedChanged(sender As Object, ea As EventArgs)
        Dim radioButton As RadioButton = DirectCast(sender, RadioButton)
        If radioButton.Checked Then
            Select Case radioButton.Name
                Case "optErrors"
                    strErrorsOrWarnings = "Errors"

                Case "optWarnings"
                    strErrorsOrWarnings = "Warnings"

            End Select
            EvaluateResults()
        End If
    End Sub
    ''' <summary>
    ''' Maps the checked cost radio to SelectedCostType and re-evaluates without rerunning the
    ''' check, because the tier counts and markers already cover all three levels.
    ''' </summary>
    Private Sub optRB_CheckedChanged(ByVal sender As Object, ByVal ea As System.EventArgs)

        If blnDontRespondToRadioButtonChanges Then Exit Sub
        Dim radSender As RadioButton = DirectCast(sender, RadioButton)
        If radSender.Checked Then
            Select Case radSender.Name
                Case "optLowestCostErrors"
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
    ''' Highlights the clicked layer label through PerformLabelClick.
    ''' </summary>
    Private Sub lblLabel_Click(ByVal sender As Object, ByVal ea As System.EventArgs)

        Dim lblLable As Label = DirectCast(sender, Label)
        PerformLabelClick(lblLable)

    End Sub
#End Region

#Region "Event Handlers"
    ''' <summary>
    ''' Left empty; set-up happens in LoadDFMControlFromFormReport instead.
    ''' </summary>
    Private Sub SCQT_Minimum_Spacing_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Called each time the host form shows this check. The first call wires events and selects the
    ''' highest cost level; later calls only re-enable the host's Back and Float buttons.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(strControlText As String)

        'The following sets up to only Add the eventhandlers for the controls on the form one time
        ' so that clicking the buttons on the EZPCBQ form does not add more than one event handler
        ' for the controls of this form.
        If Not blnMeLoadedAlready Then
            AddEventHandlers()
            optHighestCostErrors.Checked = True         'The default Board Cost Level is Highest (4.0)
            ' Setting Checked fires optRB_CheckedChanged only when the radio was not already
            ' checked, so this line sets the cost type for the case where no event fired.
            If SelectedCostType <> "HighestCost" Then SelectedCostType = "HighestCost"
            blnMeLoadedAlready = True
        End If

        ' Runs on every load, so the host buttons are re-enabled each time this check is shown.
        SetEZPCBQuoteProperty("BackButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Enabled")

    End Sub

    ''' <summary>
    ''' Stores how the step was started and where an automatic run should stop, defaults the mode to
    ''' Errors, then runs the check. EvaluateResults later uses AutoOrManual, StopAfter and DFMTitle
    ''' to decide whether to ask the host to advance.
    ''' </summary>
    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)

        AutoOrManual = strAutoOrManual
        StopAfter = strStopAfter
        DFMTitle = strDFMTitle
        ' Checking optErrors raises optErrorsOrWarnings_CheckedChanged, which already sets
        ' 'Errors' and evaluates. The next line covers the case where the radio was already
        ' checked and no event fired.
        If strErrorsOrWarnings = "" Then optErrors.Checked = True
        If strErrorsOrWarnings = "" Then strErrorsOrWarnings = "Errors"

        PerformCheck()

    End Sub

    ''' <summary>
    ''' Runs the full check. Layer names and units must be fetched first, because the layer-number
    ''' lookups and unit conversions below depend on cstrLayerNames and strVMEZUnits. Requirements
    ''' must be assigned before the spacing commands are built from them. A copper weight containing
    ''' '|' selects the split outer/inner path; otherwise one set of three-tier requirements is
    ''' applied to all needed layers.
    ''' </summary>
    Private Sub PerformCheck()

        Dim dblMinimumSpacingToSend As Double = 0.0D
        Dim strMinimumSpacingToSend As String = ""
        If strErrorsOrWarnings = "" Then optErrors.Checked = True
        If strErrorsOrWarnings = "" Then strErrorsOrWarnings = "Errors"
        ' Counts and the Show Next button are reset first, so a partial run does not leave the
        ' previous results active.
        ErrorQty = 0
        WarningQty = 0
        btnShowNext.Enabled = False

        ' ProcessDFMResults stores the 'GetF10LayerNames' reply in cstrLayerNames and turns the
        ' 'GetUnits' reply into strVMEZUnits.
        WF_DFMResults("No", "GetF10LayerNames")
        WF_DFMResults("", "GetUnits")

        Dim strSelectedSpec As String = GetSelectedSpec()
        ' DrawControls rebuilds the per-layer labels before any status icon is set on them.
        intNumberOfBoardLayers = GetNumberOfBoardLayers()
        DrawControls(strSelectedSpec, intNumberOfBoardLayers)

        strSelectedCopperWeight = GetCopperWeight()
        Dim strNeededLayers As String = ""
        ' Example: 'Outer 1 oz|Inner 2 oz' splits into two halves. The first word of each half
        ' picks the target, and words two and three form the key, giving outer '1 oz' and inner '2
        ' oz'. Either half may come first, but each half needs at least three words.
        If strSelectedCopperWeight.Contains("|") Then

            Dim as2Parts() As String = strSelectedCopperWeight.Split("|"c)
            Dim as3Parts() As String

            'Get outer layer copper weight
            as3Parts = as2Parts(0).Trim.Split(" "c)
            Dim strInnerOrOuter As String = as3Parts(0).Trim
            Select Case strInnerOrOuter
                Case "Outer"
                    strSelectedCopperWeight_Outer = as3Parts(1).Trim & " " & as3Parts(2).Trim
                Case "Inner"
                    strSelectedCopperWeight_Inner = as3Parts(1).Trim & " " & as3Parts(2).Trim
            End Select

            'Get inner layer copper weight
            as3Parts = as2Parts(1).Trim.Split(" "c)
            Select Case as3Parts(0).Trim
                Case "Outer"
                    strSelectedCopperWeight_Outer = as3Parts(1).Trim & " " & as3Parts(2).Trim
                Case "Inner"
                    strSelectedCopperWeight_Inner = as3Parts(1).Trim & " " & as3Parts(2).Trim
            End Select

            Dim strMS_Requirement As String = ""        'Init
            ' Inner layers exist only with more than two layers. The inner requirement is assigned
            ' first and copied into the text at once, because the outer assignment that follows
            ' overwrites strMS_Requirement_HighestCost.
            If intNumberOfBoardLayers > 2 Then
                'Set the MS values in datatypes that an be evaluated and updated the globals.
                AssignDFMParameters(strSelectedCopperWeight_Inner)
                strMS_Requirement = " Inner Layer MS must be >= " & strMS_Requirement_HighestCost & " " & DFMRuleSetUnits_Geometry
            End If
            'Set the MS values in datatypes that an be evaluated and updated the globals.
            AssignDFMParameters(strSelectedCopperWeight_Outer)

            ' Outer is assigned last, so strMS_Requirement_HighestCost now holds the outer value.
            ' That value is used both in this text and as the spacing sent for the per-layer scan
            ' below. Example: 'Outer Layer MS must be >= 5 mil', then on the next line ' Inner
            ' Layer MS must be >= 4 mil'.
            If strMS_Requirement <> "" Then     'added Inner Layer MS
                strMS_Requirement = "Outer Layer MS must be >= " & strMS_Requirement_HighestCost & " " & DFMRuleSetUnits_Geometry & vbCrLf & strMS_Requirement
            Else                                'Did NOT include Inner Layer MS
                strMS_Requirement = "Outer Layer MS must be >= " & strMS_Requirement_HighestCost & " " & DFMRuleSetUnits_Geometry
            End If

            ' Limits the view to the copper layers of the selected spec; an empty list skips the
            ' visibility command.
            strNeededLayers = DetermineLayersToCheck()       'Get only needed layers.
            If strNeededLayers <> "" Then WF_DFMResults("", "SetLayerVisibility, Only, " & strNeededLayers)
            InitializeLabels()

            'Set Minimum Spacing based on the highest cost requirement.
            dblMinimumSpacingToSend = c2dbl(strMS_Requirement_HighestCost, m_DFMRuleSetCulture)
            ' The requirement is stored in rule-set units, so it is converted into strVMEZUnits
            ' before it is sent.
            If strVMEZUnits <> DFMRuleSetUnits_Geometry Then dblMinimumSpacingToSend = ConvertNumber(dblMinimumSpacingToSend, DFMRuleSetUnits_Geometry, strVMEZUnits)
            ' The '###.0########' pattern with the US culture always writes a '.' decimal point
            ' and at least one decimal, and it drops a leading zero: 5 becomes '5.0' and 0.005
            ' becomes '.005'.
            strMinimumSpacingToSend = dblMinimumSpacingToSend.ToString("###.0########", ciUS)
            ' ProcessDFMResults turns the 'GetMinimumSpacing' reply into cstrMinimumSpacingByLayer
            ' for the report. This is separate from the error check that follows.
            WF_DFMResults("No", "GetMinimumSpacing, " & strMinimumSpacingToSend & ", " & strNeededLayers)

            ' Runs the outer and inner checks with their own requirements and finishes the
            ' evaluation itself, so this branch skips the tier sorting in the Else branch.
            ProcessMS_InnerAndOuterLayersDifferently()
            ' Set after the processing call, because each AssignDFMParameters call inside it
            ' rewrites this label with tier text.
            lblMS_Requirement.Text = strMS_Requirement

        Else
            'Set the MS values in datatypes that an be evaluated and updated the globals.
            AssignDFMParameters(strSelectedCopperWeight)

            ' With one copper weight, the same three-tier requirements apply to every needed
            ' layer, so the layer list covers top, inner and bottom together.
            strNeededLayers = DetermineLayersToCheck()       'Get only needed layers.
            If strNeededLayers <> "" Then WF_DFMResults("", "SetLayerVisibility, Only, " & strNeededLayers)
            InitializeLabels()

            'Set Minimum Spacing based on the highest cost requirement.
            dblMinimumSpacingToSend = c2dbl(strMS_Requirement_HighestCost, m_DFMRuleSetCulture)
            If strVMEZUnits <> DFMRuleSetUnits_Geometry Then dblMinimumSpacingToSend = ConvertNumber(dblMinimumSpacingToSend, DFMRuleSetUnits_Geometry, strVMEZUnits)
            strMinimumSpacingToSend = dblMinimumSpacingToSend.ToString("###.0########", ciUS)
            WF_DFMResults("No", "GetMinimumSpacing, " & strMinimumSpacingToSend & ", " & strNeededLayers)

            Dim dblMS_Requirement_LowestCost_L As Double = 0.0D
            Dim dblMS_Requirement_MediumCost_L As Double = 0.0D
            Dim dblMS_Requirement_HighestCost_L As Double = 0.0D
            Dim strMS_Requirement_LowestCost_L As String = ""
            Dim strMS_Requirement_MediumCost_L As String = ""
            Dim strMS_Requirement_HighestCost_L As String = ""
            ' Re-parses the requirement strings in the rule-set culture, then makes local copies
            ' in strVMEZUnits for sending. The field doubles stay in rule-set units, because the
            ' sorting methods compare them with spacings converted back into those units.
            Try
                dblMS_Requirement_LowestCost = c2dbl(strMS_Requirement_LowestCost, m_DFMRuleSetCulture)
                dblMS_Requirement_MediumCost = c2dbl(strMS_Requirement_MediumCost, m_DFMRuleSetCulture)
                dblMS_Requirement_HighestCost = c2dbl(strMS_Requirement_HighestCost, m_DFMRuleSetCulture)

                If strVMEZUnits <> DFMRuleSetUnits_Geometry Then
                    'Convert the rule set MS value (reported in ppFormat geometry units) to VMEZ units      
                    dblMS_Requirement_LowestCost_L = ConvertNumber(dblMS_Requirement_LowestCost, DFMRuleSetUnits_Geometry, strVMEZUnits)
                    dblMS_Requirement_MediumCost_L = ConvertNumber(dblMS_Requirement_MediumCost, DFMRuleSetUnits_Geometry, strVMEZUnits)
                    dblMS_Requirement_HighestCost_L = ConvertNumber(dblMS_Requirement_HighestCost, DFMRuleSetUnits_Geometry, strVMEZUnits)

                    ' '##0.000###' with the US culture gives at least three and at most six
                    ' decimals: 0.1 becomes '0.100' and 0.0051234 becomes '0.005123'.
                    strMS_Requirement_LowestCost_L = dblMS_Requirement_LowestCost_L.ToString("##0.000###", ciUS)
                    strMS_Requirement_MediumCost_L = dblMS_Requirement_MediumCost_L.ToString("##0.000###", ciUS)
                    strMS_Requirement_HighestCost_L = dblMS_Requirement_HighestCost_L.ToString("##0.000###", ciUS)

                Else
                    'No units conversion is necessary.
                    dblMS_Requirement_LowestCost_L = dblMS_Requirement_LowestCost
                    dblMS_Requirement_MediumCost_L = dblMS_Requirement_MediumCost
                    dblMS_Requirement_HighestCost_L = dblMS_Requirement_HighestCost

                    strMS_Requirement_LowestCost_L = dblMS_Requirement_LowestCost.ToString("##0.000###", ciUS)
                    strMS_Requirement_MediumCost_L = dblMS_Requirement_MediumCost.ToString("##0.000###", ciUS)
                    strMS_Requirement_HighestCost_L = dblMS_Requirement_HighestCost.ToString("##0.000###", ciUS)

                End If

            Catch ex As Exception
                ' On a parse failure the message is shown and the run continues with whatever
                ' values were set before the failure.
                MessageBox.Show(ex.Message)
            End Try

            'If the other two requirements are missing then use 10% more than the highest cost as a "virtual" lowest cost threshold
            If dblMS_Requirement_LowestCost = 0.0 Then
                ' Example: a highest value of 5.0 with lowest and medium both 0 sends '5.500' as
                ' the second threshold; with medium 6.0 and lowest 0 it sends '6.000'. An entered
                ' lowest value is sent unchanged.
                If dblMS_Requirement_MediumCost = 0.0 Then
                    strMS_Requirement_LowestCost_L = (1.1D * dblMS_Requirement_HighestCost_L).ToString("##0.000###", ciUS)
                Else
                    'If only the lowest cost requirement is missing then use the medium cost requirement in its place
                    strMS_Requirement_LowestCost_L = dblMS_Requirement_MediumCost_L.ToString("##0.000###", ciUS)
                End If
            End If

            ' The command carries the highest-cost value first, then the lowest-cost or substitute
            ' value, then the layer list. ProcessDFMResults stores the reply in cstrDFMResults,
            ' which is read just below.
            WF_DFMResults("", "MinimumSpacing, " & strMS_Requirement_HighestCost_L & ", " & strMS_Requirement_LowestCost_L & ", " & strNeededLayers)

            ' Errors are sorted before warnings, because both sorting methods append to the same
            ' per-tier label detail collections and only the error sorter clears them.
            If cstrErrors.Count <> 0 Then cstrErrors.Clear()
            If cstrWarnings.Count <> 0 Then cstrWarnings.Clear()
            cstrErrors = GetErrorCollection(cstrDFMResults)
            SeparateErrorsAccordingToCost(cstrErrors)
            cstrWarnings = GetWarningCollection(cstrDFMResults)
            SeparateWarningsAccordingToCost(cstrWarnings)

            ' Markers and label details must be merged before EvaluateResults, which reads
            ' cstrErrorMarkers and the per-tier counts.
            CreateErrorMarkerCollection()
            EvaluateResults()

            WF_DFMResults("Yes", "")

        End If

    End Sub

    ''' <summary>
    ''' Collects outer-layer results and then inner-layer results into cstrMSResults, keeps only the
    ''' errors and sorts them by layer against the matching highest-cost requirement. cstrWarnings
    ''' is cleared and not refilled on this path.
    ''' </summary>
    Private Sub ProcessMS_InnerAndOuterLayersDifferently()

        If cstrMSResults.Count <> 0 Then cstrMSResults.Clear()
        ' Outer must run first, because it sets strMS_Requirement_HighestCost_Outer.
        ' GetInnerLayerMSErrors runs AssignDFMParameters last, so afterwards the shared
        ' requirement fields hold the inner values, or the outer ones when the spec has no inner
        ' layers.
        GetOuterLayerMSErrors()
        GetInnerLayerMSErrors()

        If cstrErrors.Count <> 0 Then cstrErrors.Clear()
        If cstrWarnings.Count <> 0 Then cstrWarnings.Clear()
        cstrErrors = GetErrorCollection(cstrMSResults)
        ' The errors are split by layer type there and compared with the saved outer and inner
        ' requirements rather than the shared fields.
        BuildHighestCostErrorCollection(cstrErrors)

        CreateErrorMarkerCollection()
        EvaluateResults()

        WF_DFMResults("Yes", "")

    End Sub
    ''' <summary>
    ''' Checks only the top and bottom copper layers against the outer copper weight's requirements
    ''' and appends the reply lines to cstrMSResults. Single-sided specs check one side; two-layer
    ''' and all other specs check both.
    ''' </summary>
    Private Sub GetOuterLayerMSErrors()

        Dim strLayerToInclude As String = ""

        Select Case GetSelectedSpec()

            Case "1LayerCopperOnTopWithoutMask", _
                 "1LayerCopperOnTopWithMask"

                strLayerName = "TopCopper"
                ' GetLayerNumberOf maps the fixed names 'TopCopper' and 'BottomCopper' through
                ' cstrLayerNames, so the layer names must already have been read.
                strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                strLayerToInclude = strLayerNumber

            Case "1LayerCopperOnBottomWithoutMask", _
                 "1LayerCopperOnBottomWithMask"

                strLayerName = "BottomCopper"
                strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                strLayerToInclude = strLayerNumber

            Case "2LayerWithoutMask", _
                 "2LayerWithMask"

                strLayerName = "TopCopper"
                strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                strLayerToInclude = strLayerNumber

                strLayerName = "BottomCopper"
                strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                strLayerToInclude = strLayerToInclude & ", " & strLayerNumber

            Case Else

                strLayerName = "TopCopper"
                strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                strLayerToInclude = strLayerNumber

                strLayerName = "BottomCopper"
                strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                strLayerToInclude = strLayerToInclude & ", " & strLayerNumber

        End Select

        'Set the MS values in datatypes that an be evaluated and updated the globals.
        AssignDFMParameters(strSelectedCopperWeight_Outer)

        Dim dblMS_Requirement_LowestCost_L As Double = 0.0D
        Dim dblMS_Requirement_MediumCost_L As Double = 0.0D
        Dim dblMS_Requirement_HighestCost_L As Double = 0.0D
        Dim strMS_Requirement_LowestCost_L As String = ""
        Dim strMS_Requirement_MediumCost_L As String = ""
        Dim strMS_Requirement_HighestCost_L As String = ""
        ' Same conversion as in PerformCheck, plus saving the outer highest-cost value. The double
        ' is kept in strVMEZUnits and converted back later in BuildHighestCostErrorCollection; the
        ' string is kept in rule-set units for labels and the report.
        Try
            dblMS_Requirement_LowestCost = c2dbl(strMS_Requirement_LowestCost, m_DFMRuleSetCulture)
            dblMS_Requirement_MediumCost = c2dbl(strMS_Requirement_MediumCost, m_DFMRuleSetCulture)
            dblMS_Requirement_HighestCost = c2dbl(strMS_Requirement_HighestCost, m_DFMRuleSetCulture)

            If strVMEZUnits <> DFMRuleSetUnits_Geometry Then
                'Convert the rule set MS value (reported in ppFormat geometry units) to VMEZ units      
                dblMS_Requirement_LowestCost_L = ConvertNumber(dblMS_Requirement_LowestCost, DFMRuleSetUnits_Geometry, strVMEZUnits)
                dblMS_Requirement_MediumCost_L = ConvertNumber(dblMS_Requirement_MediumCost, DFMRuleSetUnits_Geometry, strVMEZUnits)
                dblMS_Requirement_HighestCost_L = ConvertNumber(dblMS_Requirement_HighestCost, DFMRuleSetUnits_Geometry, strVMEZUnits)

                strMS_Requirement_LowestCost_L = dblMS_Requirement_LowestCost_L.ToString("##0.000###", ciUS)
                strMS_Requirement_MediumCost_L = dblMS_Requirement_MediumCost_L.ToString("##0.000###", ciUS)
                strMS_Requirement_HighestCost_L = dblMS_Requirement_HighestCost_L.ToString("##0.000###", ciUS)

            Else
                'No units conversion is necessary.
                dblMS_Requirement_LowestCost_L = dblMS_Requirement_LowestCost
                dblMS_Requirement_MediumCost_L = dblMS_Requirement_MediumCost
                dblMS_Requirement_HighestCost_L = dblMS_Requirement_HighestCost

                strMS_Requirement_LowestCost_L = dblMS_Requirement_LowestCost.ToString("##0.000###", ciUS)
                strMS_Requirement_MediumCost_L = dblMS_Requirement_MediumCost.ToString("##0.000###", ciUS)
                strMS_Requirement_HighestCost_L = dblMS_Requirement_HighestCost.ToString("##0.000###", ciUS)

            End If

            'Save these values for the OuterLayerMS Errors
            dblMS_Requirement_HighestCost_Outer = dblMS_Requirement_HighestCost_L
            strMS_Requirement_HighestCost_Outer = dblMS_Requirement_HighestCost.ToString("##0.000###", ciUS)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        'If the other two requirements are missing then use 10% more than the highest cost as a "virtual" lowest cost threshold
        If dblMS_Requirement_LowestCost = 0.0 Then
            If dblMS_Requirement_MediumCost = 0.0 Then
                strMS_Requirement_LowestCost_L = (1.1D * dblMS_Requirement_HighestCost_L).ToString("##0.000###", ciUS)
            Else
                'If only the lowest cost requirement is missing then use the medium cost requirement in its place
                strMS_Requirement_LowestCost_L = dblMS_Requirement_MediumCost_L.ToString("##0.000###", ciUS)
            End If
        End If

        ' Example: highest '0.127', lowest '0.152' and layers '1, 4' give the command
        ' 'MinimumSpacing, 0.127, 0.152, 1, 4'.
        Dim strMinimumSpacingsToSend As String = strMS_Requirement_HighestCost_L & ", " & strMS_Requirement_LowestCost_L
        WF_DFMResults("", "MinimumSpacing, " & strMinimumSpacingsToSend & ", " & strLayerToInclude)

        Dim i As Integer
        ' Lines are copied one by one because ProcessDFMResults clears cstrDFMResults before
        ' storing the next reply, which would empty a shared reference.
        If cstrDFMResults.Count <> 0 Then
            For i = 0 To cstrDFMResults.Count - 1
                cstrMSResults.Add(cstrDFMResults.Item(i))
            Next
        End If

    End Sub
    ''' <summary>
    ''' Checks layers 2 to n-1 against the inner copper weight's requirements and appends the reply
    ''' after the outer lines in cstrMSResults. Single-sided and two-layer specs return at once,
    ''' leaving the shared requirement fields as GetOuterLayerMSErrors left them.
    ''' </summary>
    Private Sub GetInnerLayerMSErrors()

        Dim strLayerToInclude As String = ""

        Select Case GetSelectedSpec()

            Case "1LayerCopperOnTopWithoutMask", _
                 "1LayerCopperOnTopWithMask"

                Exit Sub

            Case "1LayerCopperOnBottomWithoutMask", _
                 "1LayerCopperOnBottomWithMask"

                Exit Sub

            Case "2LayerWithoutMask", _
                 "2LayerWithMask"

                Exit Sub

            Case Else

                intNumberOfBoardLayers = GetNumberOfBoardLayers()
                ' Inner layers are looked up by their number as text. Example: 6 board layers look
                ' up '2', '3', '4' and '5' and join the results with ', '. With fewer than three
                ' layers the loop does not run and the list stays empty.
                For intLoop = 2 To intNumberOfBoardLayers - 1
                    strLayerName = intLoop.ToString
                    strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                    If strLayerToInclude = "" Then
                        strLayerToInclude = strLayerNumber
                    Else
                        strLayerToInclude = strLayerToInclude & ", " & strLayerNumber
                    End If
                Next

        End Select

        'Set the MS values in datatypes that an be evaluated and updated the globals.
        AssignDFMParameters(strSelectedCopperWeight_Inner)

        Dim dblMS_Requirement_LowestCost_L As Double = 0.0D
        Dim dblMS_Requirement_MediumCost_L As Double = 0.0D
        Dim dblMS_Requirement_HighestCost_L As Double = 0.0D
        Dim strMS_Requirement_LowestCost_L As String = ""
        Dim strMS_Requirement_MediumCost_L As String = ""
        Dim strMS_Requirement_HighestCost_L As String = ""
        ' Same conversion as the outer run. The inner highest-cost value is saved as a double in
        ' strVMEZUnits and as a string in rule-set units.
        Try
            dblMS_Requirement_LowestCost = c2dbl(strMS_Requirement_LowestCost, m_DFMRuleSetCulture)
            dblMS_Requirement_MediumCost = c2dbl(strMS_Requirement_MediumCost, m_DFMRuleSetCulture)
            dblMS_Requirement_HighestCost = c2dbl(strMS_Requirement_HighestCost, m_DFMRuleSetCulture)

            If strVMEZUnits <> DFMRuleSetUnits_Geometry Then
                'Convert the rule set MS value (reported in ppFormat geometry units) to VMEZ units      
                dblMS_Requirement_LowestCost_L = ConvertNumber(dblMS_Requirement_LowestCost, DFMRuleSetUnits_Geometry, strVMEZUnits)
                dblMS_Requirement_MediumCost_L = ConvertNumber(dblMS_Requirement_MediumCost, DFMRuleSetUnits_Geometry, strVMEZUnits)
                dblMS_Requirement_HighestCost_L = ConvertNumber(dblMS_Requirement_HighestCost, DFMRuleSetUnits_Geometry, strVMEZUnits)

                strMS_Requirement_LowestCost_L = dblMS_Requirement_LowestCost_L.ToString("##0.000###", ciUS)
                strMS_Requirement_MediumCost_L = dblMS_Requirement_MediumCost_L.ToString("##0.000###", ciUS)
                strMS_Requirement_HighestCost_L = dblMS_Requirement_HighestCost_L.ToString("##0.000###", ciUS)

            Else
                'No units conversion is necessary.
                dblMS_Requirement_LowestCost_L = dblMS_Requirement_LowestCost
                dblMS_Requirement_MediumCost_L = dblMS_Requirement_MediumCost
                dblMS_Requirement_HighestCost_L = dblMS_Requirement_HighestCost

                strMS_Requirement_LowestCost_L = dblMS_Requirement_LowestCost.ToString("##0.000###", ciUS)
                strMS_Requirement_MediumCost_L = dblMS_Requirement_MediumCost.ToString("##0.000###", ciUS)
                strMS_Requirement_HighestCost_L = dblMS_Requirement_HighestCost.ToString("##0.000###", ciUS)

            End If

            'Save these values for the InnerLayerMS Errors
            dblMS_Requirement_HighestCost_Inner = dblMS_Requirement_HighestCost_L
            strMS_Requirement_HighestCost_Inner = dblMS_Requirement_HighestCost.ToString("##0.000###", ciUS)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        'If the other two requirements are missing then use 10% more than the highest cost as a "virtual" lowest cost threshold
        If dblMS_Requirement_LowestCost = 0.0 Then
            If dblMS_Requirement_MediumCost = 0.0 Then
                strMS_Requirement_LowestCost_L = (1.1D * dblMS_Requirement_HighestCost_L).ToString("##0.000###", ciUS)
            Else
                'If only the lowest cost requirement is missing then use the medium cost requirement in its place
                strMS_Requirement_LowestCost_L = dblMS_Requirement_MediumCost_L.ToString("##0.000###", ciUS)
            End If
        End If

        Dim strMinimumSpacingsToSend As String = strMS_Requirement_HighestCost_L & ", " & strMS_Requirement_LowestCost_L
        ' Same command form as the outer run, but with the inner requirements and only the inner
        ' layer numbers.
        WF_DFMResults("", "MinimumSpacing, " & strMinimumSpacingsToSend & ", " & strLayerToInclude)

        Dim i As Integer
        If cstrDFMResults.Count <> 0 Then
            For i = 0 To cstrDFMResults.Count - 1
                cstrMSResults.Add(cstrDFMResults.Item(i))
            Next
        End If

    End Sub

    ''' <summary>
    ''' Returns the comma-separated layer numbers the check should cover, in board order: top,
    ''' inner, bottom. Example: a 4-layer board gives the numbers looked up for 'TopCopper', '2',
    ''' '3' and 'BottomCopper', joined by ', '. For multilayer specs it also refreshes
    ''' intNumberOfBoardLayers.
    ''' </summary>
    Private Function DetermineLayersToCheck() As String

        Dim strLayerToInclude As String = ""

        Select Case GetSelectedSpec()

            Case "1LayerCopperOnTopWithoutMask", _
                 "1LayerCopperOnTopWithMask"

                strLayerName = "TopCopper"
                strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                strLayerToInclude = strLayerNumber

            Case "1LayerCopperOnBottomWithoutMask", _
                 "1LayerCopperOnBottomWithMask"

                strLayerName = "BottomCopper"
                strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                strLayerToInclude = strLayerNumber

            Case "2LayerWithoutMask", _
                 "2LayerWithMask"

                strLayerName = "TopCopper"
                strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                strLayerToInclude = strLayerNumber

                strLayerName = "BottomCopper"
                strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                strLayerToInclude = strLayerToInclude & ", " & strLayerNumber

            Case Else

                strLayerName = "TopCopper"
                strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                strLayerToInclude = strLayerNumber

                ' Inner layers are looked up as '2' up to n-1; the loop is empty when the board
                ' has fewer than three layers.
                intNumberOfBoardLayers = GetNumberOfBoardLayers()
                For intLoop = 2 To intNumberOfBoardLayers - 1
                    strLayerName = intLoop.ToString
                    strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                    strLayerToInclude = strLayerToInclude & ", " & strLayerNumber
                Next

                strLayerName = "BottomCopper"
                strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                strLayerToInclude = strLayerToInclude & ", " & strLayerNumber

        End Select

        Return strLayerToInclude

    End Function

    ''' <summary>
    ''' Replaces the summary panel's contents with one name label and one status-icon label per
    ''' copper layer. Names are 'lbl' or 'lblStatus' plus the layer text without spaces, e.g.
    ''' 'lblStatusTopCopper' or 'lblStatus3'. DetermineDFMStatus and PerformLabelClick find status
    ''' labels by that prefix and match the rest against layer names.
    ''' </summary>
    Private Sub DrawControls(ByVal strSelectedSpec As String, ByVal intNumberOfBoardLayers As Integer)

        Dim cstrNeededLayers As New Collection(Of String)
        Select Case intNumberOfBoardLayers
            ' A one-layer board gets a single label for the copper side named by the spec; a
            ' one-layer count with any other spec draws nothing.
            Case 1
                Select Case strSelectedSpec

                    Case "1LayerCopperOnTopWithoutMask", _
                         "1LayerCopperOnTopWithMask"

                        cstrNeededLayers.Add("Top Copper")

                    Case "1LayerCopperOnBottomWithoutMask", _
                         "1LayerCopperOnBottomWithMask"

                        cstrNeededLayers.Add("Bottom Copper")

                End Select

            Case Else
                ' Example with 4 layers: 'Top Copper', '2', '3', 'Bottom Copper'. The first and
                ' last positions are named; the ones in between keep their number.
                For intLoop = 1 To intNumberOfBoardLayers

                    Select Case intLoop
                        Case 1
                            cstrNeededLayers.Add("Top Copper")

                        Case intNumberOfBoardLayers
                            cstrNeededLayers.Add("Bottom Copper")

                        Case Else
                            cstrNeededLayers.Add(intLoop.ToString)

                    End Select

                Next

        End Select

        ' Rows are 24 pixels apart, starting 3 from the top. The status label sits 3 pixels right
        ' of the 110-wide name label, at left 118, and intStatusLeft is used as its width.
        Dim intTopMargin As Integer = 3
        Dim intLabelLeft As Integer = 5
        Dim intLabelWidth As Integer = 110
        Dim intLabelHeight As Integer = 20
        Dim intLabelSpacing As Integer = 24
        Dim intStatusLeft As Integer = 20

        Dim lblL As Label
        Dim lblSL As Label

        pnlErrorSummary.SuspendLayout()
        ' Disposing a child control removes it from the panel, so the count falls on each pass and
        ' the loop ends when the panel is empty.
        Do While pnlErrorSummary.Controls.Count <> 0
            pnlErrorSummary.Controls(0).Dispose()
        Loop
        For intLoop = 0 To cstrNeededLayers.Count - 1
            lblL = New Label
            lblL.Name = "lbl" & cstrNeededLayers.Item(intLoop).Replace(" ", "") 'Spaces are not allowed in controls names.
            lblL.Text = cstrNeededLayers.Item(intLoop)
            lblL.TextAlign = ContentAlignment.MiddleCenter
            lblL.BackColor = Color.FromArgb(255, 192, 192)
            lblL.AutoSize = False
            lblL.Left = intLabelLeft
            lblL.Width = intLabelWidth
            lblL.Height = intLabelHeight
            lblL.Top = intTopMargin + intLoop * intLabelSpacing
            lblL.Parent = pnlErrorSummary

            lblSL = New Label
            lblSL.Name = "lblStatus" & cstrNeededLayers.Item(intLoop).Replace(" ", "") 'Spaces are not allowed in controls names.
            lblSL.Text = ""
            lblSL.TextAlign = ContentAlignment.MiddleCenter
            lblSL.AutoSize = False
            lblSL.BackColor = SystemColors.ControlDark
            lblSL.ImageList = imglstMS
            lblSL.BorderStyle = BorderStyle.None
            lblSL.ImageAlign = ContentAlignment.MiddleCenter
            ' Status icons start at image 0. DetermineDFMStatus later switches layers to image 1
            ' for errors and to image 2 for warnings.
            lblSL.ImageIndex = 0
            lblSL.Left = intLabelLeft + intLabelWidth + 3
            lblSL.Width = intStatusLeft
            lblSL.Top = intTopMargin + intLoop * intLabelSpacing
            lblSL.Parent = pnlErrorSummary
        Next
        pnlErrorSummary.ResumeLayout()

        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Resets every name label in the panel to the default colours and highlights the given one.
    ''' Status labels, whose names start with 'lblStatus', keep their colours and icons.
    ''' </summary>
    Private Sub PerformLabelClick(ByVal lblL As Label)

        If lblL Is Nothing Then Exit Sub
        Dim lbl As Label = Nothing
        For Each ctrl As Control In pnlErrorSummary.Controls
            If ctrl.GetType.Name = "Label" Then
                lbl = DirectCast(ctrl, Label)
                ' Names of 8 characters or fewer cannot carry the 9-character prefix and are
                ' treated as name labels; the length test also keeps Substring(0, 9) in range.
                If lbl.Name.Length > 8 Then
                    If lbl.Name.Substring(0, 9) = "lblStatus" Then
                    Else
                        lbl.BackColor = Color.FromArgb(255, 192, 192)
                        lbl.ForeColor = Color.Black
                    End If
                Else
                    lbl.BackColor = Color.FromArgb(255, 192, 192)
                    lbl.ForeColor = Color.Black
                End If
            End If
        Next

        lblL.BackColor = SystemColors.Highlight
        lblL.ForeColor = SystemColors.HighlightText
        WF_DFMResults("Yes", "")

    End Sub

    ''' <summary>
    ''' Scans MinimumSpacings for entries whose first '|' field equals the copper weight. It copies
    ''' the third field, cut at its first space, into the requirement string for the tier named in
    ''' the second field. Example: '1 oz | HighestCost | 5 mil' sets the highest-cost string to '5'.
    ''' A tier with no matching entry keeps its previous string. Afterwards it enables the medium
    ''' and lowest radios only for non-zero values and writes the requirement label.
    ''' </summary>
    Private Sub AssignDFMParameters(ByVal strCopperWeight As String)

        Dim intIndex As Integer = -1
        For intLoop = 0 To MinimumSpacings.GetUpperBound(0)
            astrNextParts = MinimumSpacings(intLoop).Split("|"c)
            ' Exact, case-sensitive match after trimming, so the key must equal the copper-weight
            ' text word for word, including the single space between number and unit.
            If astrNextParts(0).Trim = strCopperWeight Then
                Select Case astrNextParts(1).Trim
                    Case "LowestCost"
                        strMS_Requirement_LowestCost = astrNextParts(2).Trim
                        intIndex = strMS_Requirement_LowestCost.IndexOf(" "c)
                        If intIndex <> -1 Then strMS_Requirement_LowestCost = strMS_Requirement_LowestCost.Substring(0, intIndex).Trim

                    Case "MediumCost"
                        strMS_Requirement_MediumCost = astrNextParts(2).Trim
                        intIndex = strMS_Requirement_MediumCost.IndexOf(" "c)
                        If intIndex <> -1 Then strMS_Requirement_MediumCost = strMS_Requirement_MediumCost.Substring(0, intIndex).Trim

                    Case "HighestCost"
                        strMS_Requirement_HighestCost = astrNextParts(2).Trim
                        intIndex = strMS_Requirement_HighestCost.IndexOf(" "c)
                        If intIndex <> -1 Then strMS_Requirement_HighestCost = strMS_Requirement_HighestCost.Substring(0, intIndex).Trim

                End Select

            End If

        Next

        ' Only medium and lowest are parsed here; callers convert the highest value where they
        ' need it.
        Try
            dblMS_Requirement_MediumCost = c2dbl(strMS_Requirement_MediumCost, m_DFMRuleSetCulture)
            dblMS_Requirement_LowestCost = c2dbl(strMS_Requirement_LowestCost, m_DFMRuleSetCulture)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        ' Check to see if the MS parameters for the selected copper weight are entered
        optMediumCostErrors.Enabled = (dblMS_Requirement_MediumCost <> 0.0D)
        optLowestCostErrors.Enabled = (dblMS_Requirement_LowestCost <> 0.0D)

        ' A zero value means no entry for that tier, so its radio has just been disabled while the
        ' highest-cost radio stays available. The label shows one, two or three lines depending on
        ' which tiers are entered; an entered lowest value shows all three lines.
        If dblMS_Requirement_LowestCost = 0.0D Then
            If dblMS_Requirement_MediumCost = 0.0D Then
                lblMS_Requirement.Text = "MS must be >= " & strMS_Requirement_HighestCost & " " & DFMRuleSetUnits_Geometry
            Else
                lblMS_Requirement.Text = "MS >= " & strMS_Requirement_MediumCost & " " & DFMRuleSetUnits_Geometry & " - Medium Cost" & vbCrLf & _
                                         "MS >= " & strMS_Requirement_HighestCost & " " & DFMRuleSetUnits_Geometry & " - Highest Cost"
            End If
        Else
            lblMS_Requirement.Text = "MS >= " & strMS_Requirement_LowestCost & " " & DFMRuleSetUnits_Geometry & " - Lowest Cost" & vbCrLf & _
                                     "MS >= " & strMS_Requirement_MediumCost & " " & DFMRuleSetUnits_Geometry & " - Medium Cost" & vbCrLf & _
                                     "MS >= " & strMS_Requirement_HighestCost & " " & DFMRuleSetUnits_Geometry & " - Highest Cost"
        End If


    End Sub

    ''' <summary>
    ''' Advances intErrorNumber through intStartIndex..intEndIndex, wrapping back to the start. It
    ''' fills the detail labels from cstrLabelDetails, updates the counter text and host counts, and
    ''' calls ShowError with the 1-based position. An intStartIndex of -1 only shows a no-results
    ''' message for the current mode and level.
    ''' </summary>
    Private Sub ShowNextError()

        Dim strDetails As String
        Dim as2ErrorDetailsParts() As String

        If intStartIndex = -1 Then      ' intStartIndex = -1 when there are no Errors
            If optErrors.Checked Then
                Select Case SelectedCostType
                    Case "LowestCost"
                        lblRemainingErrors.Text = "No ""Lowest Cost"" Errors found."
                    Case "MediumCost"
                        lblRemainingErrors.Text = "No ""Medium Cost"" Errors found."
                    Case "HighestCost"
                        lblRemainingErrors.Text = "No ""Highest Cost"" Errors found."
                End Select
            Else
                Select Case SelectedCostType
                    Case "LowestCost"
                        lblRemainingErrors.Text = "No ""Lowest Cost"" Warnings found."
                    Case "MediumCost"
                        lblRemainingErrors.Text = "No ""Medium Cost"" Warnings found."
                    Case "HighestCost"
                        lblRemainingErrors.Text = "No ""Highest Cost"" Warnings found."
                End Select
            End If
            Exit Sub
        End If

        strDetails = ""

        ' Example with range 0..4: from 0, the first call shows position 1 (index 0), and after
        ' position 5 the next call wraps back to 1. For a warning range 6..7, the first call jumps
        ' from 0 to 7.
        If intErrorNumber <= intEndIndex Then
            If intErrorNumber < intStartIndex Then
                intErrorNumber = intStartIndex + 1
            Else
                intErrorNumber += 1
            End If
        Else
            intErrorNumber = intStartIndex + 1
        End If
        ' The details string is split on '|' and read at fixed positions 1 to 8: layer number,
        ' layer name, X1, Y1, X2, Y2, MS and error margin.
        strDetails = cstrLabelDetails.Item(intErrorNumber - 1)

        as2ErrorDetailsParts = strDetails.Split("|"c)

        strLayerNumber = as2ErrorDetailsParts(1).Trim
        strLayerName = as2ErrorDetailsParts(2).Trim
        strX1 = as2ErrorDetailsParts(3).Trim
        strY1 = as2ErrorDetailsParts(4).Trim
        strX2 = as2ErrorDetailsParts(5).Trim
        strY2 = as2ErrorDetailsParts(6).Trim
        strMS = as2ErrorDetailsParts(7).Trim
        strErrorMargin = as2ErrorDetailsParts(8).Trim

        lblLayerName.Text = strLayerName
        lblX1.Text = strX1
        lblY1.Text = strY1
        lblX2.Text = strX2
        lblY2.Text = strY2
        lblMS.Text = strMS
        lblErrorMargin.Text = strErrorMargin

        Dim strPiUa As String = ""          'POTENTIAL ISSUE WITH UNITS AND/OR ACCURACY
        Dim strFUDS As String = ""          'FIX, UPSIZE, DOWNSIZE

        Dim intNumber1 As Integer = -1
        Dim intNumber2 As Integer = -1
        ' Medium-cost counts include the highest-cost findings and lowest cost uses the totals,
        ' matching the nested ranges built by DetermineStartAndEndIndex.
        If optErrors.Checked Then
            Select Case SelectedCostType
                Case "LowestCost"
                    intNumber2 = ErrorQty
                    intNumber1 = intErrorNumber
                    lblRemainingErrors.Text = intNumber1 & " of " & intNumber2 & " Lowest Cost Errors"
                    SetEZPCBQuoteProperty("ErrorCount", ErrorQty.ToString)

                Case "MediumCost"
                    intNumber2 = ErrorQty_HighestCost + ErrorQty_MediumCost
                    intNumber1 = intErrorNumber
                    lblRemainingErrors.Text = intNumber1 & " of " & intNumber2 & " Medium Cost Errors"
                    SetEZPCBQuoteProperty("ErrorCount", (ErrorQty_MediumCost + ErrorQty_HighestCost).ToString)

                Case "HighestCost"
                    intNumber2 = ErrorQty_HighestCost
                    intNumber1 = intErrorNumber
                    lblRemainingErrors.Text = intNumber1 & " of " & intNumber2 & " Highest Cost Errors"
                    SetEZPCBQuoteProperty("ErrorCount", (ErrorQty_HighestCost).ToString)

                Case Else
                    System.Windows.Forms.MessageBox.Show("Additional cases need to be handled in CMST_Minimum_Spacing; ShowNextError;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)

            End Select
        Else
            Select Case SelectedCostType
                Case "LowestCost"
                    intNumber2 = WarningQty
                    intNumber1 = intErrorNumber
                    SetEZPCBQuoteProperty("WarningCount", (WarningQty).ToString)

                Case "MediumCost"
                    intNumber2 = WarningQty_HighestCost + WarningQty_MediumCost
                    intNumber1 = intErrorNumber
                    SetEZPCBQuoteProperty("WarningCount", (WarningQty_MediumCost + WarningQty_HighestCost).ToString)

                Case "HighestCost"
                    intNumber2 = WarningQty_HighestCost
                    intNumber1 = intErrorNumber
                    SetEZPCBQuoteProperty("WarningCount", (WarningQty_HighestCost).ToString)

                Case Else
                    System.Windows.Forms.MessageBox.Show("Additional cases need to be handled in CMST_Minimum_Spacing; ShowNextError;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)

            End Select
            ' Warning positions follow all errors in cstrErrorMarkers, so ErrorQty is subtracted:
            ' with 6 errors, position 7 reads '1 of 2 Warnings'.
            lblRemainingErrors.Text = intErrorNumber - ErrorQty & " of " & intNumber2.ToString & " Warnings"

        End If

        ' A zero total replaces the counter text with a no-results message for the selected cost
        ' level.
        If intNumber2 = 0 Then
            Select Case SelectedCostType
                Case "LowestCost"
                    lblRemainingErrors.Text = "No ""Lowest Cost"" Errors found."
                Case "MediumCost"
                    lblRemainingErrors.Text = "No ""Medium Cost"" Errors found."
                Case "HighestCost"
                    lblRemainingErrors.Text = "No ""Highest Cost"" Errors found."
            End Select
        End If

        ' Shows the marker at the current 1-based position in cstrErrorMarkers.
        ShowError(cstrErrorMarkers, intErrorNumber)

    End Sub

    ''' <summary>
    ''' Handles replies by the first comma-separated word of the event argument. Layer names, units
    ''' and per-layer spacings are stored and the method returns. A 'MinimumSpacing' reply replaces
    ''' cstrDFMResults for the code that sent the command, and 'ShowErrors' sends the trailing 'Yes'
    ''' call.
    ''' </summary>
    Public Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)

        ' Processing results may depend on whether the check was initiated automatically (at the push of the Next or Back buttons)
        ' or manually By Pushing on the name of the check button.

        Dim strChoice As String = ""
        Dim as2Parts() As String
        ' Example: 'MinimumSpacing, 0.127, 0.152, 1, 4' gives the choice 'MinimumSpacing'; an
        ' argument without a comma is used whole.
        If DoDFM_EventArgument.IndexOf(","c) <> -1 Then
            as2Parts = DoDFM_EventArgument.Split(","c)
            strChoice = as2Parts(0).Trim
        Else
            strChoice = DoDFM_EventArgument
        End If
        Select Case strChoice
            Case "GetF10LayerNames"
                If cstrLayerNames.Count <> 0 Then cstrLayerNames.Clear()
                cstrLayerNames = ReadDFMResultsFile(strReturnedFromVMEZQ)
                Exit Sub

            Case "GetUnits"
                Dim strUnits As New Collection(Of String)
                strUnits = ReadDFMResultsFile(strReturnedFromVMEZQ)
                ' Only the first line of the reply is read. 'inch' is shortened to 'in' so it
                ' compares equal to the rule-set unit codes 'in', 'mil', 'cm' and 'mm' used in the
                ' conversions and rounding.
                strVMEZUnits = strUnits(0).Trim
                Select Case strVMEZUnits
                    Case "inch"
                        strVMEZUnits = "in"
                    Case Else
                        'Leave as is
                End Select
                Exit Sub

            Case "GetMinimumSpacing"
                If cstrMinimumSpacingByLayer.Count <> 0 Then cstrMinimumSpacingByLayer.Clear()
                cstrMinimumSpacingByLayer = ReadDFMResultsFile(strReturnedFromVMEZQ)
                ' The raw coordinate lines are replaced at once by 'layer | value units' entries.
                cstrMinimumSpacingByLayer = CalculateMSValuesByLayer()
                Exit Sub

            Case "MinimumSpacing"
                If cstrDFMResults.Count <> 0 Then cstrDFMResults.Clear()
                cstrDFMResults = ReadDFMResultsFile(strReturnedFromVMEZQ)

            Case "ShowErrors"
                WF_DFMResults("Yes", "")
        End Select

    End Sub

    ''' <summary>
    ''' Resets the error counts and all three tiers of error markers and label details, then turns
    ''' each line of the cstrErrors field into a marker and a label detail. Each spacing is the
    ''' straight-line distance between the two reported points, converted to rule-set units and
    ''' rounded. Only spacings below the highest-cost requirement are kept; within that branch the
    ''' first test already holds, so each kept one is filed as HighestCost.
    ''' </summary>
    Private Sub SeparateErrorsAccordingToCost(ByVal cstrErrorCollection As Collection(Of String))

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

                ' Index 1 is the layer number and indexes 2 to 5 are X1, Y1, X2 and Y2 in
                ' strVMEZUnits with '.' decimals, which is why they are parsed with the US
                ' culture.
                astrNextParts = strNext.Split(","c)

                strLayerNumber = astrNextParts(1).Trim
                strLayerName = GetLayerNameOf(strLayerNumber, cstrLayerNames)
                strX1 = astrNextParts(2).Trim
                strY1 = astrNextParts(3).Trim
                strX2 = astrNextParts(4).Trim
                strY2 = astrNextParts(5).Trim

                Dim dblX1 As Double = 0.0
                Dim dblY1 As Double = 0.0
                Dim dblX2 As Double = 0.0
                Dim dblY2 As Double = 0.0
                Dim dblMS As Double = 0.0
                Dim dblErrorMargin As Double = 0.0

                Dim strCostType As String = ""
                Try
                    dblX1 = c2dbl(strX1, ciUS)
                    dblY1 = c2dbl(strY1, ciUS)
                    dblX2 = c2dbl(strX2, ciUS)
                    dblY2 = c2dbl(strY2, ciUS)

                    ' Example: points (1, 2) and (4, 6) give the square root of 3 squared plus 4
                    ' squared, which is 5.
                    dblMS = Math.Sqrt(Math.Pow((dblX2 - dblX1), 2) + Math.Pow((dblY2 - dblY1), 2))

                    If strVMEZUnits <> DFMRuleSetUnits_Geometry Then
                        dblMS = ConvertNumber(dblMS, strVMEZUnits, DFMRuleSetUnits_Geometry)
                    End If

                    'Round according to Geometry units. 
                    Select Case DFMRuleSetUnits_Geometry
                        ' Decimals kept per unit: 6 for in, 3 for mil, 5 for cm and 4 for mm.
                        Case "in"
                            dblMS = Math.Round(dblMS, 6)
                        Case "mil"
                            dblMS = Math.Round(dblMS, 3)
                        Case "cm"
                            dblMS = Math.Round(dblMS, 5)
                        Case "mm"
                            dblMS = Math.Round(dblMS, 4)
                        ' For any other unit the message is shown and dblMS stays unrounded.
                        Case Else
                            System.Windows.Forms.MessageBox.Show("Additional cases need to be handled in CMST_Minimum_Spacing; SeparateErrorsAccordingToCost;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    End Select
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Error While Trying to Determine MS Error Margin", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
                '----------------------------------------------------------

                If dblMS < dblMS_Requirement_HighestCost Then
                    If dblMS < dblMS_Requirement_HighestCost Then
                        strCostType = "HighestCost"
                    ElseIf dblMS < dblMS_Requirement_MediumCost Then
                        strCostType = "MediumCost"
                    Else
                        strCostType = "LowestCost"
                    End If

                    ' The margin is spacing minus requirement, negative for a violation: 4.8
                    ' against 5 gives -0.2.
                    Select Case strCostType
                        Case "LowestCost"
                            dblErrorMargin = dblMS - dblMS_Requirement_LowestCost
                        Case "MediumCost"
                            dblErrorMargin = dblMS - dblMS_Requirement_MediumCost
                        Case "HighestCost"
                            dblErrorMargin = dblMS - dblMS_Requirement_HighestCost
                    End Select

                    ' Formatted in the rule-set culture by FormatDouble, so MS and margin may use
                    ' a ',' decimal while the coordinates keep '.'.
                    strMS = FormatDouble(dblMS) & " " & DFMRuleSetUnits_Geometry
                    strErrorMargin = FormatDouble(dblErrorMargin) & " " & DFMRuleSetUnits_Geometry

                    ' The marker body is built from the raw coordinates before the unit suffix is
                    ' added to them on the next lines. The message and label details then show the
                    ' coordinates with units.
                    strErrorMarkerBody = "ShowNextError| " & strLayerNumber & "| Arrow| " & strX1 & "| " & strY1 & "| " & strX2 & "| " & strY2 & "| "
                    strX1 &= " " & strVMEZUnits
                    strY1 &= " " & strVMEZUnits
                    strX2 &= " " & strVMEZUnits
                    strY2 &= " " & strVMEZUnits

                    strErrorMarkerMessage = "A minimum spacing error" & vbCrLf & _
                                            "was found on layer """ & strLayerName & """ at " & vbCrLf & _
                                            "(X = " & strX1 & ", Y = " & strY1 & ")" & vbCrLf & _
                                            "(X = " & strX2 & ", Y = " & strY2 & ")" & vbCrLf & _
                                            "MS = " & strMS

                    ' Formatting for mouse click on markers
                    ' Using | Characters in XML attributes due to XSD type limitations.

                    Select Case strCostType

                        Case "LowestCost"
                            ' A tier whose requirement is 0 is not entered, so findings for it are
                            ' dropped without being counted.
                            If dblMS_Requirement_LowestCost = 0.0D Then Exit Select
                            cstrErrors_LowestCost.Add(strErrorMarkerBody & strErrorMarkerMessage)
                            cstrLabelDetails_LowestCost.Add(strCostType & "| " & strLayerNumber & "| " & strLayerName & "| " & strX1 & "| " & strY1 & "| " & strX2 & "| " & strY2 & "| " & strMS & "| " & strErrorMargin & "| " & strMS_Requirement_LowestCost & " " & DFMRuleSetUnits_Geometry & "| " & strErrorMarkerMessage)
                            ErrorQty_LowestCost += 1
                            ErrorQty += 1

                        Case "MediumCost"
                            If dblMS_Requirement_MediumCost = 0.0D Then Exit Select
                            cstrErrors_MediumCost.Add(strErrorMarkerBody & strErrorMarkerMessage)
                            cstrLabelDetails_MediumCost.Add(strCostType & "| " & strLayerNumber & "| " & strLayerName & "| " & strX1 & "| " & strY1 & "| " & strX2 & "| " & strY2 & "| " & strMS & "| " & strErrorMargin & "| " & strMS_Requirement_MediumCost & " " & DFMRuleSetUnits_Geometry & "| " & strErrorMarkerMessage)
                            ErrorQty_MediumCost += 1
                            ErrorQty += 1

                        Case "HighestCost"
                            cstrErrors_HighestCost.Add(strErrorMarkerBody & strErrorMarkerMessage)
                            cstrLabelDetails_HighestCost.Add(strCostType & "| " & strLayerNumber & "| " & strLayerName & "| " & strX1 & "| " & strY1 & "| " & strX2 & "| " & strY2 & "| " & strMS & "| " & strErrorMargin & "| " & strMS_Requirement_HighestCost & " " & DFMRuleSetUnits_Geometry & "| " & strErrorMarkerMessage)
                            ErrorQty_HighestCost += 1
                            ErrorQty += 1

                    End Select
                Else
                    'dblMS >= dblMS_Requirement_HighestCost --- no error
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Same parsing as the error sorter, but every warning line is kept and placed in a tier: below
    ''' the highest requirement is HighestCost, below medium is MediumCost, otherwise LowestCost.
    ''' Label details are appended to the tier collections the error sorter already filled, so it
    ''' must run after SeparateErrorsAccordingToCost. Example with highest 5 and medium 6: 4.8 is
    ''' HighestCost, 5.5 is MediumCost with margin -0.5, and 7 is LowestCost.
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

                astrNextParts = strNext.Split(","c)

                strLayerNumber = astrNextParts(1).Trim
                strLayerName = GetLayerNameOf(strLayerNumber, cstrLayerNames)
                strX1 = astrNextParts(2).Trim
                strY1 = astrNextParts(3).Trim
                strX2 = astrNextParts(4).Trim
                strY2 = astrNextParts(5).Trim

                Dim dblX1 As Double = 0.0
                Dim dblY1 As Double = 0.0
                Dim dblX2 As Double = 0.0
                Dim dblY2 As Double = 0.0
                Dim dblMS As Double = 0.0
                Dim dblErrorMargin As Double = 0.0

                Dim strCostType As String = ""
                Try
                    dblX1 = c2dbl(strX1, ciUS)
                    dblY1 = c2dbl(strY1, ciUS)
                    dblX2 = c2dbl(strX2, ciUS)
                    dblY2 = c2dbl(strY2, ciUS)

                    dblMS = Math.Sqrt(Math.Pow((dblX2 - dblX1), 2) + Math.Pow((dblY2 - dblY1), 2))

                    If strVMEZUnits <> DFMRuleSetUnits_Geometry Then
                        dblMS = ConvertNumber(dblMS, strVMEZUnits, DFMRuleSetUnits_Geometry)
                    End If

                    'Round according to Geometry units. 
                    Select Case DFMRuleSetUnits_Geometry
                        Case "in"
                            dblMS = Math.Round(dblMS, 6)
                        Case "mil"
                            dblMS = Math.Round(dblMS, 3)
                        Case "cm"
                            dblMS = Math.Round(dblMS, 5)
                        Case "mm"
                            dblMS = Math.Round(dblMS, 4)
                        Case Else
                            System.Windows.Forms.MessageBox.Show("Additional cases need to be handled in CMST_Minimum_Spacing; SeparateErrorsAccordingToCost;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    End Select

                    ' With medium at 0, a spacing not below the highest requirement falls to
                    ' LowestCost, and it is then dropped at the Exit Select below if lowest is
                    ' also 0.
                    If dblMS < dblMS_Requirement_HighestCost Then
                        strCostType = "HighestCost"
                    ElseIf dblMS < dblMS_Requirement_MediumCost Then
                        strCostType = "MediumCost"
                    Else
                        strCostType = "LowestCost"
                    End If

                    Select Case strCostType
                        Case "LowestCost"
                            dblErrorMargin = dblMS - dblMS_Requirement_LowestCost
                        Case "MediumCost"
                            dblErrorMargin = dblMS - dblMS_Requirement_MediumCost
                        Case "HighestCost"
                            dblErrorMargin = dblMS - dblMS_Requirement_HighestCost
                    End Select

                    strMS = FormatDouble(dblMS) & " " & DFMRuleSetUnits_Geometry
                    strErrorMargin = FormatDouble(dblErrorMargin) & " " & DFMRuleSetUnits_Geometry
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Error While Trying to Determine MS Error Margin", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
                '----------------------------------------------------------

                strErrorMarkerBody = "ShowNextError| " & strLayerNumber & "| Arrow| " & strX1 & "| " & strY1 & "| " & strX2 & "| " & strY2 & "| "
                strX1 &= " " & strVMEZUnits
                strY1 &= " " & strVMEZUnits
                strX2 &= " " & strVMEZUnits
                strY2 &= " " & strVMEZUnits

                strErrorMarkerMessage = "A minimum spacing error" & vbCrLf & _
                                        "was found on layer """ & strLayerName & """ at " & vbCrLf & _
                                        "(X = " & strX1 & ", Y = " & strY1 & ")" & vbCrLf & _
                                        "(X = " & strX2 & ", Y = " & strY2 & ")" & vbCrLf & _
                                        "MS = " & strMS

                ' Formatting for mouse click on markers
                ' Using | Characters in XML attributes due to XSD type limitations.

                Select Case strCostType

                    Case "LowestCost"
                        If dblMS_Requirement_LowestCost = 0.0D Then Exit Select
                        cstrWarnings_LowestCost.Add(strErrorMarkerBody & strErrorMarkerMessage)
                        cstrLabelDetails_LowestCost.Add(strCostType & "| " & strLayerNumber & "| " & strLayerName & "| " & strX1 & "| " & strY1 & "| " & strX2 & "| " & strY2 & "| " & strMS & "| " & strErrorMargin & "| " & strMS_Requirement_LowestCost & " " & DFMRuleSetUnits_Geometry & "| " & strErrorMarkerMessage)
                        WarningQty_LowestCost += 1
                        WarningQty += 1

                    Case "MediumCost"
                        If dblMS_Requirement_MediumCost = 0.0D Then Exit Select
                        cstrWarnings_MediumCost.Add(strErrorMarkerBody & strErrorMarkerMessage)
                        cstrLabelDetails_MediumCost.Add(strCostType & "| " & strLayerNumber & "| " & strLayerName & "| " & strX1 & "| " & strY1 & "| " & strX2 & "| " & strY2 & "| " & strMS & "| " & strErrorMargin & "| " & strMS_Requirement_MediumCost & " " & DFMRuleSetUnits_Geometry & "| " & strErrorMarkerMessage)
                        WarningQty_MediumCost += 1
                        WarningQty += 1

                    Case "HighestCost"
                        cstrWarnings_HighestCost.Add(strErrorMarkerBody & strErrorMarkerMessage)
                        cstrLabelDetails_HighestCost.Add(strCostType & "| " & strLayerNumber & "| " & strLayerName & "| " & strX1 & "| " & strY1 & "| " & strX2 & "| " & strY2 & "| " & strMS & "| " & strErrorMargin & "| " & strMS_Requirement_HighestCost & " " & DFMRuleSetUnits_Geometry & "| " & strErrorMarkerMessage)
                        WarningQty_HighestCost += 1
                        WarningQty += 1

                End Select
            Next
        End If

    End Sub
    ''' <summary>
    ''' Used on the split outer/inner path. Each error line is measured as in the other sorters and
    ''' compared with the outer requirement for 'TopCopper' and 'BottomCopper', and with the inner
    ''' requirement for any other layer name. A spacing below its requirement that
    ''' ValuesAreCloseEnough accepts with '2.1%' is dropped; the rest are filed as HighestCost with
    ''' the matching requirement string.
    ''' </summary>
    Private Sub BuildHighestCostErrorCollection(ByVal cstrErrorCollection As Collection(Of String))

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
            ' The saved requirements were stored in strVMEZUnits; converting them back puts them
            ' in rule-set units like dblMS. The fields are converted in place, once per call.
            If strVMEZUnits <> DFMRuleSetUnits_Geometry Then
                dblMS_Requirement_HighestCost_Outer = ConvertNumber(dblMS_Requirement_HighestCost_Outer, strVMEZUnits, DFMRuleSetUnits_Geometry)
                dblMS_Requirement_HighestCost_Inner = ConvertNumber(dblMS_Requirement_HighestCost_Inner, strVMEZUnits, DFMRuleSetUnits_Geometry)
            End If
            For Each strNext In cstrErrors

                astrNextParts = strNext.Split(","c)

                strLayerNumber = astrNextParts(1).Trim
                strLayerName = GetLayerNameOf(strLayerNumber, cstrLayerNames)
                strX1 = astrNextParts(2).Trim
                strY1 = astrNextParts(3).Trim
                strX2 = astrNextParts(4).Trim
                strY2 = astrNextParts(5).Trim

                Dim dblX1 As Double = 0.0
                Dim dblY1 As Double = 0.0
                Dim dblX2 As Double = 0.0
                Dim dblY2 As Double = 0.0
                Dim dblMS As Double = 0.0
                Dim dblErrorMargin As Double = 0.0
                Dim strCostType As String = "HighestCost"

                Try
                    dblX1 = c2dbl(strX1, ciUS)
                    dblY1 = c2dbl(strY1, ciUS)
                    dblX2 = c2dbl(strX2, ciUS)
                    dblY2 = c2dbl(strY2, ciUS)

                    dblMS = Math.Sqrt(Math.Pow((dblX2 - dblX1), 2) + Math.Pow((dblY2 - dblY1), 2))

                    If strVMEZUnits <> DFMRuleSetUnits_Geometry Then
                        dblMS = ConvertNumber(dblMS, strVMEZUnits, DFMRuleSetUnits_Geometry)
                    End If

                    'Round according to Geometry units. 
                    Select Case DFMRuleSetUnits_Geometry
                        Case "in"
                            dblMS = Math.Round(dblMS, 6)
                        Case "mil"
                            dblMS = Math.Round(dblMS, 3)
                        Case "cm"
                            dblMS = Math.Round(dblMS, 5)
                        Case "mm"
                            dblMS = Math.Round(dblMS, 4)
                        Case Else
                            System.Windows.Forms.MessageBox.Show("Additional cases need to be handled in CMST_Minimum_Trace_Width; SeparateErrorsAccordingToCost;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    End Select
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Error While Trying to Determine MS Error Margin", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

                ' Remove false errors
                Dim blnError As Boolean = False
                ' Names come from GetLayerNameOf, so only the exact names 'TopCopper' and
                ' 'BottomCopper' count as outer; numbered inner layers fall to Case Else.
                Select Case strLayerName
                    Case "TopCopper", "BottomCopper"
                        If dblMS < dblMS_Requirement_HighestCost_Outer Then ' It/They should be an error
                            ' A spacing not below its requirement leaves blnError False and is
                            ' skipped as well.
                            If ValuesAreCloseEnough("2.1%", dblMS_Requirement_HighestCost_Outer, dblMS) Then
                                blnError = False
                            Else
                                blnError = True
                            End If
                        End If

                    Case Else   ' Not Top or Bottom layer
                        If dblMS < dblMS_Requirement_HighestCost_Inner Then ' It/They should be an error
                            If ValuesAreCloseEnough("2.1%", dblMS_Requirement_HighestCost_Inner, dblMS) Then
                                blnError = False
                            Else
                                blnError = True
                            End If
                        End If
                End Select

                If blnError Then
                    Select Case strLayerName
                        Case "TopCopper", "BottomCopper"
                            dblErrorMargin = dblMS - dblMS_Requirement_HighestCost_Outer
                            ' The shared requirement string is switched for each finding so that
                            ' its label detail shows the outer or inner value. After the loop it
                            ' holds the value of the last kept finding.
                            strMS_Requirement_HighestCost = strMS_Requirement_HighestCost_Outer
                        Case Else
                            dblErrorMargin = dblMS - dblMS_Requirement_HighestCost_Inner
                            strMS_Requirement_HighestCost = strMS_Requirement_HighestCost_Inner
                    End Select

                    strMS = FormatDouble(dblMS) & " " & DFMRuleSetUnits_Geometry
                    strErrorMargin = FormatDouble(dblErrorMargin) & " " & DFMRuleSetUnits_Geometry

                    strErrorMarkerBody = "ShowNextError| " & strLayerNumber & "| Arrow| " & strX1 & "| " & strY1 & "| " & strX2 & "| " & strY2 & "| "
                    strX1 &= " " & strVMEZUnits
                    strY1 &= " " & strVMEZUnits
                    strX2 &= " " & strVMEZUnits
                    strY2 &= " " & strVMEZUnits

                    strErrorMarkerMessage = "A minimum spacing error" & vbCrLf & _
                                            "was found on layer """ & strLayerName & """ at " & vbCrLf & _
                                            "(X = " & strX1 & ", Y = " & strY1 & ")" & vbCrLf & _
                                            "(X = " & strX2 & ", Y = " & strY2 & ")" & vbCrLf & _
                                            "MS = " & strMS

                    cstrErrors_HighestCost.Add(strErrorMarkerBody & strErrorMarkerMessage)
                    cstrLabelDetails_HighestCost.Add(strCostType & "| " & strLayerNumber & "| " & strLayerName & "| " & strX1 & "| " & strY1 & "| " & strX2 & "| " & strY2 & "| " & strMS & "| " & strErrorMargin & "| " & strMS_Requirement_HighestCost & " " & DFMRuleSetUnits_Geometry & "| " & strErrorMarkerMessage)
                    ErrorQty_HighestCost += 1
                    ErrorQty += 1
                End If

            Next ' cstrErrors
        End If

    End Sub
    ''' <summary>
    ''' Warning counterpart of BuildHighestCostErrorCollection. Each line in cstrWarnings is kept
    ''' without any tolerance test, filed as HighestCost with the outer or inner margin, and marked
    ''' with a 'ShowNextWarning' prefix. It clears all three label detail tiers, so calling it after
    ''' the error builder would discard the error details.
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

                astrNextParts = strNext.Split(","c)

                strLayerNumber = astrNextParts(1).Trim
                strLayerName = GetLayerNameOf(strLayerNumber, cstrLayerNames)
                strX1 = astrNextParts(2).Trim
                strY1 = astrNextParts(3).Trim
                strX2 = astrNextParts(4).Trim
                strY2 = astrNextParts(5).Trim

                Dim dblX1 As Double = 0.0
                Dim dblY1 As Double = 0.0
                Dim dblX2 As Double = 0.0
                Dim dblY2 As Double = 0.0
                Dim dblMS As Double = 0.0
                Dim dblErrorMargin As Double = 0.0
                Dim strCostType As String = "HighestCost"

                Try
                    dblX1 = c2dbl(strX1, ciUS)
                    dblY1 = c2dbl(strY1, ciUS)
                    dblX2 = c2dbl(strX2, ciUS)
                    dblY2 = c2dbl(strY2, ciUS)

                    dblMS = Math.Sqrt(Math.Pow((dblX2 - dblX1), 2) + Math.Pow((dblY2 - dblY1), 2))

                    If strVMEZUnits <> DFMRuleSetUnits_Geometry Then
                        dblMS = ConvertNumber(dblMS, strVMEZUnits, DFMRuleSetUnits_Geometry)
                    End If

                    'Round according to Geometry units. 
                    Select Case DFMRuleSetUnits_Geometry
                        Case "in"
                            dblMS = Math.Round(dblMS, 6)
                        Case "mil"
                            dblMS = Math.Round(dblMS, 3)
                        Case "cm"
                            dblMS = Math.Round(dblMS, 5)
                        Case "mm"
                            dblMS = Math.Round(dblMS, 4)
                        Case Else
                            System.Windows.Forms.MessageBox.Show("Additional cases need to be handled in CMST_Minimum_Trace_Width; SeparateWarningsAccordingToCost;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End Select

                    ' Same outer/inner split as the error builder, using the saved requirements as
                    ' they stand at the time of the call.
                    Select Case strLayerName
                        Case "TopCopper", "BottomCopper"
                            dblErrorMargin = dblMS - dblMS_Requirement_HighestCost_Outer
                            strMS_Requirement_HighestCost = strMS_Requirement_HighestCost_Outer
                        Case Else
                            dblErrorMargin = dblMS - dblMS_Requirement_HighestCost_Inner
                            strMS_Requirement_HighestCost = strMS_Requirement_HighestCost_Inner
                    End Select

                    strMS = FormatDouble(dblMS) & " " & DFMRuleSetUnits_Geometry
                    strErrorMargin = FormatDouble(dblErrorMargin) & " " & DFMRuleSetUnits_Geometry
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Warning While Trying to Determine MS Warning Margin", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End Try

                strErrorMarkerBody = "ShowNextWarning| " & strLayerNumber & "| Arrow| " & strX1 & "| " & strY1 & "| " & strX2 & "| " & strY2 & "| "
                strX1 &= " " & strVMEZUnits
                strY1 &= " " & strVMEZUnits
                strX2 &= " " & strVMEZUnits
                strY2 &= " " & strVMEZUnits

                strErrorMarkerMessage = "A minimum spacing Warning" & vbCrLf & _
                                        "was found on layer """ & strLayerName & """ at " & vbCrLf & _
                                        "(X = " & strX1 & ", Y = " & strY1 & ")" & vbCrLf & _
                                        "(X = " & strX2 & ", Y = " & strY2 & ")" & vbCrLf & _
                                        "MS = " & strMS

                cstrWarnings_HighestCost.Add(strErrorMarkerBody & strErrorMarkerMessage)
                cstrLabelDetails_HighestCost.Add(strCostType & "| " & strLayerNumber & "| " & strLayerName & "| " & strX1 & "| " & strY1 & "| " & strX2 & "| " & strY2 & "| " & strMS & "| " & strErrorMargin & "| " & strMS_Requirement_HighestCost & " " & DFMRuleSetUnits_Geometry & "| " & strErrorMarkerMessage)
                WarningQty_HighestCost += 1
                WarningQty += 1

            Next ' cstrWarnings
        End If

    End Sub

    ''' <summary>
    ''' Converts each 'GetMinimumSpacing' reply line 'layer, X1, Y1, X2, Y2' into 'layer | value
    ''' units'. The value is the distance between the two points in rule-set units, rounded and
    ''' formatted like the findings. Example in inches with a '.' culture: '3, 0, 0, 0.003, 0.004'
    ''' gives '3 | 0.005 in'.
    ''' </summary>
    Private Function CalculateMSValuesByLayer() As Collection(Of String)

        Dim cstrMinimumSpacingsByLayer As New Collection(Of String)

        Dim strMSByLayer As String = ""
        For intThing = 0 To cstrMinimumSpacingByLayer.Count - 1

            strMSByLayer = cstrMinimumSpacingByLayer.Item(intThing)
            Dim astrMSByLayerParts() As String = strMSByLayer.Split(","c)
            strLayerNumber = astrMSByLayerParts(0).Trim
            strX1 = astrMSByLayerParts(1).Trim
            strY1 = astrMSByLayerParts(2).Trim
            strX2 = astrMSByLayerParts(3).Trim
            strY2 = astrMSByLayerParts(4).Trim

            Dim dblX1 As Double = 0.0
            Dim dblY1 As Double = 0.0
            Dim dblX2 As Double = 0.0
            Dim dblY2 As Double = 0.0
            Dim dblMS As Double = 0.0
            Dim dblErrorMargin As Double = 0.0

            Dim strCostType As String = ""
            Try
                dblX1 = c2dbl(strX1, ciUS)
                dblY1 = c2dbl(strY1, ciUS)
                dblX2 = c2dbl(strX2, ciUS)
                dblY2 = c2dbl(strY2, ciUS)

                dblMS = Math.Sqrt(Math.Pow((dblX2 - dblX1), 2) + Math.Pow((dblY2 - dblY1), 2))

                If strVMEZUnits <> DFMRuleSetUnits_Geometry Then
                    dblMS = ConvertNumber(dblMS, strVMEZUnits, DFMRuleSetUnits_Geometry)
                End If

                'Round according to Geometry units. 
                Select Case DFMRuleSetUnits_Geometry
                    Case "in"
                        dblMS = Math.Round(dblMS, 6)
                    Case "mil"
                        dblMS = Math.Round(dblMS, 3)
                    Case "cm"
                        dblMS = Math.Round(dblMS, 5)
                    Case "mm"
                        dblMS = Math.Round(dblMS, 4)
                    Case Else
                        System.Windows.Forms.MessageBox.Show("Additional cases need to be handled in CMST_Minimum_Trace_Width; SeparateErrorsAccordingToCost;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Select
                strMS = FormatDouble(dblMS) & " " & DFMRuleSetUnits_Geometry
                ' A line that fails to parse shows a message and is left out of the result.
                cstrMinimumSpacingsByLayer.Add(strLayerNumber & " | " & strMS)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

        Next

        Return cstrMinimumSpacingsByLayer

    End Function

    ''' <summary>
    ''' Refreshes everything shown for the current mode and cost level without rerunning the check.
    ''' It removes the old marker file, picks the index range, writes a new marker file for it,
    ''' derives the status, sets the host's Next and Advance properties and pushes the counts. It
    ''' runs after each check and after every radio change.
    ''' </summary>
    Private Sub EvaluateResults()

        ' The outer requirement string stays empty until GetOuterLayerMSErrors has set it, so
        ' margins are recalculated for the selected tier only on the single-weight path. The split
        ' path keeps the margins computed from its saved highest-cost values.
        If strMS_Requirement_HighestCost_Outer = "" Then RecalculateErrorMargins(SelectedCostType)
        ' The previous marker file is deleted and the markers hidden first, so a range with no
        ' findings leaves nothing displayed.
        If System.IO.File.Exists(TempDirectory & "\" & m_strMarkerFileName) Then
            Try
                System.IO.File.Delete(TempDirectory & "\" & m_strMarkerFileName)
                WF_DFMResults("", "ShowErrors, False")
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If

        ' The count covers both raw lists. DetermineStartAndEndIndex can still return -1 when the
        ' chosen mode and tier have nothing, which leaves Show Next disabled.
        Dim intNumberOfErrors As Integer = cstrErrors.Count + cstrWarnings.Count
        If intNumberOfErrors <> 0 Then
            DetermineStartAndEndIndex()
            If intStartIndex <> -1 Then
                btnShowNext.Enabled = True
                CreateErrorMarkerFile(cstrErrorMarkers, intStartIndex, intEndIndex, m_strMarkerFileName)
                WF_DFMResults("No", "ShowErrors, True, " & m_strMarkerFileName)
                ' Reset so the next ShowNextError starts at the first entry of the new range.
                intErrorNumber = 0
            End If
        Else
            If cstrLabelDetails.Count <> 0 Then cstrLabelDetails.Clear()
        End If

        ' Status is decided per cost level: any finding in the selected tiers gives 'Warning' or
        ' 'Error', and errors take precedence.
        DFMStatus = DetermineDFMStatus()
        Select Case DFMStatus
            Case "OK", "Warning"
                SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")

                'Added the following If statement on 03-01-2012.
                If AutoOrManual = "Auto" Then
                    ' An automatic run advances on OK or Warning unless this check is the one it
                    ' was told to stop after.
                    If StopAfter <> DFMTitle Then
                        SetEZPCBQuoteProperty("Advance", "True")
                    End If
                End If
                WF_DFMResults("", "ZoomIn, Home")

                If DFMStatus = "OK" Then
                    If System.IO.File.Exists(TempDirectory & "\" & m_strMarkerFileName) Then
                        Try
                            System.IO.File.Delete(TempDirectory & "\" & m_strMarkerFileName)
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try
                        WF_DFMResults("", "ShowErrors, False")
                        WF_DFMResults("", "ZoomIn, Home")
                        WF_DFMResults("Yes", "")
                    End If
                Else
                    'DFMStatus IS Warning
                End If

            Case "Error"
                ' Errors block advancing, and the first finding of the range is shown at once.
                ShowNextError()
                SetEZPCBQuoteProperty("NextButtonStatus", "Disabled")
                SetEZPCBQuoteProperty("Advance", "False")

        End Select

        ' The host's counters follow the selected level: Highest shows only that tier, Medium adds
        ' the highest tier, and Lowest shows the totals.
        Select Case SelectedCostType
            Case "LowestCost"
                SetEZPCBQuoteProperty("ErrorCount", ErrorQty.ToString)
                SetEZPCBQuoteProperty("WarningCount", WarningQty.ToString)
            Case "MediumCost"
                SetEZPCBQuoteProperty("ErrorCount", (ErrorQty_MediumCost + ErrorQty_HighestCost).ToString)
                SetEZPCBQuoteProperty("WarningCount", (WarningQty_MediumCost + WarningQty_HighestCost).ToString)
            Case "HighestCost"
                SetEZPCBQuoteProperty("ErrorCount", (ErrorQty_HighestCost).ToString)
                SetEZPCBQuoteProperty("WarningCount", (WarningQty_HighestCost).ToString)
            Case Else
                System.Windows.Forms.MessageBox.Show("Additional cases need to be handled in CMST_Minimum_Spacing; EvaluateResults;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)

        End Select

    End Sub

    ''' <summary>
    ''' Concatenates the tier collections into cstrErrorMarkers (errors highest, medium, lowest,
    ''' then warnings in the same order) and cstrLabelDetails (highest, medium, lowest), and hands
    ''' both to ErrorMarkers and LabelDetails. DetermineStartAndEndIndex relies on this order: a
    ''' Medium range starting at 0 covers the highest tier first.
    ''' </summary>
    Friend Overrides Sub CreateErrorMarkerCollection()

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

        ErrorMarkers = cstrErrorMarkers
        LabelDetails = cstrLabelDetails

    End Sub


    ''' <summary>
    ''' Rewrites the margin and requirement fields (positions 8 and 9) of every label detail for the
    ''' given tier, using the MS value in position 7, without moving any finding between errors and
    ''' warnings. Example: a detail with MS '4.800 mil' and a medium requirement of 6 becomes margin
    ''' '-1.200 mil' and limit '6.000 mil'.
    ''' </summary>
    Public Overrides Sub RecalculateErrorMargins(ByVal strCostType As String)

        Dim dblMS As Double = 0.0
        Dim dblErrorMargin As Double = 0.0
        Dim astrMS() As String = Nothing

        ' Recalculate ErrorMargins without making any notice to errors or warnings
        Dim cstrNewLabelDetails As New Collection(Of String)
        Dim strNewLabelDetails As String = ""

        If cstrLabelDetails.Count <> 0 Then
            For intLoop = 0 To cstrLabelDetails.Count - 1
                strNext = cstrLabelDetails.Item(intLoop)
                astrNextParts = strNext.Split("|"c)

                ' Position 7 holds 'value units'. Only the number before the first space is
                ' parsed, in the rule-set culture, because FormatDouble wrote it that way.
                strMS = astrNextParts(7).Trim
                astrMS = strMS.Split(" "c)
                strMS = astrMS(0).Trim
                Try
                    dblMS = c2dbl(strMS, m_DFMRuleSetCulture)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try

                Dim strCostLimit As String = ""
                Select Case strCostType
                    Case "LowestCost"
                        dblErrorMargin = dblMS - dblMS_Requirement_LowestCost
                        strCostLimit = FormatDouble(dblMS_Requirement_LowestCost) & " " & DFMRuleSetUnits_Geometry

                    Case "MediumCost"
                        dblErrorMargin = dblMS - dblMS_Requirement_MediumCost
                        strCostLimit = FormatDouble(dblMS_Requirement_MediumCost) & " " & DFMRuleSetUnits_Geometry

                    Case "HighestCost"
                        dblErrorMargin = dblMS - dblMS_Requirement_HighestCost
                        strCostLimit = FormatDouble(dblMS_Requirement_HighestCost) & " " & DFMRuleSetUnits_Geometry

                End Select

                strErrorMargin = FormatDouble(dblErrorMargin) & " " & DFMRuleSetUnits_Geometry
                astrNextParts(8) = strErrorMargin
                astrNextParts(9) = strCostLimit

                strNewLabelDetails = ""
                ' Rejoins the fields with ' | ', trimming every field but the last, which is the
                ' multi-line message and is kept as it is.
                For intThing = 0 To astrNextParts.GetUpperBound(0) - 1
                    strNewLabelDetails &= astrNextParts(intThing).Trim & " | "
                Next
                strNewLabelDetails &= astrNextParts(astrNextParts.GetUpperBound(0))

                cstrNewLabelDetails.Add(strNewLabelDetails)
            Next
        End If

        If cstrLabelDetails.Count <> 0 Then cstrLabelDetails.Clear()
        For Each strNext In cstrNewLabelDetails
            cstrLabelDetails.Add(strNext)
        Next
        LabelDetails = cstrLabelDetails

    End Sub

    ''' <summary>
    ''' Sets the inclusive index range into cstrErrorMarkers for the current mode and tier, or -1
    ''' for both when there is nothing to show. Errors occupy indexes 0 to ErrorQty-1 and warnings
    ''' follow, so warning ranges start at ErrorQty, and lower-cost ranges include the higher tiers.
    ''' Example: 2 highest and 3 medium errors with Medium selected give 0 to 4; 6 errors and 2
    ''' highest-cost warnings give 6 to 7 for Highest warnings.
    ''' </summary>
    Private Sub DetermineStartAndEndIndex()
        'LowestCost (1.1), MediumCost (2.5), and HighestCost (4.0) Errors

        intStartIndex = -1          'intStartIndex = -1 when there are no Errors
        intEndIndex = -1

        Select Case strErrorsOrWarnings
            Case "Errors"

                Select Case SelectedCostType
                    Case "HighestCost"
                        If ErrorQty_HighestCost <> 0 Then
                            intStartIndex = 0
                            intEndIndex = ErrorQty_HighestCost - 1
                        End If

                    Case "MediumCost"
                        If ErrorQty_MediumCost <> 0 Then
                            intStartIndex = 0
                            intEndIndex = ErrorQty_HighestCost + ErrorQty_MediumCost - 1
                        ElseIf ErrorQty_HighestCost <> 0 Then
                            ' With no medium errors, the range falls back to the highest-cost
                            ' errors alone.
                            intStartIndex = 0
                            intEndIndex = ErrorQty_HighestCost - 1
                        End If

                    Case "LowestCost"
                        If ErrorQty_LowestCost <> 0 Then
                            intStartIndex = 0
                            intEndIndex = ErrorQty_HighestCost + ErrorQty_MediumCost + ErrorQty_LowestCost - 1
                        ElseIf ErrorQty_HighestCost + ErrorQty_MediumCost <> 0 Then
                            intStartIndex = 0
                            intEndIndex = ErrorQty_HighestCost + ErrorQty_MediumCost - 1
                        End If

                    Case Else
                        System.Windows.Forms.MessageBox.Show("Additional cases need to be handled in CMST_Minimum_Spacing; DetermineStartAndEndIndex;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Select

            Case "Warnings"

                Select Case SelectedCostType
                    Case "HighestCost"
                        If WarningQty_HighestCost <> 0 Then
                            intStartIndex = ErrorQty
                            intEndIndex = ErrorQty + WarningQty_HighestCost - 1
                        End If

                    Case "MediumCost"
                        If WarningQty_MediumCost <> 0 Then
                            intStartIndex = ErrorQty
                            intEndIndex = ErrorQty + WarningQty_HighestCost + WarningQty_MediumCost - 1
                        ElseIf WarningQty_HighestCost <> 0 Then
                            intStartIndex = ErrorQty
                            intEndIndex = ErrorQty + WarningQty_HighestCost - 1
                        End If

                    Case "LowestCost"
                        If WarningQty_LowestCost <> 0 Then
                            intStartIndex = ErrorQty
                            intEndIndex = ErrorQty + WarningQty_HighestCost + WarningQty_MediumCost + WarningQty_LowestCost - 1
                        ElseIf WarningQty_HighestCost + WarningQty_MediumCost <> 0 Then
                            intStartIndex = ErrorQty
                            intEndIndex = ErrorQty + WarningQty_HighestCost + WarningQty_MediumCost - 1
                        End If

                    Case Else
                        System.Windows.Forms.MessageBox.Show("Additional cases need to be handled in CMST_Minimum_Spacing; DetermineStartAndEndIndex;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Select

            Case Else
                System.Windows.Forms.MessageBox.Show("Additional cases need to be handled in CMST_Minimum_Spacing; DetermineStartAndEndIndex;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Select

    End Sub

    ''' <summary>
    ''' Resets every status icon to image 0, marks layers with warnings in the selected tiers with
    ''' image 2, then marks layers with errors with image 1. Errors are handled last, so 'Error'
    ''' overrides 'Warning' and the error icon replaces a warning icon on the same layer. When a
    ''' selected tier set is empty, SetLabelsToNA clears the detail labels.
    ''' </summary>
    Public Overrides Function DetermineDFMStatus() As String

        Dim strStatus As String = "OK"

        Dim c As Control
        Dim lbl As Label
        Dim strPartLabelName As String = ""
        Dim strLabelLayerName As String = ""
        For Each c In pnlErrorSummary.Controls
            If c.GetType.Name = "Label" Then
                lbl = DirectCast(c, Label)
                ' A name must be longer than 9 characters to carry a layer after the 'lblStatus'
                ' prefix.
                If lbl.Name.Length > 9 Then
                    strPartLabelName = lbl.Name.Substring(0, 9)
                    If strPartLabelName = "lblStatus" Then
                        lbl.ImageIndex = 0
                    End If
                End If
            End If
        Next

        Select Case SelectedCostType
            Case "HighestCost"
                If WarningQty_HighestCost <> 0 Then
                    strStatus = "Warning"
                    For Each strNext In cstrWarnings_HighestCost
                        ' Field 1 of a marker split on '|' is the layer number, as built in the
                        ' sorting methods; it is turned into a name for matching.
                        astrNextParts = strNext.Split("|"c)
                        strLayerName = GetLayerNameOf(astrNextParts(1).Trim, cstrLayerNames)
                        For Each c In pnlErrorSummary.Controls
                            If c.GetType.Name = "Label" Then
                                lbl = DirectCast(c, Label)
                                If lbl.Name.Length > 9 Then
                                    strPartLabelName = lbl.Name.Substring(0, 9)
                                    If strPartLabelName = "lblStatus" Then
                                        strLabelLayerName = lbl.Name.Substring(9)
                                        ' Matches only when the layer name equals the label's
                                        ' layer text without spaces, e.g. 'TopCopper' or '3'.
                                        If strLabelLayerName = strLayerName Then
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

            Case "MediumCost"
                If WarningQty_HighestCost + WarningQty_MediumCost <> 0 Then
                    strStatus = "Warning"
                    For Each strNext In cstrWarnings_HighestCost
                        astrNextParts = strNext.Split("|"c)
                        strLayerName = GetLayerNameOf(astrNextParts(1).Trim, cstrLayerNames)
                        For Each c In pnlErrorSummary.Controls
                            If c.GetType.Name = "Label" Then
                                lbl = DirectCast(c, Label)
                                If lbl.Name.Length > 9 Then
                                    strPartLabelName = lbl.Name.Substring(0, 9)
                                    If strPartLabelName = "lblStatus" Then
                                        strLabelLayerName = lbl.Name.Substring(9)
                                        If strLabelLayerName = strLayerName Then
                                            lbl.ImageIndex = 2
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    Next

                    For Each strNext In cstrWarnings_MediumCost
                        astrNextParts = strNext.Split("|"c)
                        strLayerName = GetLayerNameOf(astrNextParts(1).Trim, cstrLayerNames)
                        For Each c In pnlErrorSummary.Controls
                            If c.GetType.Name = "Label" Then
                                lbl = DirectCast(c, Label)
                                If lbl.Name.Length > 9 Then
                                    strPartLabelName = lbl.Name.Substring(0, 9)
                                    If strPartLabelName = "lblStatus" Then
                                        strLabelLayerName = lbl.Name.Substring(9)
                                        If strLabelLayerName = strLayerName Then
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
                ' Lowest cost includes every tier, so the total WarningQty decides.
                If WarningQty <> 0 Then
                    strStatus = "Warning"
                    For Each strNext In cstrWarnings_HighestCost
                        astrNextParts = strNext.Split("|"c)
                        strLayerName = GetLayerNameOf(astrNextParts(1).Trim, cstrLayerNames)
                        For Each c In pnlErrorSummary.Controls
                            If c.GetType.Name = "Label" Then
                                lbl = DirectCast(c, Label)
                                If lbl.Name.Length > 9 Then
                                    strPartLabelName = lbl.Name.Substring(0, 9)
                                    If strPartLabelName = "lblStatus" Then
                                        strLabelLayerName = lbl.Name.Substring(9)
                                        If strLabelLayerName = strLayerName Then
                                            lbl.ImageIndex = 2
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    Next

                    For Each strNext In cstrWarnings_MediumCost
                        astrNextParts = strNext.Split("|"c)
                        strLayerName = GetLayerNameOf(astrNextParts(1).Trim, cstrLayerNames)
                        For Each c In pnlErrorSummary.Controls
                            If c.GetType.Name = "Label" Then
                                lbl = DirectCast(c, Label)
                                If lbl.Name.Length > 9 Then
                                    strPartLabelName = lbl.Name.Substring(0, 9)
                                    If strPartLabelName = "lblStatus" Then
                                        strLabelLayerName = lbl.Name.Substring(9)
                                        If strLabelLayerName = strLayerName Then
                                            lbl.ImageIndex = 2
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    Next

                    For Each strNext In cstrWarnings_LowestCost
                        astrNextParts = strNext.Split("|"c)
                        strLayerName = GetLayerNameOf(astrNextParts(1).Trim, cstrLayerNames)
                        For Each c In pnlErrorSummary.Controls
                            If c.GetType.Name = "Label" Then
                                lbl = DirectCast(c, Label)
                                If lbl.Name.Length > 9 Then
                                    strPartLabelName = lbl.Name.Substring(0, 9)
                                    If strPartLabelName = "lblStatus" Then
                                        strLabelLayerName = lbl.Name.Substring(9)
                                        If strLabelLayerName = strLayerName Then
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

            Case Else

        End Select

        ' Errors are handled after warnings, so they win both the status and the icon.
        Select Case SelectedCostType
            Case "HighestCost"

                If ErrorQty_HighestCost <> 0 Then
                    strStatus = "Error"
                    For Each strNext In cstrErrors_HighestCost
                        astrNextParts = strNext.Split("|"c)
                        strLayerName = GetLayerNameOf(astrNextParts(1).Trim, cstrLayerNames)
                        For Each c In pnlErrorSummary.Controls
                            If c.GetType.Name = "Label" Then
                                lbl = DirectCast(c, Label)
                                If lbl.Name.Length > 9 Then
                                    strPartLabelName = lbl.Name.Substring(0, 9)
                                    If strPartLabelName = "lblStatus" Then
                                        strLabelLayerName = lbl.Name.Substring(9)
                                        If strLabelLayerName = strLayerName Then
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

                If ErrorQty_HighestCost + ErrorQty_MediumCost <> 0 Then
                    strStatus = "Error"
                    For Each strNext In cstrErrors_HighestCost
                        astrNextParts = strNext.Split("|"c)
                        strLayerName = GetLayerNameOf(astrNextParts(1).Trim, cstrLayerNames)
                        For Each c In pnlErrorSummary.Controls
                            If c.GetType.Name = "Label" Then
                                lbl = DirectCast(c, Label)
                                If lbl.Name.Length > 9 Then
                                    strPartLabelName = lbl.Name.Substring(0, 9)
                                    If strPartLabelName = "lblStatus" Then
                                        strLabelLayerName = lbl.Name.Substring(9)
                                        If strLabelLayerName = strLayerName Then
                                            lbl.ImageIndex = 1
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    Next
                    For Each strNext In cstrErrors_MediumCost
                        astrNextParts = strNext.Split("|"c)
                        strLayerName = GetLayerNameOf(astrNextParts(1).Trim, cstrLayerNames)
                        For Each c In pnlErrorSummary.Controls
                            If c.GetType.Name = "Label" Then
                                lbl = DirectCast(c, Label)
                                If lbl.Name.Length > 9 Then
                                    strPartLabelName = lbl.Name.Substring(0, 9)
                                    If strPartLabelName = "lblStatus" Then
                                        strLabelLayerName = lbl.Name.Substring(9)
                                        If strLabelLayerName = strLayerName Then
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

                ' Lowest cost includes every tier, so the total ErrorQty decides.
                If ErrorQty <> 0 Then
                    strStatus = "Error"
                    For Each strNext In cstrErrors_HighestCost
                        astrNextParts = strNext.Split("|"c)
                        strLayerName = GetLayerNameOf(astrNextParts(1).Trim, cstrLayerNames)
                        For Each c In pnlErrorSummary.Controls
                            If c.GetType.Name = "Label" Then
                                lbl = DirectCast(c, Label)
                                If lbl.Name.Length > 9 Then
                                    strPartLabelName = lbl.Name.Substring(0, 9)
                                    If strPartLabelName = "lblStatus" Then
                                        strLabelLayerName = lbl.Name.Substring(9)
                                        If strLabelLayerName = strLayerName Then
                                            lbl.ImageIndex = 1
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    Next
                    For Each strNext In cstrErrors_MediumCost
                        astrNextParts = strNext.Split("|"c)
                        strLayerName = GetLayerNameOf(astrNextParts(1).Trim, cstrLayerNames)
                        For Each c In pnlErrorSummary.Controls
                            If c.GetType.Name = "Label" Then
                                lbl = DirectCast(c, Label)
                                If lbl.Name.Length > 9 Then
                                    strPartLabelName = lbl.Name.Substring(0, 9)
                                    If strPartLabelName = "lblStatus" Then
                                        strLabelLayerName = lbl.Name.Substring(9)
                                        If strLabelLayerName = strLayerName Then
                                            lbl.ImageIndex = 1
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    Next
                    For Each strNext In cstrErrors_LowestCost
                        astrNextParts = strNext.Split("|"c)
                        strLayerName = GetLayerNameOf(astrNextParts(1).Trim, cstrLayerNames)
                        For Each c In pnlErrorSummary.Controls
                            If c.GetType.Name = "Label" Then
                                lbl = DirectCast(c, Label)
                                If lbl.Name.Length > 9 Then
                                    strPartLabelName = lbl.Name.Substring(0, 9)
                                    If strPartLabelName = "lblStatus" Then
                                        strLabelLayerName = lbl.Name.Substring(9)
                                        If strLabelLayerName = strLayerName Then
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

            Case Else
        End Select

        Return strStatus

    End Function

    ''' <summary>
    ''' Puts 'TBD' in the counter and detail labels before a new check fills them.
    ''' </summary>
    Private Sub InitializeLabels()

        lblRemainingErrors.Text = "TBD"
        lblErrorMargin.Text = "TBD"
        lblLayerName.Text = "TBD"
        lblMS.Text = "TBD"
        lblX1.Text = "TBD"
        lblY1.Text = "TBD"
        lblX2.Text = "TBD"
        lblY2.Text = "TBD"

    End Sub

    ''' <summary>
    ''' Same reset as SetLabelsToNA, but with a fixed no-errors counter text.
    ''' </summary>
    Private Sub InitializeLabels_NoMoreErrors()

        lblRemainingErrors.Text = "No Errors Found"
        lblErrorMargin.Text = "N/A"
        lblLayerName.Text = "N/A"
        lblMS.Text = "N/A"
        lblX1.Text = "N/A"
        lblY1.Text = "N/A"
        lblX2.Text = "N/A"
        lblY2.Text = "N/A"

    End Sub

    ''' <summary>
    ''' Same reset as SetLabelsToNA, but with a fixed no-warnings counter text.
    ''' </summary>
    Private Sub InitializeLabels_NoMoreWarnings()

        lblRemainingErrors.Text = "No Warnings Found"
        lblErrorMargin.Text = "N/A"
        lblLayerName.Text = "N/A"
        lblMS.Text = "N/A"
        lblX1.Text = "N/A"
        lblY1.Text = "N/A"
        lblX2.Text = "N/A"
        lblY2.Text = "N/A"

    End Sub

    ''' <summary>
    ''' Writes a no-results counter message for the selected cost level, worded for errors or
    ''' warnings according to the mode radio, and 'N/A' into every detail label.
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
        lblMS.Text = "N/A"
        lblX1.Text = "N/A"
        lblY1.Text = "N/A"
        lblX2.Text = "N/A"
        lblY2.Text = "N/A"

    End Sub

    ''' <summary>
    ''' Uses the rule-set culture with three to six decimals: with a '.' culture, 5 becomes '5.000'
    ''' and 0.0051234 becomes '0.005123'. RecalculateErrorMargins parses these strings back in the
    ''' same culture.
    ''' </summary>
    Private Function FormatDouble(ByVal dblValueToFormat As Double) As String

        Return dblValueToFormat.ToString("##0.000###", m_DFMRuleSetCulture)

    End Function
#End Region

#Region "Public Override Functions"

    ''' <summary>
    ''' Runs the check without the user stepping through it and returns status, error count and
    ''' warning count as three strings in that order. It performs the one-time set-up first if the
    ''' control was never loaded, then writes the results into the form report.
    ''' </summary>
    Public Overrides Function RunDFMReview() As System.Collections.ObjectModel.Collection(Of String)

        If Not blnMeLoadedAlready Then LoadDFMControlFromFormReport("")

        Dim cstrDFM_Checking_ResultsToSend As New Collection(Of String)

        Me.Cursor = Cursors.WaitCursor
        PerformCheck()
        UpdateFormReport(XMZFormName)
        Me.Cursor = Cursors.Arrow
        cstrDFM_Checking_ResultsToSend.Add(DFMStatus)
        cstrDFM_Checking_ResultsToSend.Add(ErrorQty.ToString)
        cstrDFM_Checking_ResultsToSend.Add(WarningQty.ToString)
        Return cstrDFM_Checking_ResultsToSend

    End Function

    ''' <summary>
    ''' Rewrites the 'Minimum_Spacing' node of the report: the error and warning totals, one element
    ''' per cost tier with its requirement and error count, and a per-layer minimum spacing list. It
    ''' then sends the whole document back through SetEZPCBQuoteProperty.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(strFileName As String)

        ' Setup to update the XML file from the results of the DFM Control.
        ' Each Control needs to communicate with the document to report
        ' the results of its own checks.

        Dim xmlDoc As New Xml.XmlDocument
        xmlDoc = GetXMLDocument(XMZFormName)

        Dim xmlnodeDFMRules As Xml.XmlNode
        xmlnodeDFMRules = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, Minimum_Spacing")

        'Clear the xmlnode to hold new data
        If Not xmlnodeDFMRules Is xmlDoc.DocumentElement Then
            ' RemoveAll clears the node's children and attributes, so each run replaces the
            ' previous results. When the lookup yields the document element itself, nothing is
            ' written, but the unchanged document is still sent.
            If xmlnodeDFMRules.HasChildNodes Then xmlnodeDFMRules.RemoveAll()

            'This is where a specific DFM Check must write its results to its corresponing XML Nodes.
            Dim xelErrorCount As Xml.XmlElement
            xelErrorCount = xmlDoc.CreateElement("Error_Count")
            xelErrorCount.InnerText = ErrorQty.ToString
            xmlnodeDFMRules.AppendChild(xelErrorCount)

            Dim xelWarningCount As Xml.XmlElement
            xelWarningCount = xmlDoc.CreateElement("Warning_Count")
            xelWarningCount.InnerText = WarningQty.ToString
            xmlnodeDFMRules.AppendChild(xelWarningCount)

            Dim xelCostType As Xml.XmlElement
            Dim xelMSRequirement As Xml.XmlElement
            Dim xelErrorMargin As Xml.XmlElement

            'Highest Cost
            xelCostType = xmlDoc.CreateElement("HighestCost")
            '--------------------------------------------------------
            xelMSRequirement = xmlDoc.CreateElement("MSRequirement")
            ' The requirement strings are whatever was assigned last; on the split path that is
            ' the value last set by GetInnerLayerMSErrors or BuildHighestCostErrorCollection.
            xelMSRequirement.InnerText = strMS_Requirement_HighestCost & " " & m_DFMRuleSetUnits_Geometry
            xelCostType.AppendChild(xelMSRequirement)

            xelErrorMargin = xmlDoc.CreateElement("ErrorCount")
            xelErrorMargin.InnerText = ErrorQty_HighestCost.ToString
            xelCostType.AppendChild(xelErrorMargin)
            xmlnodeDFMRules.AppendChild(xelCostType)

            'Medium Cost
            xelCostType = xmlDoc.CreateElement("MediumCost")
            '--------------------------------------------------------
            xelMSRequirement = xmlDoc.CreateElement("MSRequirement")
            xelMSRequirement.InnerText = strMS_Requirement_MediumCost & " " & m_DFMRuleSetUnits_Geometry
            xelCostType.AppendChild(xelMSRequirement)

            xelErrorMargin = xmlDoc.CreateElement("ErrorCount")
            xelErrorMargin.InnerText = ErrorQty_MediumCost.ToString
            xelCostType.AppendChild(xelErrorMargin)
            xmlnodeDFMRules.AppendChild(xelCostType)

            'Lowest Cost
            xelCostType = xmlDoc.CreateElement("LowestCost")
            '--------------------------------------------------------
            xelMSRequirement = xmlDoc.CreateElement("MSRequirement")
            xelMSRequirement.InnerText = strMS_Requirement_LowestCost & " " & m_DFMRuleSetUnits_Geometry
            xelCostType.AppendChild(xelMSRequirement)

            xelErrorMargin = xmlDoc.CreateElement("ErrorCount")
            xelErrorMargin.InnerText = ErrorQty_LowestCost.ToString
            xelCostType.AppendChild(xelErrorMargin)
            xmlnodeDFMRules.AppendChild(xelCostType)

            'Saves the lowest, minumum spacing in a layer so that the Traces check does not have to find the lowest layer again.
            Dim strMinimumSpacingByLayer As String = ""
            Dim dblMinimumSpacingByLayer As Double = 0.0
            Dim xelDFMLayerResults As Xml.XmlElement
            Dim xelLayerName As Xml.XmlElement
            Dim xelExactLayerName As Xml.XmlElement
            Dim xelMinimumSpacing As Xml.XmlElement

            xelDFMLayerResults = xmlDoc.CreateElement("MinimumSpacingByLayer")
            ' Each 'layer | value units' entry becomes an MSByLayer element holding LayerName and
            ' MinimumSpacing. Appending the same container on each pass moves it rather than
            ' copying it, so one MinimumSpacingByLayer element results; with no entries it is
            ' never added.
            For Each strNextResult In cstrMinimumSpacingByLayer

                Dim as2Parts() As String = strNextResult.Split("|"c)
                strLayerNumber = as2Parts(0).Trim
                strLayerName = GetLayerNameOf(strLayerNumber, cstrLayerNames)
                strMinimumSpacingByLayer = as2Parts(1).Trim
                xelLayerName = xmlDoc.CreateElement("MSByLayer")
                xelExactLayerName = xmlDoc.CreateElement("LayerName")
                xelExactLayerName.InnerText = strLayerName
                xelLayerName.AppendChild(xelExactLayerName)

                xelMinimumSpacing = xmlDoc.CreateElement("MinimumSpacing")
                xelMinimumSpacing.InnerText = strMinimumSpacingByLayer
                xelLayerName.AppendChild(xelMinimumSpacing)

                xelDFMLayerResults.AppendChild(xelLayerName)

                xmlnodeDFMRules.AppendChild(xelDFMLayerResults)

            Next

        End If

        ' The form name and the serialized XML are joined with '|' into one host property value.
        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & xmlDoc.InnerXml)

    End Sub

#End Region

    Private Sub grpShow_Enter(sender As Object, e As EventArgs)

    End Sub

End Class
