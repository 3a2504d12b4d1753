' Runs the hole spacing design check on the plated and non-plated drill layers and lets the user
' step through the offending hole pairs. PerformCheck reads the drill specs and rule limits and
' converts the limits to the working units. It then sends a HoleSpacing query for each drill layer
' through WF_DFMResults, and ProcessDFMResults collects the returned pair lines, tagging each with
' that layer's number. EvaluateResults has CreateErrorMarkerCollection sort each pair into OK,
' warning, error, intersecting or overlapping, then writes the marker file and publishes the
' counts and status. ShowNextError and the two check boxes walk parallel marker and label lists in
' which errors come first and warnings start at index ErrorQty.
Imports System.Collections.ObjectModel

Public Class CMST_Hole_Spacing
    Inherits DFMControls.DFMUserControl
    ''' <summary>
    ''' Set by the first LoadDFMControlFromFormReport so the event handlers are attached only once;
    ''' a second AddHandler would make each click or check change run its handler twice.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False
    Dim intIndexOfSpace As Integer = -1
    Dim cstrLayerNames As New Collection(Of String)
    Dim cstrDFMResults As New Collection(Of String)
    Dim cstrHoleSpacingErrors As New Collection(Of String)
    Dim cstrHoleSpacingWarnings As New Collection(Of String)
    Dim cstrHoleSpacing As New Collection(Of String)
    Dim cstrErrorMarkers As New Collection(Of String)
    Dim cstrLabelDetails As New Collection(Of String)
    Dim cstrLabelDetails_Errors As New Collection(Of String)
    Dim cstrLabelDetails_Warnings As New Collection(Of String)
    Dim strDrillLayerNumber As String = ""
    Dim strDrillLayerName As String = ""
    Dim strHD1 As String = ""
    Dim strXCoordinate1 As String = ""
    Dim strYCoordinate1 As String = ""
    Dim strHD2 As String = ""
    Dim strXCoordinate2 As String = ""
    Dim strYCoordinate2 As String = ""
    Dim dblHD1 As Double = 0.0
    Dim dblX1 As Double = 0.0
    Dim dblY1 As Double = 0.0
    Dim dblHD2 As Double = 0.0
    Dim dblX2 As Double = 0.0
    Dim dblY2 As Double = 0.0
    Dim strHS As String = ""
    Dim strErrorMargin As String = ""
    Dim dblHS As Double = 0.0
    Dim dblErrorMargin As Double = 0.0
    Dim strHoleRangeLow_MinimumSize As String = ""
    Dim strHoleRangeLow_MaximumSize As String = ""
    Dim strHoleRangeHigh_MinimumSize As String = ""
    Dim strHoleRangeHigh_MaximumSize As String = ""
    Dim dblHoleRangeLow_MinimumSize As Double = 0.0
    Dim dblHoleRangeLow_MaximumSize As Double = 0.0
    Dim dblHoleRangeHigh_MinimumSize As Double = 0.0
    Dim dblHoleRangeHigh_MaximumSize As Double = 0.0
    Dim strMinimumHoleSpacing_Low_Error As String = ""
    Dim strMinimumHoleSpacing_Low_Warning As String = ""
    Dim strMinimumHoleSpacing_High_Error As String = ""
    Dim strMinimumHoleSpacing_High_Warning As String = ""
    Dim dblMinimumHoleSpacing_Low_Error As Double = 0.0
    Dim dblMinimumHoleSpacing_Low_Warning As Double = 0.0
    Dim dblMinimumHoleSpacing_High_Error As Double = 0.0
    Dim dblMinimumHoleSpacing_High_Warning As Double = 0.0
    ''' <summary>
    ''' 1-based position in cstrLabelDetails of the entry ShowNextError last displayed; 0 means
    ''' nothing has been shown since the last check.
    ''' </summary>
    Dim intErrorNumber As Integer = 0
    Dim cstrDrillRoutSpecs As New Collection(Of String)
    ''' <summary>
    ''' Stays True unless the drill specs carry ContainsPlatedThroughHoles, in which case the spec's
    ''' value decides.
    ''' </summary>
    Dim blnContainsPlatedThroughHoles As Boolean = True
    Dim blnContainsNonPlatedThroughHoles As Boolean = False
    Dim blnContainsPlatedInternalRouts As Boolean = False
    Dim blnContainsNonPlatedInternalRouts As Boolean = False
    ''' <summary>
    ''' Inclusive 0-based range of cstrErrorMarkers covered by the current error/warning filter,
    ''' shared by ShowNextError and the check box handler.
    ''' </summary>
    Dim intStartIndex As Integer = 0
    Dim intEndIndex As Integer = 0
    Dim strErrorsOrWarningsOrBoth As String = ""
    Private Sub AddEventHandlers()
        AddHandler btnShowNext.Click, AddressOf btnButton_Click
        AddHandler btnReCheck.Click, AddressOf btnButton_Click

        AddHandler chkErrors.CheckStateChanged, AddressOf chkCB_CheckStateChanged
        AddHandler chkWarnings.CheckStateChanged, AddressOf chkCB_CheckStateChanged
    End Sub

    ''' <summary>
    ''' Dispatches on the control's Name, so renaming either button in the designer stops its action
    ''' without any error.
    ''' </summary>
    Private Sub btnButton_Click(ByVal sender As Object, ByVal ea As EventArgs)
        Dim btn As Button = DirectCast(sender, Button)
        Select Case btn.Name
            Case "btnShowNext"
                ShowNextError()
            Case "btnReCheck"
                PerformCheck()
        End Select
    End Sub
    Private Sub chkCB_CheckStateChanged(ByVal sender As Object, ByVal ea As EventArgs)
        Dim chkCB As CheckBox = DirectCast(sender, CheckBox)
        ' Keeps at least one box checked: clearing the last checked box checks the other, which
        ' raises this handler again for that box.
        If chkErrors.CheckState = CheckState.Unchecked And chkWarnings.CheckState = CheckState.Unchecked Then
            Select Case chkCB.Name
                Case "chkErrors"
                    chkWarnings.CheckState = CheckState.Checked
                Case "chkWarnings"
                    chkErrors.CheckState = CheckState.Checked
            End Select
        End If
        ' Rewrites and reshows the markers only when a check produced some. For Both the range is
        ' the whole list; for Errors or Warnings the range set by the last ShowNextError is kept.
        If cstrErrorMarkers.Count <> 0 Then
            strErrorsOrWarningsOrBoth = GetErrorMarkerString()
            Select Case strErrorsOrWarningsOrBoth
                Case "Errors"
                Case "Warnings"
                Case "Both"
                    'Display the error and warning markers on the tech view of the CAM350 window
                    intStartIndex = 0
                    intEndIndex = cstrErrorMarkers.Count - 1
            End Select
            ' Writes entries intStartIndex through intEndIndex inclusive, the same convention
            ' EvaluateResults uses with 0 to Count - 1.
            Call CreateErrorMarkerFile(cstrErrorMarkers, intStartIndex, intEndIndex, m_strMarkerFileName)
            Call WF_DFMResults("", "ShowErrors, True, " & m_strMarkerFileName)
        End If
    End Sub

    Private Sub SCQT_Hole_Spacing_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub
    ''' <summary>
    ''' Only attaches handlers and enables the Back and Float buttons; RunDFMReview calls it first
    ''' when the control has not been loaded yet.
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
    ''' Stores the run mode and stop step, which EvaluateResults compares to decide whether to
    ''' request Advance, then runs the check.
    ''' </summary>
    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)
        AutoOrManual = strAutoOrManual
        StopAfter = strStopAfter
        DFMTitle = strDFMTitle
        PerformCheck()
    End Sub
    ''' <summary>
    ''' The order matters: layer names and units must be in place before GetLayerNumberOf and the
    ''' unit conversion, and AssignDFMParamters must fill the limit strings before they are parsed.
    ''' </summary>
    Private Sub PerformCheck()
        Call InitializeLabels()
        intErrorNumber = 0
        ' The command word matches a case in ProcessDFMResults, which stores the layer list in
        ' cstrLayerNames; GetUnits likewise sets strVMEZUnits there.
        Call WF_DFMResults("No", "GetF10LayerNames")
        Call WF_DFMResults("", "GetUnits")

        'Check drill hole specification
        If cstrDrillRoutSpecs.Count <> 0 Then
            cstrDrillRoutSpecs.Clear()
        End If
        ' Each spec line is key=value. Only the two through-hole keys are read, and any value
        ' other than the exact text True after trimming counts as False.
        cstrDrillRoutSpecs = GetDrillRoutSpecs()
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

        Call AssignDFMParamters()
        ' If parsing or conversion fails, the message is shown and the check stops without
        ' judging any hole pairs.
        Try
            'convert all numbers to double values
            dblHoleRangeLow_MinimumSize = c2dbl(strHoleRangeLow_MinimumSize, m_DFMRuleSetCulture)
            dblHoleRangeLow_MaximumSize = c2dbl(strHoleRangeLow_MaximumSize, m_DFMRuleSetCulture)
            dblHoleRangeHigh_MinimumSize = c2dbl(strHoleRangeHigh_MinimumSize, m_DFMRuleSetCulture)
            dblHoleRangeHigh_MaximumSize = c2dbl(strHoleRangeHigh_MaximumSize, m_DFMRuleSetCulture)
            dblMinimumHoleSpacing_Low_Error = c2dbl(strMinimumHoleSpacing_Low_Error, m_DFMRuleSetCulture)
            dblMinimumHoleSpacing_Low_Warning = c2dbl(strMinimumHoleSpacing_Low_Warning, m_DFMRuleSetCulture)
            dblMinimumHoleSpacing_High_Error = c2dbl(strMinimumHoleSpacing_High_Error, m_DFMRuleSetCulture)
            dblMinimumHoleSpacing_High_Warning = c2dbl(strMinimumHoleSpacing_High_Warning, m_DFMRuleSetCulture)

            ' The limits come in rule-set units and are moved to strVMEZUnits so the query radius
            ' and the high/low size split match the hole diameters. CreateErrorMarkerCollection
            ' later moves the four spacing limits back, while the range sizes stay converted.
            If strVMEZUnits <> DFMRuleSetUnits_Geometry Then
                dblHoleRangeLow_MinimumSize = ConvertNumber(dblHoleRangeLow_MinimumSize, DFMRuleSetUnits_Geometry, strVMEZUnits)
                dblHoleRangeLow_MaximumSize = ConvertNumber(dblHoleRangeLow_MaximumSize, DFMRuleSetUnits_Geometry, strVMEZUnits)
                dblHoleRangeHigh_MinimumSize = ConvertNumber(dblHoleRangeHigh_MinimumSize, DFMRuleSetUnits_Geometry, strVMEZUnits)
                dblHoleRangeHigh_MaximumSize = ConvertNumber(dblHoleRangeHigh_MaximumSize, DFMRuleSetUnits_Geometry, strVMEZUnits)
                dblMinimumHoleSpacing_Low_Error = ConvertNumber(dblMinimumHoleSpacing_Low_Error, DFMRuleSetUnits_Geometry, strVMEZUnits)
                dblMinimumHoleSpacing_Low_Warning = ConvertNumber(dblMinimumHoleSpacing_Low_Warning, DFMRuleSetUnits_Geometry, strVMEZUnits)
                dblMinimumHoleSpacing_High_Error = ConvertNumber(dblMinimumHoleSpacing_High_Error, DFMRuleSetUnits_Geometry, strVMEZUnits)
                dblMinimumHoleSpacing_High_Warning = ConvertNumber(dblMinimumHoleSpacing_High_Warning, DFMRuleSetUnits_Geometry, strVMEZUnits)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Call WF_DFMResults("Yes", "")
            Exit Sub
        End Try

        Dim dblLargestMinimumHoleSpacingValue As Double = 0.0
        'Find the largest value for for which all summed hole files hould be created
        dblLargestMinimumHoleSpacingValue = 0.0
        ' The query radius is the largest of the four limits, so one query finds every pair any
        ' rule could flag. For example, limits 0.2, 0.25, 0.3 and 0.35 give 0.35, sent as "0.350".
        dblLargestMinimumHoleSpacingValue = Math.Max(dblMinimumHoleSpacing_High_Error, dblMinimumHoleSpacing_Low_Error)
        dblLargestMinimumHoleSpacingValue = Math.Max(dblMinimumHoleSpacing_High_Warning, dblLargestMinimumHoleSpacingValue)
        dblLargestMinimumHoleSpacingValue = Math.Max(dblMinimumHoleSpacing_Low_Warning, dblLargestMinimumHoleSpacingValue)
        Dim strLargestMinimumHoleSpacingValue As String = dblLargestMinimumHoleSpacingValue.ToString("##0.000###", ciUS)
        ' Sent unchanged as the second argument of each HoleSpacing query.
        Dim strDistanceAllowance As String = "100.0"

        ' Results of the previous run are cleared here; cstrErrorMarkers and cstrLabelDetails are
        ' cleared in CreateErrorMarkerCollection.
        If cstrHoleSpacing.Count <> 0 Then
            cstrHoleSpacing.Clear()
        End If
        If cstrHoleSpacingErrors.Count <> 0 Then
            cstrHoleSpacingErrors.Clear()
        End If
        If cstrHoleSpacingWarnings.Count <> 0 Then
            cstrHoleSpacingWarnings.Clear()
        End If
        If cstrLabelDetails_Errors.Count <> 0 Then
            cstrLabelDetails_Errors.Clear()
        End If
        If cstrLabelDetails_Warnings.Count <> 0 Then
            cstrLabelDetails_Warnings.Clear()
        End If
        ' strDrillLayerNumber must still hold this layer's number when the HoleSpacing result is
        ' processed, because ProcessDFMResults tags each returned line with it. Both queries reuse
        ' the field, so the code relies on each result being handled before the field is set for
        ' the next layer.
        If blnContainsPlatedThroughHoles = True Then
            strDrillLayerName = "PlatedDrills"
            strDrillLayerNumber = GetLayerNumberOf(strDrillLayerName, cstrLayerNames)
            Call WF_DFMResults("", "HoleSpacing, " & strDrillLayerNumber & ", " & strDistanceAllowance & ", " & strLargestMinimumHoleSpacingValue)
        End If
        If blnContainsNonPlatedThroughHoles = True Then
            strDrillLayerName = "NonPlatedDrills"
            strDrillLayerNumber = GetLayerNumberOf(strDrillLayerName, cstrLayerNames)
            Call WF_DFMResults("", "HoleSpacing, " & strDrillLayerNumber & ", " & strDistanceAllowance & ", " & strLargestMinimumHoleSpacingValue)
        End If

        ' Runs after both queries so that cstrHoleSpacing holds the pairs of both layers.
        Call EvaluateResults()

        Call WF_DFMResults("Yes", "")
    End Sub
    ''' <summary>
    ''' With warnings unchecked the result is Errors whatever chkErrors shows; the check box handler
    ''' prevents both boxes from being unchecked.
    ''' </summary>
    Private Function GetErrorMarkerString() As String
        If chkWarnings.CheckState = CheckState.Unchecked Then
            Return "Errors"
        ElseIf chkErrors.CheckState = CheckState.Checked Then
            Return "Both"
        Else
            Return "Warnings"
        End If
    End Function
    ''' <summary>
    ''' Turns each pair line in cstrHoleSpacing into a marker entry and a label entry. Errors,
    ''' intersections and overlaps go to the error lists and warnings to the warning lists. The
    ''' counts kept here cover only the spacing-limit cases; EvaluateResults replaces them with the
    ''' list counts, which also include intersections and overlaps.
    ''' </summary>
    Friend Overrides Sub CreateErrorMarkerCollection()
        ErrorQty = 0
        WarningQty = 0

        If cstrLabelDetails.Count <> 0 Then cstrLabelDetails.Clear()
        If cstrErrorMarkers.Count <> 0 Then cstrErrorMarkers.Clear()

        Dim strLabelDetail As String = ""
        Dim strErrorMarkerDetails As String = ""
        Dim strErrorDescription As String = ""

        strLabelDetail = ""
        strErrorMarkerDetails = ""
        strErrorDescription = ""
        Dim strStuff As String = ""

        'The limits are converted to the rule set units once for all hole pairs
        If strVMEZUnits <> DFMRuleSetUnits_Geometry Then
            ' PerformCheck left these limits in strVMEZUnits, so this returns them to rule-set
            ' units to match dblHS below. They stay that way until the next PerformCheck parses
            ' the strings again.
            dblMinimumHoleSpacing_Low_Error = ConvertNumber(dblMinimumHoleSpacing_Low_Error, strVMEZUnits, DFMRuleSetUnits_Geometry)
            dblMinimumHoleSpacing_Low_Warning = ConvertNumber(dblMinimumHoleSpacing_Low_Warning, strVMEZUnits, DFMRuleSetUnits_Geometry)
            dblMinimumHoleSpacing_High_Error = ConvertNumber(dblMinimumHoleSpacing_High_Error, strVMEZUnits, DFMRuleSetUnits_Geometry)
            dblMinimumHoleSpacing_High_Warning = ConvertNumber(dblMinimumHoleSpacing_High_Warning, strVMEZUnits, DFMRuleSetUnits_Geometry)
        End If

        For Each strNext In cstrHoleSpacing
            ' Each line holds HD1, X1, Y1, HD2, X2 and Y2 from the query, plus the layer number
            ' appended by ProcessDFMResults, giving seven comma-separated fields.
            astrNextParts = strNext.Split(","c)
            'Get Hole Configuration
            strHD1 = astrNextParts(0).Trim
            strXCoordinate1 = astrNextParts(1).Trim
            strYCoordinate1 = astrNextParts(2).Trim
            strHD2 = astrNextParts(3).Trim
            strXCoordinate2 = astrNextParts(4).Trim
            strYCoordinate2 = astrNextParts(5).Trim
            strDrillLayerNumber = astrNextParts(6).Trim
            strDrillLayerName = GetLayerNameOf(strDrillLayerNumber, cstrLayerNames)

            ' Only the two drill layer names get a space for display; any other name is used as
            ' returned.
            Select Case strDrillLayerName
                Case "PlatedDrills"
                    strDrillLayerName = "Plated Drills"
                Case "NonPlatedDrills"
                    strDrillLayerName = "NonPlated Drills"
            End Select

            Try
                'Convert all to double values
                dblHD1 = c2dbl(strHD1, ciUS)
                dblX1 = c2dbl(strXCoordinate1, ciUS)
                dblY1 = c2dbl(strYCoordinate1, ciUS)
                dblHD2 = c2dbl(strHD2, ciUS)
                dblX2 = c2dbl(strXCoordinate2, ciUS)
                dblY2 = c2dbl(strYCoordinate2, ciUS)

                ' Values are rounded before the distance is computed, so the check works on the
                ' same three-decimal figures the user sees; the display strings carry
                ' strVMEZUnits.
                Call RoundTo3DecimalPlaces(dblHD1, dblHD1)
                strHD1 = FormatString(dblHD1) & " " & strVMEZUnits
                Call RoundTo3DecimalPlaces(dblX1, dblX1)
                strXCoordinate1 = FormatString(dblX1) & " " & strVMEZUnits
                Call RoundTo3DecimalPlaces(dblY1, dblY1)
                strYCoordinate1 = FormatString(dblY1) & " " & strVMEZUnits

                Call RoundTo3DecimalPlaces(dblHD2, dblHD2)
                strHD2 = FormatString(dblHD2) & " " & strVMEZUnits
                Call RoundTo3DecimalPlaces(dblX2, dblX2)
                strXCoordinate2 = FormatString(dblX2) & " " & strVMEZUnits
                Call RoundTo3DecimalPlaces(dblY2, dblY2)
                strYCoordinate2 = FormatString(dblY2) & " " & strVMEZUnits
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

            'translate to 0,0
            dblX2 -= dblX1
            dblY2 -= dblY1

            'compute center to center-distance CD
            Dim dblCenterToCenterDistaceBetweenTwoHoleCenters As Double = 0.0
            ' Example: hole 1 at (1.0, 1.0) and hole 2 at (1.6, 1.8) give an offset of (0.6, 0.8)
            ' and CD = 1.0; diameters 0.3 and 0.5 give a minimum of 0.4, so HS = 0.6.
            dblCenterToCenterDistaceBetweenTwoHoleCenters = Math.Sqrt((dblX2 * dblX2) + (dblY2 * dblY2))

            'compute center-to-center-distance CD for HD1 and HD2
            Dim dblMinimumCenterToCenterDistance As Double = 0.0
            dblMinimumCenterToCenterDistance = 0.5 * (dblHD1 + dblHD2)

            'if CD >= 0.5*(HD1+HD2) then HS = CD - 0.5*(HD1+HD2) 
            '                       if HS >= LimitHS then Status = "OK"
            'else status "DRC error"
            '"HD1(HD2) is the diameter or sum of two diameters in case of a linear combination of two holes.
            'LimitHS is the minimum hole spacing."

            Dim strHighOrLow As String = ""
            If dblCenterToCenterDistaceBetweenTwoHoleCenters >= dblMinimumCenterToCenterDistance Then
                'Possibly no error here
                dblHS = dblCenterToCenterDistaceBetweenTwoHoleCenters - dblMinimumCenterToCenterDistance
                ' dblHS is measured in strVMEZUnits, and converting it to rule-set units matches
                ' the limits converted back above. strHS therefore carries rule-set units while
                ' the coordinate strings carry strVMEZUnits.
                If strVMEZUnits <> DFMRuleSetUnits_Geometry Then
                    dblHS = ConvertNumber(dblHS, strVMEZUnits, DFMRuleSetUnits_Geometry)
                End If
                strHS = FormatString(dblHS) & " " & DFMRuleSetUnits_Geometry
                ' Compares the unconverted diameters with the high-range minimum, which is still
                ' in strVMEZUnits, so both sides share units.
                strHighOrLow = HolePairIsHighOrLow(dblHD1, dblHD2)
                Select Case strHighOrLow
                    Case "High"
                        ' The error test comes first, then the warning test. With an error limit
                        ' of 0.3 and a warning limit of 0.35, HS 0.25 is an error with margin
                        ' 0.05, HS 0.32 is a warning with margin 0.03, and HS 0.4 passes.
                        If dblHS < dblMinimumHoleSpacing_High_Error Then
                            dblErrorMargin = dblMinimumHoleSpacing_High_Error - dblHS
                            ' A shortfall that ValuesAreCloseEnough accepts at 1% is not recorded,
                            ' and because of the ElseIf it is not tested against the warning limit
                            ' either.
                            If ValuesAreCloseEnough("1%", dblHS, dblMinimumHoleSpacing_High_Error) = False Then
                                ErrorQty = ErrorQty + 1
                                ' The marker line holds ShowNextError, the layer number, Arrow,
                                ' and both holes' coordinates, followed by the description; the
                                ' coordinates include the unit suffix.
                                strErrorMarkerDetails = "ShowNextError| " & strDrillLayerNumber & "| " & "Arrow| " & strXCoordinate1 & "| " & strYCoordinate1 & "| " & strXCoordinate2 & "| " & strYCoordinate2 & "| "
                                strErrorDescription = "Hole Spacing Error between Hole1 (X=" & strXCoordinate1 & ", Y=" & strYCoordinate1 & ") and Hole2 (X=" & strXCoordinate2 & ", Y=" & strYCoordinate2 & ") on " & strDrillLayerName & " layer."
                                cstrHoleSpacingErrors.Add(strErrorMarkerDetails & strErrorDescription)
                                strErrorMargin = FormatString(dblErrorMargin) & " " & DFMRuleSetUnits_Geometry

                                ' Nine pipe-separated fields that ShowNextError reads back by
                                ' index, so the field order must match that method and no value
                                ' may contain a pipe.
                                strLabelDetail = strHD1 & "| " & strXCoordinate1 & "| " & strYCoordinate1 & "| " & strHD2 & "| " & strXCoordinate2 & "| " & strYCoordinate2 & "| "
                                strLabelDetail &= strHS & "| " & strErrorMargin & "| " & strDrillLayerName
                                cstrLabelDetails_Errors.Add(strLabelDetail)
                            End If
                        ElseIf dblHS < dblMinimumHoleSpacing_High_Warning Then
                            dblErrorMargin = dblMinimumHoleSpacing_High_Warning - dblHS
                            If ValuesAreCloseEnough("1%", dblHS, dblMinimumHoleSpacing_High_Warning) = False Then
                                WarningQty = WarningQty + 1
                                strErrorMarkerDetails = "ShowNextError| " & strDrillLayerNumber & "| " & "Arrow| " & strXCoordinate1 & "| " & strYCoordinate1 & "| " & strXCoordinate2 & "| " & strYCoordinate2 & "| "
                                strErrorDescription = "Hole Spacing Warning between Hole1 (X=" & strXCoordinate1 & ", Y=" & strYCoordinate1 & ") and Hole2 (X=" & strXCoordinate2 & ", Y=" & strYCoordinate2 & ") on " & strDrillLayerName & " layer."
                                cstrHoleSpacingWarnings.Add(strErrorMarkerDetails & strErrorDescription)
                                strErrorMargin = FormatString(dblErrorMargin) & " " & DFMRuleSetUnits_Geometry

                                strLabelDetail = strHD1 & "| " & strXCoordinate1 & "| " & strYCoordinate1 & "| " & strHD2 & "| " & strXCoordinate2 & "| " & strYCoordinate2 & "| "
                                strLabelDetail &= strHS & "| " & strErrorMargin & "| " & strDrillLayerName
                                cstrLabelDetails_Warnings.Add(strLabelDetail)
                            End If
                        Else
                        End If
                    ' Applies the same error-then-warning tests as High, using the low-range
                    ' limits.
                    Case "Low"
                        If dblHS < dblMinimumHoleSpacing_Low_Error Then
                            dblErrorMargin = dblMinimumHoleSpacing_Low_Error - dblHS
                            If ValuesAreCloseEnough("1%", dblHS, dblMinimumHoleSpacing_Low_Error) = False Then
                                ErrorQty = ErrorQty + 1
                                strErrorMarkerDetails = "ShowNextError| " & strDrillLayerNumber & "| " & "Arrow| " & strXCoordinate1 & "| " & strYCoordinate1 & "| " & strXCoordinate2 & "| " & strYCoordinate2 & "| "
                                strErrorDescription = "Hole Spacing Error between Hole1 (X=" & strXCoordinate1 & ", Y=" & strYCoordinate1 & ") and Hole2 (X=" & strXCoordinate2 & ", Y=" & strYCoordinate2 & ") on " & strDrillLayerName & " layer."
                                cstrHoleSpacingErrors.Add(strErrorMarkerDetails & strErrorDescription)
                                strErrorMargin = FormatString(dblErrorMargin) & " " & DFMRuleSetUnits_Geometry

                                strLabelDetail = strHD1 & "| " & strXCoordinate1 & "| " & strYCoordinate1 & "| " & strHD2 & "| " & strXCoordinate2 & "| " & strYCoordinate2 & "| "
                                strLabelDetail &= strHS & "| " & strErrorMargin & "| " & strDrillLayerName
                                cstrLabelDetails_Errors.Add(strLabelDetail)
                            End If
                        ElseIf dblHS < dblMinimumHoleSpacing_Low_Warning Then
                            dblErrorMargin = dblMinimumHoleSpacing_Low_Warning - dblHS
                            If ValuesAreCloseEnough("1%", dblHS, dblMinimumHoleSpacing_Low_Warning) = False Then
                                WarningQty = WarningQty + 1
                                strErrorMarkerDetails = "ShowNextError| " & strDrillLayerNumber & "| " & "Arrow| " & strXCoordinate1 & "| " & strYCoordinate1 & "| " & strXCoordinate2 & "| " & strYCoordinate2 & "| "
                                strErrorDescription = "Hole Spacing Warning between Hole1 (X=" & strXCoordinate1 & ", Y=" & strYCoordinate1 & ") and Hole2 (X=" & strXCoordinate2 & ", Y=" & strYCoordinate2 & ") on " & strDrillLayerName & " layer."
                                cstrHoleSpacingWarnings.Add(strErrorMarkerDetails & strErrorDescription)
                                strErrorMargin = FormatString(dblErrorMargin) & " " & DFMRuleSetUnits_Geometry

                                strLabelDetail = strHD1 & "| " & strXCoordinate1 & "| " & strYCoordinate1 & "| " & strHD2 & "| " & strXCoordinate2 & "| " & strYCoordinate2 & "| "
                                strLabelDetail &= strHS & "| " & strErrorMargin & "| " & strDrillLayerName
                                cstrLabelDetails_Warnings.Add(strLabelDetail)
                            End If
                        Else
                        End If
                End Select
            Else
                'holes overlap
                Dim dblHDMaximum As Double = 0.0
                Dim dblHDMinimum As Double = 0.0
                dblHDMaximum = 0.5 * Math.Max(dblHD1, dblHD2)
                dblHDMinimum = 0.5 * Math.Min(dblHD1, dblHD2)
                ' If CD is at least the larger radius, neither center lies inside the other hole.
                ' For diameters 0.4 and 0.6 (radius sum 0.5), CD 0.4 is at least 0.3 and gives
                ' Intersect, while CD 0.2 gives Overlap.
                If dblCenterToCenterDistaceBetweenTwoHoleCenters >= dblHDMaximum Then
                    strHS = "Holes Intersect"
                    strErrorMargin = "Holes Intersect"

                    strErrorMarkerDetails = "ShowNextError| " & strDrillLayerNumber & "| " & "Arrow| " & strXCoordinate1 & "| " & strYCoordinate1 & "| " & strXCoordinate2 & "| " & strYCoordinate2 & "| "
                    strErrorDescription = "Hole1 (X=" & strXCoordinate1 & ", Y=" & strYCoordinate1 & ") and Hole2 (X=" & strXCoordinate2 & ", Y=" & strYCoordinate2 & ") intersect on " & strDrillLayerName & "."
                Else
                    strHS = "Holes Overlap"
                    strErrorMargin = "Holes Overlap"

                    strErrorMarkerDetails = "ShowNextError| " & strDrillLayerNumber & "| " & "Arrow| " & strXCoordinate1 & "| " & strYCoordinate1 & "| " & strXCoordinate2 & "| " & strYCoordinate2 & "| "
                    strErrorDescription = "Hole1 (X=" & strXCoordinate1 & ", Y=" & strYCoordinate1 & ") and Hole2 (X=" & strXCoordinate2 & ", Y=" & strYCoordinate2 & ") overlap on " & strDrillLayerName & "."
                End If
                cstrHoleSpacingErrors.Add(strErrorMarkerDetails & strErrorDescription)

                strLabelDetail = strHD1 & "| " & strXCoordinate1 & "| " & strYCoordinate1 & "| " & strHD2 & "| " & strXCoordinate2 & "| " & strYCoordinate2 & "| "
                strLabelDetail &= strHS & "| " & strErrorMargin & "| " & strDrillLayerName
                cstrLabelDetails_Errors.Add(strLabelDetail)
            End If

        Next

        'Adjust length of cstrErrorMarkers and cstrLabelDetails
        For Each strNext In cstrHoleSpacingErrors
            ' Both lists take errors before warnings, so entry i of cstrErrorMarkers and entry i
            ' of cstrLabelDetails describe the same pair, and index ErrorQty is the first warning.
            cstrErrorMarkers.Add(strNext)
        Next

        For Each strNext In cstrHoleSpacingWarnings
            cstrErrorMarkers.Add(strNext)
        Next

        For Each strNext In cstrLabelDetails_Errors
            cstrLabelDetails.Add(strNext)
        Next

        For Each strNext In cstrLabelDetails_Warnings
            cstrLabelDetails.Add(strNext)
        Next

        'Set these global variables  so they can be used in the base class
        ErrorMarkers = cstrErrorMarkers
        LabelDetails = cstrLabelDetails
    End Sub
    Private Sub ShowNextError()
        ' A box whose count is zero is always unchecked. A box with entries is checked only on the
        ' first call after a check, so a later choice the user made is kept. Each change raises
        ' chkCB_CheckStateChanged.
        If ErrorQty = 0 Then
            chkErrors.CheckState = CheckState.Unchecked
        ElseIf intErrorNumber = 0 Then
            chkErrors.CheckState = CheckState.Checked
        End If
        If WarningQty = 0 Then
            chkWarnings.CheckState = CheckState.Unchecked
        ElseIf intErrorNumber = 0 Then
            chkWarnings.CheckState = CheckState.Checked
        End If
        Dim strNextError As String = ""
        If chkWarnings.CheckState = CheckState.Unchecked Then
            intStartIndex = 0
        ElseIf chkErrors.CheckState = CheckState.Checked Then 'will show both errors and warnings so start with either 0 or the first warning index
            intStartIndex = 0
        Else 'will only show warnings, so start with the first warning marker
            intStartIndex = ErrorQty
        End If
        If chkWarnings.Checked Then
            intEndIndex = ErrorQty + WarningQty - 1 'last warning 
        Else
            intEndIndex = ErrorQty - 1 'last error
        End If
        ' intErrorNumber is 1-based and selects entry intErrorNumber - 1. With 2 errors and 3
        ' warnings both shown, the range is 0 to 4, so the number runs 1 to 5 and then 5 > 4 wraps
        ' it to 1. With only warnings shown, 5 wraps to 3, the first warning.
        If intErrorNumber > intEndIndex Then
            intErrorNumber = intStartIndex + 1
        Else
            intErrorNumber += 1
        End If
        strNextError = cstrLabelDetails(intErrorNumber - 1)
        Dim astrNextError() As String
        ' The field order matches the label detail built in CreateErrorMarkerCollection: both
        ' holes' diameters and coordinates, then HS, margin and layer name.
        astrNextError = strNextError.Split("|"c)
        strHD1 = astrNextError(0).Trim
        strXCoordinate1 = astrNextError(1).Trim
        strYCoordinate1 = astrNextError(2).Trim
        strHD2 = astrNextError(3).Trim
        strXCoordinate2 = astrNextError(4).Trim
        strYCoordinate2 = astrNextError(5).Trim
        strHS = astrNextError(6).Trim
        strErrorMargin = astrNextError(7).Trim
        strDrillLayerName = astrNextError(8).Trim

        lblHD1.Text = strHD1
        lblXCoordinate1.Text = strXCoordinate1
        lblYCoordinate1.Text = strYCoordinate1
        lblHD2.Text = strHD2
        lblXCoordinate2.Text = strXCoordinate2
        lblYCoordinate2.Text = strYCoordinate2
        lblHS.Text = strHS
        lblErrorMargin.Text = strErrorMargin
        lblLayerType.Text = strDrillLayerName
        ' The counter is relative to its own list: with 2 errors, number 4 shows "2 of 3
        ' Warnings".
        If chkWarnings.CheckState = CheckState.Unchecked Then
            lblRemainingErrors.Text = intErrorNumber & " of " & ErrorQty.ToString & " Errors"
        Else  'we are showing warnings
            If chkErrors.CheckState = CheckState.Checked Then
                If intErrorNumber > ErrorQty Then
                    lblRemainingErrors.Text = intErrorNumber - ErrorQty & " of " & WarningQty.ToString & " Warnings"
                Else
                    lblRemainingErrors.Text = intErrorNumber & " of " & ErrorQty.ToString & " Errors"
                End If
            Else
                lblRemainingErrors.Text = intErrorNumber - ErrorQty & " of " & WarningQty.ToString & " Warnings"
            End If
        End If
        ' Passes the 1-based number, not the list index.
        Call ShowError(cstrErrorMarkers, intErrorNumber)
    End Sub
    ''' <summary>
    ''' The command word is the text before the first comma of the argument given to WF_DFMResults;
    ''' for example, "HoleSpacing, 3, 100.0, 0.350" selects HoleSpacing.
    ''' </summary>
    Public Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)
        Dim strDFMCommand As String = ""
        If DoDFM_EventArgument.IndexOf(","c) <> -1 Then
            Dim astrNextParts() As String = DoDFM_EventArgument.Split(","c)
            strDFMCommand = astrNextParts(0).Trim
        Else
            strDFMCommand = DoDFM_EventArgument
        End If
        Select Case strDFMCommand
            Case "GetF10LayerNames"
                If cstrLayerNames.Count <> 0 Then cstrLayerNames.Clear()
                ' PerformCheck later searches this list by name, and CreateErrorMarkerCollection
                ' searches it by number.
                cstrLayerNames = ReadDFMResultsFile(strReturnedFromVMEZQ)
            Case "GetUnits"
                Dim cstrUnits As New Collection(Of String)
                cstrUnits = ReadDFMResultsFile(strReturnedFromVMEZQ)
                ' Expects at least one line and uses only the first. inch is shortened to in;
                ' other unit names are kept as returned and compared with DFMRuleSetUnits_Geometry
                ' unchanged.
                strVMEZUnits = cstrUnits.Item(0).Trim
                Select Case strVMEZUnits
                    Case "inch"
                        strVMEZUnits = "in"
                    Case Else

                End Select
            Case "HoleSpacing"
                cstrDFMResults = ReadDFMResultsFile(strReturnedFromVMEZQ)
                For Each strNext In cstrDFMResults
                    ' Appends the layer number PerformCheck set before this query, giving each
                    ' line a seventh field.
                    cstrHoleSpacing.Add(strNext & ", " & strDrillLayerNumber)
                Next
        End Select
    End Sub
    ''' <summary>
    ''' With no pairs, or with pairs that all pass, counts and lists are reset, markers are hidden,
    ''' and in Auto mode Advance is requested unless this step is the StopAfter step. Otherwise,
    ''' errors disable Next and set the status to Error, while warnings alone leave Next enabled and
    ''' the status OK.
    ''' </summary>
    Private Sub EvaluateResults()
        If cstrHoleSpacing.Count <> 0 Then
            Call CreateErrorMarkerCollection()
            ' Counts come from the lists, so intersections and overlaps count as errors.
            ErrorQty = cstrHoleSpacingErrors.Count
            WarningQty = cstrHoleSpacingWarnings.Count
            If ErrorQty + WarningQty <> 0 Then
                Call CreateErrorMarkerFile(cstrErrorMarkers, 0, cstrErrorMarkers.Count - 1, m_strMarkerFileName)
                SetEZPCBQuoteProperty("ErrorCount", ErrorQty.ToString)
                SetEZPCBQuoteProperty("WarningCount", WarningQty.ToString)
                If ErrorQty > 0 Then
                    SetEZPCBQuoteProperty("NextButtonStatus", "Disabled")
                    DFMStatus = "Error"
                Else
                    SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
                    DFMStatus = "OK"
                End If
                lblRemainingErrors.Text = (ErrorQty + WarningQty).ToString
                Call WF_DFMResults("", "ShowErrors, True, ErrorMarkers.txt")
                Call WF_DFMResults("Yes", "")
                btnShowNext.Enabled = True
                ' intErrorNumber is 0 after PerformCheck, so ShowNextError rechecks each box whose
                ' list is not empty and shows the first entry.
                Call ShowNextError()
            Else
                btnShowNext.Enabled = False
                Call InitializeLabels()
                DFMStatus = "OK"
                SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
                If AutoOrManual = "Auto" Then
                    If StopAfter <> DFMTitle Then
                        SetEZPCBQuoteProperty("Advance", "True")
                    End If
                End If

                ErrorQty = 0
                WarningQty = 0
                If cstrErrorMarkers.Count <> 0 Then cstrErrorMarkers.Clear()
                If cstrLabelDetails.Count <> 0 Then cstrLabelDetails.Clear()
                SetEZPCBQuoteProperty("ErrorCount", "0")
                SetEZPCBQuoteProperty("WarningCount", "0")
                Call WF_DFMResults("", "ShowErrors, False")
                Call WF_DFMResults("Yes", "")
            End If
        Else
            btnShowNext.Enabled = False
            Call InitializeLabels()
            DFMStatus = "OK"
            SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
            If AutoOrManual = "Auto" Then
                If StopAfter <> DFMTitle Then
                    SetEZPCBQuoteProperty("Advance", "True")
                End If
            End If

            ErrorQty = 0
            WarningQty = 0
            If cstrErrorMarkers.Count <> 0 Then cstrErrorMarkers.Clear()
            If cstrLabelDetails.Count <> 0 Then cstrLabelDetails.Clear()
            SetEZPCBQuoteProperty("ErrorCount", "0")
            SetEZPCBQuoteProperty("WarningCount", "0")
            Call WF_DFMResults("", "ShowErrors, False")
            Call WF_DFMResults("Yes", "")
        End If
    End Sub
    ''' <summary>
    ''' Only the high-range minimum decides: if either diameter is at most that value, the pair is
    ''' Low. With a minimum of 0.5, diameters 0.6 and 0.4 give Low and 0.6 and 0.7 give High; the
    ''' low range bounds and the high maximum are not consulted.
    ''' </summary>
    Private Function HolePairIsHighOrLow(ByVal dblHoleDiameter1 As Double, ByVal dblHoleDiameter2 As Double) As String
        Dim strHoleSize_HighOrLow As String = "High"
        If dblHoleDiameter1 <= dblHoleRangeHigh_MinimumSize Then strHoleSize_HighOrLow = "Low"
        If dblHoleDiameter2 <= dblHoleRangeHigh_MinimumSize Then strHoleSize_HighOrLow = "Low"
        Return strHoleSize_HighOrLow
    End Function
    ''' <summary>
    ''' lblLayerType and lblRequirement keep their current text.
    ''' </summary>
    Private Sub InitializeLabels()
        lblHD1.Text = "N/A"
        lblXCoordinate1.Text = "N/A"
        lblYCoordinate1.Text = "N/A"
        lblHD2.Text = "N/A"
        lblXCoordinate2.Text = "N/A"
        lblYCoordinate2.Text = "N/A"
        lblRemainingErrors.Text = "0"
        lblHS.Text = "N/A"
        lblErrorMargin.Text = "N/A"
    End Sub
    Private Function CheckResults() As String
        Return "OK"
    End Function
    ''' <summary>
    ''' Gives at least three and at most six decimals in US format without grouping: 0.5 gives
    ''' "0.500" and 12.3456789 gives "12.345679".
    ''' </summary>
    Private Function FormatString(ByVal dblDoubleToFormat As Double) As String
        Return dblDoubleToFormat.ToString("##0.000###", ciUS)
    End Function
    ''' <summary>
    ''' Rounds to 3 decimals, e.g. 1.23456 gives 1.235. dblIn and dblOut may be the same variable.
    ''' </summary>
    Private Sub RoundTo3DecimalPlaces(ByVal dblIn As Double, ByRef dblOut As Double)
        dblOut = Math.Round(dblIn, 3)
    End Sub
    ''' <summary>
    ''' Expects each range as min-max followed by a space and a unit, so "0.1 - 0.5 mm" gives "0.1"
    ''' and "0.5". Each limit is taken as the text before the first space, so "0.2 mm" gives "0.2".
    ''' </summary>
    Private Sub AssignDFMParamters()
        'Assign DFM Parameter Values
        astrNextParts = HoleRangeLow.Split("-"c)
        strHoleRangeLow_MinimumSize = astrNextParts(0).Trim
        astrNextParts = astrNextParts(1).Trim.Split(" "c)
        strHoleRangeLow_MaximumSize = astrNextParts(0).Trim

        astrNextParts = HoleRangeHigh.Split("-"c)
        strHoleRangeHigh_MinimumSize = astrNextParts(0).Trim
        astrNextParts = astrNextParts(1).Trim.Split(" "c)
        strHoleRangeHigh_MaximumSize = astrNextParts(0).Trim

        astrNextParts = MinimumHoleSpacing_High_Error.Split(" "c)
        strMinimumHoleSpacing_High_Error = astrNextParts(0).Trim
        astrNextParts = MinimumHoleSpacing_High_Warning.Split(" "c)
        strMinimumHoleSpacing_High_Warning = astrNextParts(0).Trim
        astrNextParts = MinimumHoleSpacing_Low_Error.Split(" "c)
        strMinimumHoleSpacing_Low_Error = astrNextParts(0).Trim
        astrNextParts = MinimumHoleSpacing_Low_Warning.Split(" "c)
        strMinimumHoleSpacing_Low_Warning = astrNextParts(0).Trim
        Dim strText As String = ""
        ' A high-range maximum of exactly "0" means the requirement text lists only the low rule;
        ' HolePairIsHighOrLow still uses the high-range minimum.
        If strHoleRangeHigh_MaximumSize = "0" Then
            'There is no high range
            strText = "If " & strHoleRangeLow_MinimumSize & " <= HD <= " & strHoleRangeLow_MaximumSize & DFMRuleSetUnits_Geometry & " Then" & vbCrLf & _
            "       HS must be >= " & MinimumHoleSpacing_Low_Error

        Else
            strText = "If " & strHoleRangeLow_MinimumSize & " <= HD <= " & strHoleRangeLow_MaximumSize & DFMRuleSetUnits_Geometry & " Then" & vbCrLf & _
              "       HS must be >= " & MinimumHoleSpacing_Low_Error & vbCrLf & _
              "If " & strHoleRangeHigh_MinimumSize & " <= HD <= " & strHoleRangeHigh_MaximumSize & DFMRuleSetUnits_Geometry & " Then" & vbCrLf & _
            "       HS must be >= " & MinimumHoleSpacing_High_Error
        End If
        lblRequirement.Text = strText
    End Sub

    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)
    End Sub

    Public Overrides Function RunDFMReview() As Collections.ObjectModel.Collection(Of String)
        'First make sure that the MEMBER VARIABLES have been loaded with the DFM Form Report Values
        If blnMeLoadedAlready = False Then LoadDFMControlFromFormReport("")
        Dim colDFMResults As New Collections.ObjectModel.Collection(Of String)
        Cursor = Cursors.WaitCursor
        Call PerformCheck()
        Cursor = Cursors.Arrow
        'Return values in the following order
        '     DFMStatus, ErrorQty, WarningQty
        colDFMResults.Add(DFMStatus)
        colDFMResults.Add(ErrorQty.ToString)
        colDFMResults.Add(WarningQty.ToString)
        Return colDFMResults

    End Function
End Class
