''' <summary>
''' Runs a minimum-character-thickness check on the top and bottom silkscreen layers and lets the
''' user step through what it finds. The check is skipped when the form report gives "None" for both
''' silkscreen colours. PerformCheck sends requests through WF_DFMResults, and ProcessDFMResults
''' handles each reply by its leading code: it stores layer names, stores units, or parses the
''' measurement lines. Each measurement is classified against the error and warning limits. The
''' resulting marker and label lists hold errors first, then warnings, and ShowNextError walks that
''' shared order. In Auto mode EvaluateResults either sets the counts and asks the host to advance,
''' or stops for review.
''' </summary>
Public Class CMST_Minimum_Character_Thickness
    ''' <summary>
    ''' Guards LoadDFMControlFromFormReport so the Click handlers are attached once; attaching them
    ''' twice would run each button action twice per click.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False
    Dim cstrLayerNames As New ObjectModel.Collection(Of String)
    ''' <summary>
    ''' 1-based position of the finding shown in the labels; 0 means nothing is shown yet, so the
    ''' next ShowNextError shows the first finding.
    ''' </summary>
    Dim intErrorNumber As Integer = 0
    ''' <summary>
    ''' Marker strings in display order, errors then warnings; position i matches position i of
    ''' cstrLabelDetails.
    ''' </summary>
    Dim cstrErrorMarkers As New ObjectModel.Collection(Of String)
    Dim strErrorMarkerBody As String = ""
    Dim strErrorMarkerMessage As String = ""
    ''' <summary>
    ''' Pipe-separated detail rows in the same order as cstrErrorMarkers, read back by ShowNextError
    ''' and DetermineDFMStatus.
    ''' </summary>
    Dim cstrLabelDetails As New ObjectModel.Collection(Of String)
    Dim cstrLabelDetails_Errors As New ObjectModel.Collection(Of String)
    Dim cstrLabelDetails_Warnings As New ObjectModel.Collection(Of String)
    ''' <summary>
    ''' Raw comma-separated measurement lines from the MinimumTraceWidth reply; field 1 is the layer
    ''' number and fields 2 to 5 are the two end points.
    ''' </summary>
    Private cstrDFMResults As New ObjectModel.Collection(Of String)
    Private cstrErrors As New ObjectModel.Collection(Of String)
    Private cstrWarnings As New ObjectModel.Collection(Of String)
    Private strErrorOrWarning As String = ""
    ''' <summary>
    ''' Scratch fields shared by several methods and overwritten on each use; they hold no state
    ''' between calls.
    ''' </summary>
    Dim strLayerNumber As String = ""
    Dim strLayerName As String = ""
    Dim strX1 As String = ""
    Dim strY1 As String = ""
    Dim strX2 As String = ""
    Dim strY2 As String = ""
    Dim strMCT As String = ""
    Dim strErrorMargin As String = ""
    Dim strMCT_Requirement_Error As String = ""
    Dim strMCT_Requirement_Warning As String = ""
    Dim strMCT_Requirement_Error_VMEZ As String = ""
    Dim strMCT_Requirement_Warning_VMEZ As String = ""
    ''' <summary>
    ''' Limits in the rule-set geometry units; an error limit of 0 means only warnings are raised.
    ''' </summary>
    Dim dblMCT_Requirement_Error As Double = 0.0
    Dim dblMCT_Requirement_Warning As Double = 0.0
    ''' <summary>
    ''' The same limits in strVMEZUnits, the units the request to the external tool is written in.
    ''' </summary>
    Dim dblMCT_Requirement_Error_VMEZ As Double = 0.0
    Dim dblMCT_Requirement_Warning_VMEZ As Double = 0.0
    Private intStartIndex As Integer = 0
    Private intEndIndex As Integer = 0
    Private strErrorsOrWarningsOrBoth As String = ""
    ''' <summary>
    ''' Default "None" means no silkscreen on that side; the XML reads in ControlShouldBeSkipped,
    ''' DetermineLayersToTest and SetControls overwrite it.
    ''' </summary>
    Dim strSilkScreenColorTop As String = "None"
    Dim strSilkScreenColorBottom As String = "None"

    Private Sub AddEventHandlers()
        AddHandler btnReCheck.Click, AddressOf btnButton_Click
        AddHandler btnShowNext.Click, AddressOf btnButton_Click
    End Sub

    ''' <summary>
    ''' Shared handler for both buttons; it picks the action from the sender's Name, so renaming a
    ''' button in the designer silently disables it.
    ''' </summary>
    Private Sub btnButton_Click(ByVal sender As System.Object, ByVal ea As System.EventArgs)
        Dim btnButton As Button = CType(sender, Button)
        Select Case btnButton.Name
            Case "btnReCheck"
                PerformCheck()
            Case "btnShowNext"
                ShowNextError()
            Case Else
        End Select
    End Sub

    Private Sub SCQT_Minimum_Character_Thickness_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Reads the silkscreen colours from the General_PCB_Info node; a returned node equal to the
    ''' document element is treated as not found, which leaves the fields as they are. When both
    ''' sides are "None" it sets status OK and enables Next. In Auto mode it also asks the host to
    ''' advance, unless this step is the chosen stop point.
    ''' </summary>
    Public Overrides Function ControlShouldBeSkipped() As Boolean
        Dim xdoc As New Xml.XmlDocument
        xdoc = GetXMLDocument(XMZFormName)
        Dim node As Xml.XmlNode = XMLReportFile.GetXMLNode(xdoc, "DFMRules, General_PCB_Info")
        If Not node Is xdoc.DocumentElement Then
            If node.HasChildNodes Then
                For Each childnode As System.Xml.XmlNode In node.ChildNodes
                    If childnode.Name = "SilkScreenColorTop" Then strSilkScreenColorTop = childnode.InnerText
                    If childnode.Name = "SilkScreenColorBottom" Then strSilkScreenColorBottom = childnode.InnerText
                Next
            End If
        End If

        If strSilkScreenColorTop = "None" And strSilkScreenColorBottom = "None" Then
            DFMStatus = "OK"
            SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
            If AutoOrManual = "Auto" Then
                If StopAfter <> DFMTitle Then SetEZPCBQuoteProperty("Advance", "True")
            End If
            blnControlShouldBeSkipped = True
        Else
            blnControlShouldBeSkipped = False
        End If

        Return blnControlShouldBeSkipped
    End Function

    ''' <summary>
    ''' Handler wiring and control layout run only on the first load; the Back and Float buttons are
    ''' re-enabled on every load.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        If blnMeLoadedAlready = False Then
            AddEventHandlers()
            Dim strSelectedSpec As String = GetSelectedSpec()
            SetControls(strSelectedSpec)
            blnMeLoadedAlready = True
        End If

        SetEZPCBQuoteProperty("BackButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Enabled")
    End Sub
    ''' <summary>
    ''' Stores the run mode and stop point before checking, because EvaluateResults and the
    ''' no-silkscreen branch read them to decide whether to advance.
    ''' </summary>
    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)
        AutoOrManual = strAutoOrManual
        StopAfter = strStopAfter
        DFMTitle = strDFMTitle
        PerformCheck()
    End Sub
    ''' <summary>
    ''' Counts are reset first so a re-check never adds to earlier results. DetermineLayersToTest
    ''' looks up layer numbers in cstrLayerNames, which the GetF10LayerNames reply fills, and
    ''' AssignDFMParameters converts limits using strVMEZUnits, which the GetUnits reply sets.
    ''' </summary>
    Private Sub PerformCheck()
        ErrorQty = 0
        WarningQty = 0
        WF_DFMResults("No", "SetLayerVisibility, On, All")
        WF_DFMResults("", "GetF10LayerNames")
        WF_DFMResults("", "GetUnits")
        AssignDFMParameters()
        Dim lstrLayerNumbersToTest As String = ""
        lstrLayerNumbersToTest = DetermineLayersToTest()

        If lstrLayerNumbersToTest <> "None" Then
            ' "##0.000###" keeps at least three and at most six decimals with a US decimal point,
            ' e.g. 0.15 becomes "0.150".
            strMCT_Requirement_Warning = dblMCT_Requirement_Warning.ToString("##0.000###", ciUS)
            Dim dblMargin As Double = 0.0
            Dim strMargin As String = ""
            ' With no error limit, half the warning limit goes in the first threshold position of
            ' the request. For example, a warning limit of 0.006 gives "MinimumTraceWidth, 0.003,
            ' 0.006, " followed by the layer list.
            If dblMCT_Requirement_Error = 0 Then
                dblMargin = 0.5 * dblMCT_Requirement_Warning_VMEZ
                strMargin = dblMargin.ToString("##0.000###", ciUS)
                WF_DFMResults("", "MinimumTraceWidth, " & strMargin & ", " & strMCT_Requirement_Warning_VMEZ & ", " & lstrLayerNumbersToTest)
            Else
                strMCT_Requirement_Error_VMEZ = dblMCT_Requirement_Error_VMEZ.ToString("##0.000###", ciUS)
                WF_DFMResults("", "MinimumTraceWidth, " & strMCT_Requirement_Error_VMEZ & ", " & strMCT_Requirement_Warning_VMEZ & ", " & lstrLayerNumbersToTest)
            End If
        Else
            ' No silkscreen on either side: status OK, zero counts, markers hidden, and Next
            ' enabled without sending a measurement request.
            DFMStatus = "OK"
            lblRemainingErrors.Text = "No Silkscreen To Check"
            SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
            If AutoOrManual = "Auto" Then
                If StopAfter <> DFMTitle Then SetEZPCBQuoteProperty("Advance", "True")
            End If
            SetEZPCBQuoteProperty("ErrorCount", "0")
            SetEZPCBQuoteProperty("WarningCount", "0")
            WF_DFMResults("", "ShowErrors, False")
        End If
        WF_DFMResults("Yes", "")
    End Sub

    ''' <summary>
    ''' Re-reads the colours on every check, then builds a comma-separated list of silkscreen layer
    ''' numbers. For example, top on layer 3 and bottom on layer 8 gives "3, 8", and top alone gives
    ''' "3". It returns "None" when neither side has a colour.
    ''' </summary>
    Private Function DetermineLayersToTest() As String
        Dim xdoc As New Xml.XmlDocument
        xdoc = GetXMLDocument(XMZFormName)
        Dim node As Xml.XmlNode = XMLReportFile.GetXMLNode(xdoc, "DFMRules, General_PCB_Info")
        If Not node Is xdoc.DocumentElement Then
            If node.HasChildNodes Then
                For Each childnode As System.Xml.XmlNode In node.ChildNodes
                    If childnode.Name = "SilkScreenColorTop" Then strSilkScreenColorTop = childnode.InnerText
                    If childnode.Name = "SilkScreenColorBottom" Then strSilkScreenColorBottom = childnode.InnerText
                Next
            End If
        End If

        DetermineLayersToTest = ""
        If strSilkScreenColorTop <> "None" Then
            strLayerNumber = GetLayerNumberOf("TopSilkScreen", cstrLayerNames)
            DetermineLayersToTest = strLayerNumber
        End If
        If strSilkScreenColorBottom <> "None" Then
            strLayerNumber = GetLayerNumberOf("BottomSilkScreen", cstrLayerNames)
            ' The separator is added only when the top layer was already listed, so a bottom-only
            ' result has no leading comma.
            DetermineLayersToTest &= If(DetermineLayersToTest = "", "", ", ") & strLayerNumber
        End If
        If strSilkScreenColorTop = "None" And strSilkScreenColorBottom = "None" Then
            DetermineLayersToTest = "None"
        End If
    End Function

    Private Sub ShowNextError()
        Dim strLabelDetails As String = ""
        ' The counter runs from 1 to the finding count and wraps back to 1. Example: with three
        ' findings, the click after the third shows the first again. With no findings the click
        ' does nothing.
        intStartIndex = 1
        intEndIndex = cstrLabelDetails.Count
        If intEndIndex = 0 Then Return
        ' The counter advances by one and goes back to intStartIndex once it reaches the last
        ' finding.
        If intErrorNumber < intEndIndex Then
            intErrorNumber += 1
        Else
            intErrorNumber = intStartIndex
        End If
        strLabelDetails = cstrLabelDetails(intErrorNumber - 1)
        ' Only the first eight fields are read, so any '|' in the message field at the end does
        ' not shift them; Trim removes the space left by the "| " separators.
        Dim astrParts() As String = strLabelDetails.Split("|"c)
        strLayerNumber = astrParts(0).Trim
        strLayerName = astrParts(1).Trim
        strX1 = astrParts(2).Trim
        strY1 = astrParts(3).Trim
        strX2 = astrParts(4).Trim
        strY2 = astrParts(5).Trim
        strMCT = astrParts(6).Trim
        strErrorMargin = astrParts(7).Trim
        lblLayerName.Text = strLayerName
        lblX1.Text = strX1
        lblY1.Text = strY1
        lblX2.Text = strX2
        lblY2.Text = strY2
        lblMCT.Text = strMCT
        lblErrorMargin.Text = strErrorMargin
        ' Errors come before warnings, so positions up to ErrorQty are errors. For example, with 2
        ' errors and 3 warnings, position 4 shows "2 of 3 Warnings".
        If intErrorNumber <= ErrorQty Then
            lblRemainingErrors.Text = intErrorNumber & " of " & ErrorQty.ToString & " Errors"
        Else
            lblRemainingErrors.Text = (intErrorNumber - ErrorQty) & " of " & WarningQty.ToString & " Warnings"
        End If
        ' The marker index is the same number used for the labels, which relies on both lists
        ' sharing the same order.
        ShowError(cstrErrorMarkers, intErrorNumber)
    End Sub

    ''' <summary>
    ''' The reply code is the text before the first comma, e.g. "MinimumTraceWidth, 0.003, 0.006, 3"
    ''' gives "MinimumTraceWidth"; unknown codes are ignored.
    ''' </summary>
    Public Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)
        Dim strDFMCode As String = ""
        If DoDFM_EventArgument.IndexOf(",") = -1 Then
            strDFMCode = DoDFM_EventArgument
        Else
            Dim astrEventArgParts() As String = DoDFM_EventArgument.Split(","c)
            strDFMCode = astrEventArgParts(0).Trim
        End If
        Select Case strDFMCode
            Case "GetF10LayerNames"
                If cstrLayerNames.Count <> 0 Then cstrLayerNames.Clear()
                ' Replaces the layer-name list used by GetLayerNumberOf and GetLayerNameOf for the
                ' rest of the check.
                cstrLayerNames = ReadDFMResultsFile(strReturnedFromVMEZQ)
            Case "GetUnits"
                Dim cstrReturnedResults As New ObjectModel.Collection(Of String)
                cstrReturnedResults = ReadDFMResultsFile(strReturnedFromVMEZQ)
                ' Only the first line of the units reply is used; a value other than "inch" is
                ' kept as given.
                strVMEZUnits = cstrReturnedResults(0).Trim
                Select Case strVMEZUnits
                    'when strVMEZUnits=inch; VMEZ expects 'in' for inch or 'mm' for millimeter.
                    Case "inch"
                        strVMEZUnits = "in"
                End Select
            Case "MinimumTraceWidth"
                If cstrDFMResults.Count <> 0 Then cstrDFMResults.Clear()
                ' Measurement lines are parsed into findings first, and then EvaluateResults
                ' decides what to display and whether to advance.
                cstrDFMResults = ReadDFMResultsFile(strReturnedFromVMEZQ)
                CreateErrorMarkerCollection()
                EvaluateResults()
            Case "ShowErrors"
                WF_DFMResults("Yes", "")
            Case Else
                Return
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds every finding list from cstrDFMResults, so calling it twice on the same results
    ''' gives the same lists.
    ''' </summary>
    Friend Overrides Sub CreateErrorMarkerCollection()
        If cstrErrorMarkers.Count <> 0 Then cstrErrorMarkers.Clear()
        If cstrLabelDetails.Count <> 0 Then cstrLabelDetails.Clear()
        If cstrLabelDetails_Errors.Count <> 0 Then cstrLabelDetails_Errors.Clear()
        If cstrLabelDetails_Warnings.Count <> 0 Then cstrLabelDetails_Warnings.Clear()
        If cstrErrors.Count <> 0 Then cstrErrors.Clear()
        If cstrWarnings.Count <> 0 Then cstrWarnings.Clear()

        If cstrDFMResults.Count = 0 Then
            'No Errors were detected. DFM status is OK.
        Else
            ' Each result line becomes at most one finding. A parse or conversion failure shows a
            ' message box and skips that line, so the rest are still processed.
            For Each strNext In cstrDFMResults
                astrNextParts = strNext.Split(","c)
                strLayerNumber = astrNextParts(1).Trim
                strLayerName = GetLayerNameOf(strLayerNumber, cstrLayerNames)
                strX1 = astrNextParts(2).Trim
                strY1 = astrNextParts(3).Trim
                strX2 = astrNextParts(4).Trim
                strY2 = astrNextParts(5).Trim

                Dim dblMeasuredMCT As Double = 0.0
                Dim dblDistanceToError As Double = 0.0
                Dim dblX1 As Double = 0.0
                Dim dblY1 As Double = 0.0
                Dim dblX2 As Double = 0.0
                Dim dblY2 As Double = 0.0
                Try
                    dblX1 = c2dbl(strX1, ciUS)
                    dblY1 = c2dbl(strY1, ciUS)
                    dblX2 = c2dbl(strX2, ciUS)
                    dblY2 = c2dbl(strY2, ciUS)
                    ' The measured thickness is the distance between the two reported points; for
                    ' example, (0, 0) to (0.003, 0.004) gives 0.005 in the tool's units.
                    dblMeasuredMCT = Math.Sqrt((dblX2 - dblX1) ^ 2 + (dblY2 - dblY1) ^ 2)
                    ' The value is converted to the rule-set units before it is compared, because
                    ' the limits in dblMCT_Requirement_Error and dblMCT_Requirement_Warning are in
                    ' those units.
                    If strVMEZUnits <> DFMRuleSetUnits_Geometry Then dblMeasuredMCT = ConvertNumber(dblMeasuredMCT, strVMEZUnits, DFMRuleSetUnits_Geometry)
                    ' Rounding depends on the unit: 4 decimals for in, 1 for mil, 3 for cm and 2
                    ' for mm. For example, 0.12345 mm becomes 0.12.
                    Select Case DFMRuleSetUnits_Geometry
                        Case "in"
                            dblMeasuredMCT = Math.Round(dblMeasuredMCT, 4)
                        Case "mil"
                            dblMeasuredMCT = Math.Round(dblMeasuredMCT, 1)
                        Case "cm"
                            dblMeasuredMCT = Math.Round(dblMeasuredMCT, 3)
                        Case "mm"
                            dblMeasuredMCT = Math.Round(dblMeasuredMCT, 2)
                        Case Else
                            MessageBox.Show("Additional cases need to be handled in CMST_Minimum_Character_Thickness; CreateErrorMarkerCollection", "Alert to Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Select
                    strMCT = FormatDouble(dblMeasuredMCT) & " " & DFMRuleSetUnits_Geometry
                    If dblMCT_Requirement_Error = 0 Then 'There are only warnings for Character Thickness.
                        If dblMeasuredMCT < dblMCT_Requirement_Warning Then
                            ' The margin is negative when the value is below the limit; for
                            ' example, 0.10 against 0.15 gives -0.05, formatted as "-0.050000".
                            dblDistanceToError = dblMeasuredMCT - dblMCT_Requirement_Warning
                            strErrorMargin = FormatDouble(dblDistanceToError) & " " & DFMRuleSetUnits_Geometry
                            ' The marker body is built before units are added to the coordinates,
                            ' so the marker file gets bare numbers while the message and labels
                            ' show them with units.
                            strErrorMarkerBody = "ShowNextError" & "| " & strLayerNumber & "| " & "Arrow" & "| " & strX1 & "| " & strY1 & "| " & strX2 & "| " & strY2 & "| "
                            strX1 &= " " & strVMEZUnits
                            strY1 &= " " & strVMEZUnits
                            strX2 &= " " & strVMEZUnits
                            strY2 &= " " & strVMEZUnits
                            strErrorMarkerMessage = "A minimum character thickness warning" & vbNewLine & "was found on layer " & Chr(34) & strLayerName & Chr(34) & " at" & vbNewLine & "(X1 = " & strX1 & ", Y1 = " & strY1 & ")" & vbNewLine & "(X2 = " & strX2 & ", Y2 = " & strY2 & ")" & vbNewLine & "MCT = " & strMCT
                            cstrWarnings.Add(strErrorMarkerBody & strErrorMarkerMessage)
                            ' Field order is layer number, layer name, X1, Y1, X2, Y2, MCT,
                            ' margin, limit and message; ShowNextError and DetermineDFMStatus read
                            ' these fields by position.
                            cstrLabelDetails_Warnings.Add(strLayerNumber & "| " & strLayerName & "| " & strX1 & "| " & strY1 & "| " & strX2 & "| " & strY2 & "| " & strMCT & "| " & strErrorMargin & "| " & strMCT_Requirement_Warning & " " & DFMRuleSetUnits_Geometry & "| " & strErrorMarkerMessage)
                        End If
                    Else
                        If dblMeasuredMCT < dblMCT_Requirement_Error Then
                            ' Values below the error limit become errors, and their margin is
                            ' measured from the error limit.
                            dblDistanceToError = dblMeasuredMCT - dblMCT_Requirement_Error
                            strErrorMargin = FormatDouble(dblDistanceToError) & " " & DFMRuleSetUnits_Geometry
                            strErrorMarkerBody = "ShowNextError" & "| " & strLayerNumber & "| " & "Arrow" & "| " & strX1 & "| " & strY1 & "| " & strX2 & "| " & strY2 & "| "
                            strX1 &= " " & strVMEZUnits
                            strY1 &= " " & strVMEZUnits
                            strX2 &= " " & strVMEZUnits
                            strY2 &= " " & strVMEZUnits
                            strErrorMarkerMessage = "A minimum character thickness error" & vbNewLine & "was found on layer " & Chr(34) & strLayerName & Chr(34) & " at" & vbNewLine & "(X1 = " & strX1 & ", Y1 = " & strY1 & ")" & vbNewLine & "(X2 = " & strX2 & ", Y2 = " & strY2 & ")" & vbNewLine & "MCT = " & strMCT
                            cstrErrors.Add(strErrorMarkerBody & strErrorMarkerMessage)
                            cstrLabelDetails_Errors.Add(strLayerNumber & "| " & strLayerName & "| " & strX1 & "| " & strY1 & "| " & strX2 & "| " & strY2 & "| " & strMCT & "| " & strErrorMargin & "| " & strMCT_Requirement_Error & " " & DFMRuleSetUnits_Geometry & "| " & strErrorMarkerMessage)
                        Else 'dblMeasuredMCT >= dblMCT_Requirement_Error
                            ' In this branch the margin is measured from the warning limit, not
                            ' the error limit.
                            dblDistanceToError = dblMeasuredMCT - dblMCT_Requirement_Warning
                            strErrorMargin = FormatDouble(dblDistanceToError) & " " & DFMRuleSetUnits_Geometry
                            strErrorMarkerBody = "ShowNextError" & "| " & strLayerNumber & "| " & "Arrow" & "| " & strX1 & "| " & strY1 & "| " & strX2 & "| " & strY2 & "| "
                            strX1 &= " " & strVMEZUnits
                            strY1 &= " " & strVMEZUnits
                            strX2 &= " " & strVMEZUnits
                            strY2 &= " " & strVMEZUnits
                            strErrorMarkerMessage = "A minimum character thickness warning" & vbNewLine & "was found on layer " & Chr(34) & strLayerName & Chr(34) & " at" & vbNewLine & "(X1 = " & strX1 & ", Y1 = " & strY1 & ")" & vbNewLine & "(X2 = " & strX2 & ", Y2 = " & strY2 & ")" & vbNewLine & "MCT = " & strMCT
                            cstrWarnings.Add(strErrorMarkerBody & strErrorMarkerMessage)
                            cstrLabelDetails_Warnings.Add(strLayerNumber & "| " & strLayerName & "| " & strX1 & "| " & strY1 & "| " & strX2 & "| " & strY2 & "| " & strMCT & "| " & strErrorMargin & "| " & strMCT_Requirement_Warning & " " & DFMRuleSetUnits_Geometry & "| " & strErrorMarkerMessage)
                        End If
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Error While Trying to Determine MCT Error Margin", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            Next
            ' Errors are copied before warnings into both the marker and label lists, which keeps
            ' their positions aligned and lets ShowNextError treat the first ErrorQty positions as
            ' errors.
            For Each strMarker As String In cstrErrors
                cstrErrorMarkers.Add(strMarker)
            Next
            For Each strMarker As String In cstrWarnings
                cstrErrorMarkers.Add(strMarker)
            Next
            For Each strLabel As String In cstrLabelDetails_Errors
                cstrLabelDetails.Add(strLabel)
            Next
            For Each strLabel As String In cstrLabelDetails_Warnings
                cstrLabelDetails.Add(strLabel)
            Next
        End If
        ' Hands the counts and lists to the inherited members that the rest of the form reads.
        ErrorQty = cstrErrors.Count
        WarningQty = cstrWarnings.Count
        ErrorMarkers = cstrErrorMarkers
        LabelDetails = cstrLabelDetails
    End Sub

    ''' <summary>
    ''' In Auto mode with this step not the stop point and StopOnSilkScreenWarnings "No", it writes
    ''' the markers, reports the counts, deletes the marker file, enables Next, may ask to advance,
    ''' and returns early. Every other case falls through to the interactive display below.
    ''' </summary>
    Private Sub EvaluateResults()
        If AutoOrManual = "Auto" Then
            ' Derives the step title from the control name, e.g.
            ' "CMST_Minimum_Character_Thickness" becomes "Minimum Character Thickness", and
            ' compares it with the stop point.
            If StopAfter = Me.Name.Substring(5).Replace("_"c, " "c) Then
                'StopPoint is this step. Stop here for review. Don't proceed to next step.
            Else
                Select Case StopOnSilkScreenWarnings
                    Case "Yes"
                        'StopPoint has been chosen by the User via status.xml = Yes. Stop here for review. Don't proceed to next step.
                    Case "No" 'StopPoint is after this step. Keep on going.
                        If cstrErrors.Count + cstrWarnings.Count <> 0 Then
                            CreateErrorMarkerCollection()
                            ' Indexes 0 to Count - 1 pass every marker to the file.
                            CreateErrorMarkerFile(cstrErrorMarkers, 0, cstrErrorMarkers.Count - 1, m_strMarkerFileName)
                            SetEZPCBQuoteProperty("ErrorCount", ErrorQty.ToString)
                            SetEZPCBQuoteProperty("WarningCount", WarningQty.ToString)
                        End If
                        DFMStatus = DetermineDFMStatus()
                        If System.IO.File.Exists(m_strMarkerFileName) Then
                            Try
                                System.IO.File.Delete(m_strMarkerFileName)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                            End Try
                        End If
                        SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
                        If StopAfter <> DFMTitle Then SetEZPCBQuoteProperty("Advance", "True")
                        Return
                    Case Else
                        ' An unexpected setting shows the message and then falls through to the
                        ' interactive display.
                        MessageBox.Show("Additional cases need to be handled in CMST_Minimum_Character_Thickness.vb; EvaluateResults;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Select
            End If
        End If

        If cstrErrors.Count + cstrWarnings.Count <> 0 Then
            CreateErrorMarkerCollection()
            CreateErrorMarkerFile(cstrErrorMarkers, 0, cstrErrorMarkers.Count - 1, m_strMarkerFileName)
            WF_DFMResults("No", "ShowErrors, True, " & m_strMarkerFileName)
            ' Setting the counter to 0 makes the following ShowNextError show the first finding,
            ' which is an error whenever any exist.
            intErrorNumber = 0
            ShowNextError()
        Else
            ' With no findings the labels show "N/A" and the detail list is emptied, so
            ' DetermineDFMStatus reports OK.
            If cstrLabelDetails.Count <> 0 Then cstrLabelDetails.Clear()
            lblRemainingErrors.Text = "No Errors or Warnings"
            lblLayerName.Text = "N/A"
            lblX1.Text = "N/A"
            lblX2.Text = "N/A"
            lblY1.Text = "N/A"
            lblY2.Text = "N/A"
            lblMCT.Text = "N/A"
            lblErrorMargin.Text = "N/A"
        End If
        ' Status is OK only when there are no findings. In that case markers are hidden, Next is
        ' enabled, and Auto mode may advance.
        DFMStatus = DetermineDFMStatus()
        If DFMStatus = "OK" Then
            If System.IO.File.Exists(m_strMarkerFileName) Then
                Try
                    System.IO.File.Delete(m_strMarkerFileName)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            End If
            WF_DFMResults("No", "ShowErrors, False")
            SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
            If AutoOrManual = "Auto" Then
                If StopAfter <> DFMTitle Then
                    SetEZPCBQuoteProperty("Advance", "True")
                End If
            End If
        Else
            ' With findings, Next is enabled only when StopOnSilkScreenWarnings is "No"; otherwise
            ' the user has to review first.
            If StopOnSilkScreenWarnings = "No" Then SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        End If
        ' The host's counts come from the finding lists as they stand after this evaluation.
        SetEZPCBQuoteProperty("ErrorCount", cstrErrors.Count.ToString)
        SetEZPCBQuoteProperty("WarningCount", cstrWarnings.Count.ToString)
    End Sub

    ''' <summary>
    ''' Returns "Warning" whenever any finding exists, errors included, and "OK" otherwise. A side's
    ''' icon is set to image 2 only when a finding's layer name is exactly "TopSilkScreen" or
    ''' "BottomSilkScreen"; otherwise it stays at image 0.
    ''' </summary>
    Public Overrides Function DetermineDFMStatus() As String
        DetermineDFMStatus = "OK"
        lblStatusTop.ImageIndex = 0
        lblStatusBottom.ImageIndex = 0
        If cstrLabelDetails.Count <> 0 Then
            DetermineDFMStatus = "Warning"
            For Each strNext In cstrLabelDetails
                'strNext = strLayerNumber|strLayerName|strX1|strY1|strX2|strY2|strMCT|strErrorMargin|strMCT_Requirement|strErrorMarkerMessage
                astrNextParts = strNext.Split("|"c)
                strLayerName = astrNextParts(1).Trim
                Select Case strLayerName
                    Case "TopSilkScreen"
                        lblStatusTop.ImageIndex = 2
                    Case "BottomSilkScreen"
                        lblStatusBottom.ImageIndex = 2
                    Case Else
                End Select
            Next
        End If
    End Function

    ''' <summary>
    ''' Fixed six decimals with the current culture, e.g. -0.0015 becomes "-0.001500".
    ''' </summary>
    Private Function FormatDouble(ByVal dblValueToFormat As Double) As String
        Return Format(dblValueToFormat, "##0.000000")
    End Function

    ''' <summary>
    ''' For "2LayerWithoutMask" the XML is not read, so the colour fields keep their current values
    ''' ("None" on a fresh instance) and the matching rows are hidden.
    ''' </summary>
    Private Sub SetControls(ByVal strSelectedSpec As String)
        Select Case strSelectedSpec
            Case "2LayerWithoutMask"
            Case Else
                Dim xdoc As New Xml.XmlDocument
                xdoc = GetXMLDocument(XMZFormName)
                Dim node As Xml.XmlNode = XMLReportFile.GetXMLNode(xdoc, "DFMRules, General_PCB_Info")
                If Not node Is xdoc.DocumentElement Then
                    If node.HasChildNodes Then
                        For Each childnode As System.Xml.XmlNode In node.ChildNodes
                            If childnode.Name = "SilkScreenColorTop" Then strSilkScreenColorTop = childnode.InnerText
                            If childnode.Name = "SilkScreenColorBottom" Then strSilkScreenColorBottom = childnode.InnerText
                        Next
                    End If
                End If

        End Select

        ' Both rows are shown first and then hidden per side, so a side that regains a colour on a
        ' later call becomes visible again.
        lblTopLayer.Show()
        lblStatusTop.Show()
        lblBottomLayer.Show()
        lblStatusBottom.Show()

        If strSilkScreenColorTop = "None" Then
            lblTopLayer.Hide()
            lblStatusTop.Hide()
        End If
        If strSilkScreenColorBottom = "None" Then
            lblBottomLayer.Hide()
            lblStatusBottom.Hide()
        End If
    End Sub
    ''' <summary>
    ''' Each setting is expected as a number, a space and a unit, e.g. "0.15 mm" gives "0.15". A
    ''' setting with no space makes Substring throw before the Try is reached.
    ''' </summary>
    Private Sub AssignDFMParameters()
        strMCT_Requirement_Error = MinimumCharacterThickness_Error.Substring(0, MinimumCharacterThickness_Error.IndexOf(" "c)).Trim
        strMCT_Requirement_Warning = MinimumCharacterThickness_Warning.Substring(0, MinimumCharacterThickness_Warning.IndexOf(" "c)).Trim
        Try
            ' The numbers are parsed with the rule-set culture and copied to the tool-unit fields,
            ' then converted by ConvertNumber only when strVMEZUnits differs from the rule-set
            ' geometry units.
            dblMCT_Requirement_Error = c2dbl(strMCT_Requirement_Error, m_DFMRuleSetCulture)
            dblMCT_Requirement_Warning = c2dbl(strMCT_Requirement_Warning, m_DFMRuleSetCulture)
            dblMCT_Requirement_Error_VMEZ = dblMCT_Requirement_Error
            dblMCT_Requirement_Warning_VMEZ = dblMCT_Requirement_Warning
            If strVMEZUnits <> DFMRuleSetUnits_Geometry Then
                dblMCT_Requirement_Error_VMEZ = ConvertNumber(dblMCT_Requirement_Error, DFMRuleSetUnits_Geometry, strVMEZUnits)
                dblMCT_Requirement_Warning_VMEZ = ConvertNumber(dblMCT_Requirement_Warning, DFMRuleSetUnits_Geometry, strVMEZUnits)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        ' "#####0.0#####" keeps at least one decimal, e.g. 5 becomes "5.0" and 0.15 stays "0.15".
        strMCT_Requirement_Error_VMEZ = dblMCT_Requirement_Error_VMEZ.ToString("#####0.0#####", ciUS)
        strMCT_Requirement_Warning_VMEZ = dblMCT_Requirement_Warning_VMEZ.ToString("#####0.0#####", ciUS)
        ' The requirement label lists only the warning rule when the error limit is 0, and both
        ' rules otherwise.
        If dblMCT_Requirement_Error = 0 Then
            lblMCT_Requirement.Text = "MCT < " & MinimumCharacterThickness_Warning & " -> Warnings"
        Else
            lblMCT_Requirement.Text = "MCT < " & MinimumCharacterThickness_Error & " -> Errors" & vbNewLine & vbNewLine & "MCT < " & MinimumCharacterThickness_Warning & " -> Warnings"
        End If
    End Sub
    ''' <summary>
    ''' Returns three strings in this order: status, error count, warning count. When the control is
    ''' skipped, the counts are returned as they stand and no check is run.
    ''' </summary>
    Public Overrides Function RunDFMReview() As System.Collections.ObjectModel.Collection(Of String)
        RunDFMReview = New ObjectModel.Collection(Of String)
        If ControlShouldBeSkipped() = True Then
            DFMStatus = "OK"
            RunDFMReview.Add(DFMStatus)
            RunDFMReview.Add(ErrorQty.ToString)
            RunDFMReview.Add(WarningQty.ToString)
            Return RunDFMReview
        End If
        Me.Cursor = Cursors.WaitCursor
        PerformCheck()
        Me.Cursor = Cursors.Arrow
        RunDFMReview.Add(DFMStatus)
        RunDFMReview.Add(ErrorQty.ToString)
        RunDFMReview.Add(WarningQty.ToString)
        Return RunDFMReview
    End Function

    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)

    End Sub

End Class
