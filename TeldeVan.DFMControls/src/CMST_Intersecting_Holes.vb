''' <summary>
''' Runs an intersecting-holes design check on the plated and non-plated drill layers, then lets the
''' user step through each reported pair of holes. PerformCheck drives the process: it requests
''' layer names and units, reads the drill specs to decide which drill layers to query, and asks for
''' an intersecting-holes result for each of those layers. ProcessDFMResults receives the returned
''' files and adds rows to cstrIntersectingHoles, tagging each row with the layer number current at
''' that moment. EvaluateResults then builds the marker and label collections, or reports OK and may
''' auto-advance. ShowNextError and the Show Next button cycle through the rows using
''' intErrorNumber.
''' </summary>
Public Class CMST_Intersecting_Holes

    ''' <summary>
    ''' Guards AddEventHandlers so the button handlers are attached only once, however many times
    ''' the control is loaded or reviewed.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False
    Private cstrLayerNames As New Collections.ObjectModel.Collection(Of String)
    Private strDrillLayerNumber As String = ""
    Private strDrillLayerName As String = ""
    Private cstrDFMResults As New Collections.ObjectModel.Collection(Of String)
    ''' <summary>
    ''' Each entry has the form "HD1, X1, Y1, HD2, X2, Y2, layerNumber": six values from a result
    ''' file plus the drill layer number appended in ProcessDFMResults.
    ''' </summary>
    Private cstrIntersectingHoles As New Collections.ObjectModel.Collection(Of String)
    Private cstrErrorMarkers As New Collections.ObjectModel.Collection(Of String)
    Private cstrLabelDetails As New Collections.ObjectModel.Collection(Of String)
    Private strHD1 As String = ""
    Private strXCoordinate1 As String = ""
    Private strYCoordinate1 As String = ""
    Private strHD2 As String = ""
    Private strXCoordinate2 As String = ""
    Private strYCoordinate2 As String = ""
    Private dblHD1 As Double = 0.0
    Private dblX1 As Double = 0.0
    Private dblY1 As Double = 0.0
    Private dblHD2 As Double = 0.0
    Private dblX2 As Double = 0.0
    Private dblY2 As Double = 0.0
    ''' <summary>
    ''' One-based position of the error currently shown. A value of 0 means no error has been shown
    ''' since the last check, so the next ShowNextError displays the first one.
    ''' </summary>
    Private intErrorNumber As Integer = 0
    Private cstrDrillRoutSpecs As New Collections.ObjectModel.Collection(Of String)
    ''' <summary>
    ''' Starts True, so plated drills are queried unless a drill spec line sets
    ''' ContainsPlatedThroughHoles to something other than True.
    ''' </summary>
    Private blnContainsPlatedThroughHoles As Boolean = True
    Private blnContainsNonPlatedThroughHoles As Boolean = False
    Private blnContainsPlatedInternalRouts As Boolean = False
    Private blnContainsNonPlatedInternalRouts As Boolean = False

    Private Sub AddEventHandlers()
        AddHandler btnShowNext.Click, AddressOf btnButton_Click
        AddHandler btnReCheck.Click, AddressOf btnButton_Click
    End Sub

    ''' <summary>
    ''' Both buttons share this handler and it dispatches on the control's Name string, so renaming
    ''' either button in the designer would silently stop its action.
    ''' </summary>
    Private Sub btnButton_Click(ByVal sender As System.Object, ByVal ea As System.EventArgs)
        Dim button As System.Windows.Forms.Button = CType(sender, System.Windows.Forms.Button)
        Dim strButtonName As String = button.Name

        Select Case strButtonName
            Case "btnShowNext"
                Me.ShowNextError()
            Case "btnReCheck"
                PerformCheck()
        End Select
    End Sub

    Private Sub SCQT_Intersecting_Holes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)

        ' Without this guard, a second load would attach the handlers again and every click would
        ' run twice.
        If Not blnMeLoadedAlready Then
            AddEventHandlers()

            blnMeLoadedAlready = True
        End If

        SetEZPCBQuoteProperty("BackButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Enabled")
    End Sub

    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)

        AutoOrManual = strAutoOrManual
        StopAfter = strStopAfter
        DFMTitle = strDFMTitle

        PerformCheck()
    End Sub

    Private Sub PerformCheck()

        ' Resetting intErrorNumber here means a re-check always starts showing errors again from
        ' the first one.
        InitializeLabels()
        intErrorNumber = 0

        ' Layer names must arrive before the drill layers are looked up, because GetLayerNumberOf
        ' below searches cstrLayerNames.
        WF_DFMResults("No", "GetF10LayerNames")

        WF_DFMResults("No", "GetUnits")

        If cstrDrillRoutSpecs.Count <> 0 Then
            cstrDrillRoutSpecs.Clear()
        End If
        cstrDrillRoutSpecs = GetDrillRoutSpecs()
        ' Each spec line is split at "=", for example "ContainsNonPlatedThroughHoles = True". Keys
        ' other than the two handled here are ignored, and a key that is absent leaves its flag at
        ' its previous value.
        For Each strNext In cstrDrillRoutSpecs
            astrNextParts = strNext.Split(New [Char]() {"="c})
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
        ' Cleared before the queries because ProcessDFMResults only appends, so a re-check would
        ' otherwise keep the rows from the previous run.
        If cstrIntersectingHoles.Count <> 0 Then
            cstrIntersectingHoles.Clear()
        End If
        If blnContainsPlatedThroughHoles Then    '2/6/15 in case there is nothing flagged, the above lines do make sure that only those layer types that are present on the board are the ones flagged to be analyzed
            ' strDrillLayerNumber is set just before each query because the IntersectingHoles
            ' branch of ProcessDFMResults tags every returned row with this field's value.
            strDrillLayerNumber = GetLayerNumberOf("PlatedDrills", cstrLayerNames)
            WF_DFMResults("No", "IntersectingHoles, " & strDrillLayerNumber)
        End If
        If blnContainsNonPlatedThroughHoles Then
            strDrillLayerNumber = GetLayerNumberOf("NonPlatedDrills", cstrLayerNames)
            WF_DFMResults("No", "IntersectingHoles, " & strDrillLayerNumber)
        End If

        EvaluateResults()

        WF_DFMResults("Yes", "")
    End Sub

    ''' <summary>
    ''' Requires at least one row in cstrIntersectingHoles. With an empty collection, index
    ''' intErrorNumber - 1 would be -1. EvaluateResults calls this only when rows exist, and
    ''' disables the button otherwise.
    ''' </summary>
    Private Sub ShowNextError()
        Dim strErrorDetails As String = ""
        Dim astrParts() As String
        ' Wraps around: with 3 errors the index goes 0→1, 1→2, 2→3, 3→1.
        If intErrorNumber <> cstrIntersectingHoles.Count Then
            intErrorNumber += 1
        Else
            intErrorNumber = 1
        End If
        strErrorDetails = cstrIntersectingHoles(intErrorNumber - 1)
        astrParts = strErrorDetails.Split(New [Char]() {","c})
        ' Shows the values as returned, trimmed, with the unit appended. They are not run through
        ' FormatString as the marker collection is.
        strHD1 = astrParts(0).Trim & " " & strVMEZUnits
        strXCoordinate1 = astrParts(1).Trim & " " & strVMEZUnits
        strYCoordinate1 = astrParts(2).Trim & " " & strVMEZUnits
        strHD2 = astrParts(3).Trim & " " & strVMEZUnits
        strXCoordinate2 = astrParts(4).Trim & " " & strVMEZUnits
        strYCoordinate2 = astrParts(5).Trim & " " & strVMEZUnits
        strDrillLayerNumber = astrParts(6).Trim
        strDrillLayerName = GetLayerNameOf(strDrillLayerNumber, cstrLayerNames)
        ' Converts the stored layer name to the spaced display form; any other name is shown
        ' unchanged.
        Select Case strDrillLayerName
            Case "PlatedDrills"
                strDrillLayerName = "Plated Drills"
            Case "NonPlatedDrills"
                strDrillLayerName = "NonPlated Drills"
        End Select
        lblLayerType.Text = strDrillLayerName
        lblHD1.Text = strHD1
        lblXCoordinate1.Text = strXCoordinate1
        lblYCoordinate1.Text = strYCoordinate1
        lblHD2.Text = strHD2
        lblXCoordinate2.Text = strXCoordinate2
        lblYCoordinate2.Text = strYCoordinate2
        lblRemainingErrors.Text = intErrorNumber & " of " & cstrIntersectingHoles.Count.ToString

        ' The one-based intErrorNumber is passed on, matching the ordering of cstrErrorMarkers,
        ' which was built in the same order as cstrIntersectingHoles.
        ShowError(cstrErrorMarkers, intErrorNumber)
    End Sub

    Friend Overrides Sub CreateErrorMarkerCollection()
        If cstrLabelDetails.Count <> 0 Then
            cstrLabelDetails.Clear()
        End If
        If cstrErrorMarkers.Count <> 0 Then
            cstrErrorMarkers.Clear()
        End If
        Dim strLabelDetails As String = ""
        Dim strLayerName As String = ""
        Dim strErrorMarkerDetails As String = ""
        Dim strErrorMarker As String = ""
        Dim strNext As String = ""
        ' Builds one label entry and one marker entry per row, so both collections stay
        ' index-aligned with cstrIntersectingHoles.
        For Each strNext In cstrIntersectingHoles
            Dim astrHoleDetails() As String = strNext.Split(New [Char]() {","c})
            strHD1 = astrHoleDetails(0).Trim
            strXCoordinate1 = astrHoleDetails(1).Trim
            strYCoordinate1 = astrHoleDetails(2).Trim
            strHD2 = astrHoleDetails(3).Trim
            strXCoordinate2 = astrHoleDetails(4).Trim
            strYCoordinate2 = astrHoleDetails(5).Trim
            strDrillLayerNumber = astrHoleDetails(6).Trim
            Dim strCurrentLayerName As String = ""
            strCurrentLayerName = GetLayerNameOf(strDrillLayerNumber, cstrLayerNames)

            ' If a value fails to parse, the message is shown and the loop goes on, using whatever
            ' the double fields currently hold for this row.
            Try
                dblHD1 = c2dbl(strHD1, ciUS)
                dblX1 = c2dbl(strXCoordinate1, ciUS)
                dblY1 = c2dbl(strYCoordinate1, ciUS)
                dblHD2 = c2dbl(strHD2, ciUS)
                dblX2 = c2dbl(strXCoordinate2, ciUS)
                dblY2 = c2dbl(strYCoordinate2, ciUS)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

            ' The marker prefix uses the raw coordinate strings before they are reassigned to
            ' their formatted forms below, so this step must stay ahead of the FormatString lines.
            strErrorMarkerDetails = "ShowNextError| " & strDrillLayerNumber & "| Arrow| " & strXCoordinate1 & "| " & strYCoordinate1 & "| " & strXCoordinate2 & "| " & strYCoordinate2 & "| "
            strHD1 = FormatString(dblHD1) & " " & strVMEZUnits
            strXCoordinate1 = FormatString(dblX1) & " " & strVMEZUnits
            strYCoordinate1 = FormatString(dblY1) & " " & strVMEZUnits
            strHD2 = FormatString(dblHD2) & " " & strVMEZUnits
            strXCoordinate2 = FormatString(dblX2) & " " & strVMEZUnits
            strYCoordinate2 = FormatString(dblY2) & " " & strVMEZUnits

            'Construct strLabelDetails for this error and add to collection
            strLabelDetails = strHD1 & "| " & strXCoordinate1 & "| " & strYCoordinate1 & "| " & strHD2 & "| " & strXCoordinate2 & "| " & strYCoordinate2 & "| " & strCurrentLayerName
            ' Label details keep the layer name in its unspaced form because the display
            ' conversion happens only after this add.
            cstrLabelDetails.Add(strLabelDetails)

            'Convert from long form to short form
            Select Case strCurrentLayerName
                Case "PlatedDrills"
                    strCurrentLayerName = "Plated Drills"
                Case "NonPlatedDrills"
                    strCurrentLayerName = "NonPlated Drills"
            End Select

            ' Example: "Hole1 (X=1.250 in, Y=0.500 in) and Hole2 (X=1.260 in, Y=0.500 in)
            ' intersect on the Plated Drills layer."
            strErrorMarker = "Hole1 (X=" & strXCoordinate1 & ", Y=" & strYCoordinate1 & ") and " & "Hole2 (X=" & strXCoordinate2 & ", Y=" & strYCoordinate2 & ") " & "intersect on the " & strCurrentLayerName & " layer."
            cstrErrorMarkers.Add(strErrorMarkerDetails & strErrorMarker)
        Next
        ErrorQty = cstrIntersectingHoles.Count
        LabelDetails = cstrLabelDetails
        ErrorMarkers = cstrErrorMarkers
    End Sub

    Public Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)
        Dim strDFMCommandName As String = ""
        Dim astrDoDFM_EventArgument() As String

        ' The command name is the text before the first comma, so "IntersectingHoles, 12" selects
        ' the IntersectingHoles case. An argument with no comma is used whole.
        If DoDFM_EventArgument.IndexOf(","c) <> -1 Then
            astrDoDFM_EventArgument = DoDFM_EventArgument.Split(New [Char]() {","c})
            strDFMCommandName = astrDoDFM_EventArgument(0).Trim
        Else
            strDFMCommandName = DoDFM_EventArgument
        End If

        Select Case strDFMCommandName
            Case "GetF10LayerNames"
                If cstrLayerNames.Count <> 0 Then
                    cstrLayerNames.Clear()
                End If
                cstrLayerNames = ReadDFMResultsFile(strReturnedFromVMEZQ)
                Exit Sub
            Case "GetUnits" 'Added 9/11/2013
                Dim cstrUnits As New Collections.ObjectModel.Collection(Of String)
                cstrUnits = ReadDFMResultsFile(strReturnedFromVMEZQ)
                ' Only the first line of the units result is used. "inch" is shortened to "in",
                ' and any other unit is kept exactly as returned.
                strVMEZUnits = cstrUnits(0).Trim
                Select Case strVMEZUnits
                    Case "inch"
                        strVMEZUnits = "in"
                End Select
                Exit Sub
            Case "IntersectingHoles"
                If cstrDFMResults.Count <> 0 Then
                    cstrDFMResults.Clear()
                End If
                cstrDFMResults = ReadDFMResultsFile(strReturnedFromVMEZQ)
                ' Appends the rows rather than replacing them, so the plated and non-plated
                ' queries accumulate into one list.
                For Each strNext In cstrDFMResults
                    cstrIntersectingHoles.Add(strNext & ", " & strDrillLayerNumber)
                Next
        End Select

    End Sub

    Private Sub EvaluateResults()

        ' The error path disables the host's Next button, writes markers for indexes 0 to Count -
        ' 1, and asks for them to be shown. ShowNextError then displays the first error, because
        ' PerformCheck reset the index to 0.
        If cstrIntersectingHoles.Count <> 0 Then
            lblRemainingErrors.Text = (cstrIntersectingHoles.Count).ToString
            ErrorQty = cstrIntersectingHoles.Count
            SetEZPCBQuoteProperty("ErrorCount", ErrorQty.ToString)
            SetEZPCBQuoteProperty("NextButtonStatus", "Disabled")
            DFMStatus = "Error"

            CreateErrorMarkerCollection()
            CreateErrorMarkerFile(cstrErrorMarkers, 0, cstrErrorMarkers.Count - 1, m_strMarkerFileName)
            WF_DFMResults("No", "ShowErrors, True, ErrorMarkers.txt")

            WF_DFMResults("Yes", "")

            btnShowNext.Enabled = True
            ShowNextError()

        Else
            ErrorQty = 0
            btnShowNext.Enabled = False
            InitializeLabels()
            DFMStatus = "OK"
            SetEZPCBQuoteProperty("ErrorCount", "0")
            SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")

            ' Auto-advance happens only in Auto mode and only when this step is not the one named
            ' to stop after.
            If AutoOrManual = "Auto" Then
                If StopAfter <> DFMTitle Then
                    SetEZPCBQuoteProperty("Advance", "True")
                End If
            End If
        End If

    End Sub

    Private Sub InitializeLabels()
        lblLayerType.Text = "N/A"
        lblHD1.Text = "N/A"
        lblXCoordinate1.Text = "N/A"
        lblYCoordinate1.Text = "N/A"
        lblHD2.Text = "N/A"
        lblXCoordinate2.Text = "N/A"
        lblYCoordinate2.Text = "N/A"
        lblRemainingErrors.Text = "0"
    End Sub

    Private Function CheckResults() As String
        Return "OK"

    End Function

    Private Function FormatString(ByVal dblDoubleToFormat As Double) As String
        ' Always gives at least three and at most six decimals, using the rule-set culture's
        ' separator: 0.5 becomes "0.500" and 1.2345678 becomes "1.234568".
        Return dblDoubleToFormat.ToString("##0.000###", m_DFMRuleSetCulture)

    End Function

    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)
    End Sub

    ''' <summary>
    ''' Returns three entries in order: the status ("OK" or "Error"), the error count, and the
    ''' warning count.
    ''' </summary>
    Public Overrides Function RunDFMReview() As Collections.ObjectModel.Collection(Of String)

        ' Attaches the button handlers when a review runs before the control has been loaded from
        ' a form report.
        If Not blnMeLoadedAlready Then
            LoadDFMControlFromFormReport("")
        End If

        Dim cstrReturn As New Collections.ObjectModel.Collection(Of String)
        Me.Cursor = Cursors.WaitCursor
        PerformCheck()
        Me.Cursor = Cursors.Arrow

        'This sets the return values
        cstrReturn.Add(DFMStatus)
        cstrReturn.Add(ErrorQty.ToString)
        cstrReturn.Add(WarningQty.ToString)

        Return cstrReturn
    End Function
End Class
