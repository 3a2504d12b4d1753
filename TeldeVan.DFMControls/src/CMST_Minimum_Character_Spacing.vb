Imports System.Collections.ObjectModel
Imports System.Threading
Imports System.Linq

''' <summary>
''' Panel for the minimum character spacing check on the top and bottom silkscreen layers. Each
''' finding is kept as three parallel entries: a marker string, a label detail string and a count.
''' Errors are listed before warnings, so position n means the same finding in cstrErrorMarkers and
''' in cstrLabelDetails.
''' </summary>
Public Class CMST_Minimum_Character_Spacing
    ''' <summary>
    ''' Guards the one-time setup in LoadDFMControlFromFormReport, so the click handlers are
    ''' attached only once.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False
    Private cstrLayerNames As New Collection(Of String)
    Private intErrorNumber As Integer = 0
    Private cstrErrorMarkers As New Collection(Of String)
    Private strErrorMarkerBody As String = ""
    Private strErrorMarkerMessage As String = ""
    Private cstrLabelDetails As New Collection(Of String)
    Private cstrLabelDetails_Errors As New Collection(Of String)
    Private cstrLabelDetails_Warnings As New Collection(Of String)
    Private cstrDFMResults As New Collection(Of String)
    Private cstrErrors As New Collection(Of String)
    Private cstrWarnings As New Collection(Of String)
    Private strErrorOrWarning As String = ""
    Private strLayerNumber As String = ""
    Private strLayerName As String = ""
    Private strX1 As String = ""
    Private strY1 As String = ""
    Private strX2 As String = ""
    Private strY2 As String = ""
    Private strMCS As String = ""
    Private strErrorMargin As String = ""
    Private strMCS_Requirement_Error As String = ""
    Private strMCS_Requirement_Warning As String = ""
    Private dblMCS_Requirement_Error As Double = 0
    Private dblMCS_Requirement_Warning As Double = 0
    Private strMCS_Requirement_Error_VMEZ As String = ""
    Private strMCS_Requirement_Warning_VMEZ As String = ""
    Private dblMCS_Requirement_Error_VMEZ As Double = 0
    Private dblMCS_Requirement_Warning_VMEZ As Double = 0
    Private intStartIndex As Integer = 0
    Private intEndIndex As Integer = 0
    Private strErrorsOrWarningsOrBoth As String = ""
    ''' <summary>
    ''' "None" means that side has no silkscreen. These values stay "None" until the
    ''' General_PCB_Info node supplies a colour.
    ''' </summary>
    Private strSilkScreenColorTop As String = "None"
    Private strSilkScreenColorBottom As String = "None"
    Private Sub AddEventHandlers()
        AddHandler btnReCheck.Click, AddressOf btnButton_Click
        AddHandler btnShowNext.Click, AddressOf btnButton_Click
    End Sub
    ''' <summary>
    ''' Dispatches on the control Name, so renaming either button in the designer silently
    ''' disconnects it.
    ''' </summary>
    Private Sub btnButton_Click(sender As Object, ea As EventArgs)
        'Which button was clicked ?
        Dim btnSender As Button = CType(sender, Button)
        Select Case btnSender.Name
            Case "btnReCheck"
                'Re-evaluate the current layer because the user manually fixed something on this layer and wants to see if it is now out of spec.
                PerformCheck()

            Case "btnShowNext"
                'Show the next label marker
                ShowNextError()
        End Select
    End Sub
    ''' <summary>
    ''' Skips the step when neither side has silkscreen. It reports OK, enables Next and advances in
    ''' Auto mode unless this step is the StopAfter step.
    ''' </summary>
    Public Overrides Function ControlShouldBeSkipped() As Boolean
        Dim xmlEZPCBQuoteInfoDocument As New Xml.XmlDocument
        xmlEZPCBQuoteInfoDocument = GetXMLDocument(XMZFormName)

        'Based on the Top and Bottom silk screen status we need to determine whether we should skip this test.
        'General_PCB_Info, SilkScreenColorTop
        Dim xnParent As Xml.XmlNode = XMLReportFile.GetXMLNode(xmlEZPCBQuoteInfoDocument, "DFMRules, General_PCB_Info")
        ' A lookup result equal to DocumentElement is treated as not found. The colour fields then
        ' keep whatever values they already held.
        If Not xnParent Is xmlEZPCBQuoteInfoDocument.DocumentElement Then
            If xnParent.HasChildNodes Then
                For Each Child As Xml.XmlNode In xnParent.ChildNodes
                    If Child.Name = "SilkScreenColorTop" Then
                        strSilkScreenColorTop = Child.InnerText
                    End If

                    If Child.Name = "SilkScreenColorBottom" Then
                        strSilkScreenColorBottom = Child.InnerText
                    End If
                Next Child
            End If
        End If

        ' Both sides must be "None" to skip. A single coloured side runs the check.
        If strSilkScreenColorTop = "None" And strSilkScreenColorBottom = "None" Then
            'We should skip this test because both silk screen settings are "None".
            DFMStatus = "OK"

            'Finally if the Auto process is activated then set FormData and advance to the next routine.
            SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")

            If AutoOrManual = "Auto" Then
                If Not StopAfter = DFMTitle Then
                    SetEZPCBQuoteProperty("Advance", "True")
                End If
            End If

            blnControlShouldBeSkipped = True
        Else
            blnControlShouldBeSkipped = False
        End If

        Return blnControlShouldBeSkipped
    End Function
    Private Sub SCQT_Minimum_Character_Spacing_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        'Called one time when the user clicks on CoolDFM for some DFM session for the given Panel file.
    End Sub
    ''' <summary>
    ''' Handlers and layer labels are set up on the first load only. The Back and Float buttons are
    ''' re-enabled on every load.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(strControlText As String)
        'What layers will we test.
        If blnMeLoadedAlready = False Then
            AddEventHandlers()
            Dim strSelectedSpec = GetSelectedSpec()
            SetControls(strSelectedSpec)
            blnMeLoadedAlready = True
        End If

        'Enable Back Button
        SetEZPCBQuoteProperty("BackButtonStatus", "Enabled")

        'Start the EZ-PCB-Q timer.
        SetEZPCBQuoteProperty("FloatButtonStatus", "Enabled")
    End Sub
    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)
        'Capture the FormData for following step usage.
        AutoOrManual = strAutoOrManual
        StopAfter = strStopAfter
        DFMTitle = strDFMTitle

        'What layers will we test.
        PerformCheck()
    End Sub
    ''' <summary>
    ''' Runs one full check. Counters are reset first, so a ReCheck never adds to the previous
    ''' counts.
    ''' </summary>
    Private Sub PerformCheck()
        'Init the counters.
        ErrorQty = 0
        WarningQty = 0

        'Wipe out any previous error displays from previous DFM Steps (Back Button).
        WF_DFMResults("No", "SetLayerVisibility, On, All")

        'Get the layer names of F10 layers.
        WF_DFMResults("", "GetF10LayerNames")

        'Get the current Units of SolidVia.
        WF_DFMResults("", "GetUnits")
        ' Must follow GetUnits, because the requirement conversion compares against strVMEZUnits,
        ' which the GetUnits reply sets. DetermineLayersToTest likewise uses cstrLayerNames from
        ' the GetF10LayerNames reply.
        AssignDFMParameters()

        'Determine Layers To Test
        Dim strLayersToTest As String = ""
        strLayersToTest = DetermineLayersToTest()

        '(6) Commands | A.k.a Procedure - What do you want VMEZ-Q to do ?

        'Are there silkscreen layers to test ? 
        If Not strLayersToTest = "None" Then

            'Yes--Then tell VMEZ-Q which layers to test it on.
            'Find the Minimum Character Spacing Errors
            '(1) Command - Find Minimum Character Spacing Errors
            '(2) Parameters --> (a) Minimum Character Spacing Error MCS_Error, Value
            '                   (b) Minimum Character Spacing Warning MCS_Warning, Value
            '           (OR) --> There is only one parameter; MCS_Warning, when MCS_Error = 0
            '                   (b) Minimum Character Spacing Warning MS_Warning, Value
            '(3) Layers to apply the check to (CSV). 
            Dim dblMCS_Requirement_Warning_Half As Double = 0
            Dim strMCS_Requirement_Warning_Half As String = ""

            ' An error requirement of 0 means only a warning rule exists. Half the warning value
            ' is then sent as the lower limit. Example: warning 0.2 gives "MinimumSpacing, 0.100,
            ' 0.2, 3, 8".
            If dblMCS_Requirement_Error = 0 Then
                dblMCS_Requirement_Warning_Half = 0.5 * dblMCS_Requirement_Warning_VMEZ
                ' Numbers in the command are formatted with ciUS, while the rule text is parsed
                ' with m_DFMRuleSetCulture. This keeps command text independent of the rule set's
                ' decimal separator, such as "0,20".
                strMCS_Requirement_Warning_Half = dblMCS_Requirement_Warning_Half.ToString("##0.000###", ciUS)
                WF_DFMResults("", "MinimumSpacing, " & strMCS_Requirement_Warning_Half & ", " & strMCS_Requirement_Warning_VMEZ & ", " & strLayersToTest)
            Else
                'Because we have both a Warning and an Error requirement check, we need to test for the warning at the error level also.
                'Doing so will require two calls in increasing order should an error be found.
                strMCS_Requirement_Error_VMEZ = dblMCS_Requirement_Error_VMEZ.ToString("##0.000###", ciUS)
                WF_DFMResults("", "MinimumSpacing, " & strMCS_Requirement_Error_VMEZ & ", " & strMCS_Requirement_Warning_VMEZ & ", " & strLayersToTest)
            End If
        Else
            'No--There are no silkscreen layers that contain teardrops and/or numbers and/or letters.
            'Error and Warning: (1) You want the test to exist in the control panel, yet you said NO to SilkScreen containing teardrops and/or alpha numerics.
            '(2) It is possible that you used Valor to add teardrops to SilkScreen layers.
            DFMStatus = "OK"
            lblRemainingErrors.Text = "No Silkscreen To Check"
            lblLayerName.Text = "N/A"
            lblX1.Text = "N/A"
            lblX2.Text = "N/A"
            lblY1.Text = "N/A"
            lblY2.Text = "N/A"
            lblMCS.Text = "N/A"
            lblErrorMargin.Text = "N/A"

            SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
            If AutoOrManual = "Auto" Then
                If Not StopAfter = DFMTitle Then
                    SetEZPCBQuoteProperty("Advance", "True")
                End If
            End If

            'Setting error and warning count to zero always, because there could exist errors or warnings on other silk screen layers-but not the four (code 9999) targeted ones.
            SetEZPCBQuoteProperty("ErrorCount", "0")
            SetEZPCBQuoteProperty("WarningCount", "0")

            WF_DFMResults("No", "ShowErrors, False")
        End If

        'Peform the Asychronous Response to VMEZ-Q for the DoFunctions(XMLDispatcher thread) command with DFM EventArgument of quote: " "
        'Normally there are conditions that cause this to be Asynch = No, but VMEZ-Q may missed
        'some when it does the file scanning.  So this code is to help message passing robustness.
        WF_DFMResults("Yes", "")
    End Sub
    ''' <summary>
    ''' Builds the CSV of layer numbers, top layer first. Example: top 3 and bottom 8 give "3, 8".
    ''' </summary>
    Private Function DetermineLayersToTest() As String
        Dim strLayersToTest As String = ""
        'Returns Layer numbers on which we perform the MinSpacing check.
        If Not strSilkScreenColorTop = "None" Then
            strLayerNumber = GetLayerNumberOf("TopSilkScreen", cstrLayerNames)
            'This variable will define what layers we want to test.
            strLayersToTest = strLayerNumber
        Else
            'None tested
        End If

        If Not strSilkScreenColorBottom = "None" Then
            strLayerNumber = GetLayerNumberOf("BottomSilkScreen", cstrLayerNames)
            'This variable will define what layers we want to test.
            strLayersToTest = If(strLayersToTest = "", strLayerNumber, strLayersToTest & ", " & strLayerNumber)
        Else
            'None tested
        End If

        'Return the layers to test.
        Return strLayersToTest
    End Function
    ''' <summary>
    ''' Steps to the next finding and wraps around. With 3 warnings, successive calls show 1, 2, 3,
    ''' 1. With no entry in cstrLabelDetails it does nothing.
    ''' </summary>
    Private Sub ShowNextError()
        Dim strLabelDetails As String = ""

        'Called if you click the Next button and there were more markers to show or on the first call to the next sub (ReCheck).
        'Get the error details, one-by-one for the next error.
        intStartIndex = 1
        intEndIndex = cstrLabelDetails.Count
        If intEndIndex = 0 Then Exit Sub
        If intErrorNumber < intEndIndex Then
            intErrorNumber += 1
        Else
            intErrorNumber = intStartIndex
        End If

        'Get the label info.
        'Index is zero based and counter will start with one not zero.
        strLabelDetails = cstrLabelDetails(intErrorNumber - 1)

        ' Field order: 0 layer number, 1 layer name, 2 to 5 coordinates with units, 6 MCS, 7 error
        ' margin. Fields 8 and 9 (requirement and message) are not displayed here.
        Dim astrLabelData() As String = strLabelDetails.Split("|"c)
        strLayerNumber = astrLabelData(0).Trim
        strLayerName = astrLabelData(1).Trim
        strX1 = astrLabelData(2).Trim
        strY1 = astrLabelData(3).Trim
        strX2 = astrLabelData(4).Trim
        strY2 = astrLabelData(5).Trim
        strMCS = astrLabelData(6).Trim
        strErrorMargin = astrLabelData(7).Trim

        lblLayerName.Text = strLayerName
        lblX1.Text = strX1
        lblY1.Text = strY1
        lblX2.Text = strX2
        lblY2.Text = strY2
        lblMCS.Text = strMCS
        lblErrorMargin.Text = strErrorMargin
        If intErrorNumber <= ErrorQty Then
            lblRemainingErrors.Text = intErrorNumber & " of " & ErrorQty.ToString & " Errors"
        Else
            lblRemainingErrors.Text = (intErrorNumber - ErrorQty) & " of " & WarningQty.ToString & " Warnings"
        End If

        'Draw the marker for the given error count.
        ShowError(cstrErrorMarkers, intErrorNumber)
    End Sub
    ''' <summary>
    ''' The command is the text before the first comma of the event argument, or the whole argument
    ''' when it has no comma.
    ''' </summary>
    Public Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)
        Dim strCommand As String = ""
        Dim astrData() As String
        'Get the event argumnent. Two types : 
        'GetF10LayerNames,...
        If Not (DoDFM_EventArgument.IndexOf(","c) = -1) Then
            astrData = DoDFM_EventArgument.Split(","c)
            strCommand = astrData(0).Trim
        Else
            strCommand = DoDFM_EventArgument
        End If

        Select Case strCommand
            Case "GetF10LayerNames"
                If Not cstrLayerNames.Count = 0 Then cstrLayerNames.Clear()
                cstrLayerNames = ReadDFMResultsFile(strReturnedFromVMEZQ)

            Case "GetUnits"
                Dim cstrReturnedData As New Collection(Of String)
                cstrReturnedData = ReadDFMResultsFile(strReturnedFromVMEZQ)
                strVMEZUnits = cstrReturnedData(0).Trim
                ' "inch" is normalised to "in", the spelling the unit Select cases and the rule
                ' set comparisons use.
                Select Case strVMEZUnits
                    'mm, mil, inch, in, cm.
                    Case "inch"
                        strVMEZUnits = "in"
                    Case Else
                        'Do nothing
                End Select

            Case "MinimumSpacing"
                'The data will be a collection of comma delimited strings with the following content:
                '(1) SolidVia Command MinimumSpacing
                '(2) LayerNumber
                '(3) x1
                '(4) y1
                '(5) x2
                '(6) y2
                '"C:\VMEZQ\VMEZQ.TXT" containing data:
                'MinimumSpacing,1,5.1,-6.2,8,-9
                If Not cstrDFMResults.Count = 0 Then cstrDFMResults.Clear()
                ' CreateErrorMarkerCollection must run before EvaluateResults, which reads
                ' cstrWarnings and cstrLabelDetails.
                cstrDFMResults = ReadDFMResultsFile(strReturnedFromVMEZQ)

                'Now create a data collection for requirement results.
                'Define strErrorMarkerBody and strErrorMarkerMessage.
                CreateErrorMarkerCollection()

                'Next evaluate the results and specified requirements.
                EvaluateResults()

            Case "ShowErrors"
                'The data will be a collection of comma delimited strings with the following content:
                '(1) SolidVia Command - ShowErrors, True
                WF_DFMResults("Yes", "")
        End Select
    End Sub
    ''' <summary>
    ''' Rebuilds all finding collections from cstrDFMResults. Calling it again on the same results
    ''' gives the same collections.
    ''' </summary>
    Friend Overrides Sub CreateErrorMarkerCollection()
        'Performed in the Sub ProcessDFMResults for the Case "MinimumSpacing"
        If Not cstrErrorMarkers.Count = 0 Then cstrErrorMarkers.Clear()
        If Not cstrLabelDetails.Count = 0 Then cstrLabelDetails.Clear()
        If Not cstrLabelDetails_Errors.Count = 0 Then cstrLabelDetails_Errors.Clear()
        If Not cstrLabelDetails_Warnings.Count = 0 Then cstrLabelDetails_Warnings.Clear()
        If Not cstrErrors.Count = 0 Then cstrErrors.Clear()
        If Not cstrWarnings.Count = 0 Then cstrWarnings.Clear()

        If Not cstrDFMResults.Count = 0 Then
            'Create the error marker body and message lines and place them a collection.
            'Example of a returned line: MinimumSpacing,3,29.7658,15.1156,29.3799,15.4533
            'ErrorMargin = MCS - MCS requirement value. This value is negative.

            For Each strNext In cstrDFMResults
                'Values from VMEZ-Q are in strVMEZUnits.
                astrNextParts = strNext.Split(","c)
                ' Indexing happens outside the Try, so a line with fewer than six comma fields
                ' throws out of this method.
                strLayerNumber = astrNextParts(1).Trim
                'Convert the LayerNumber to LayerName.
                strLayerName = GetLayerNameOf(strLayerNumber, cstrLayerNames)
                strX1 = astrNextParts(2).Trim
                strY1 = astrNextParts(3).Trim
                strX2 = astrNextParts(4).Trim
                strY2 = astrNextParts(5).Trim

                Dim dblMCS As Double = 0
                Dim dblErrorMargin As Double = 0
                Dim dblX1 As Double = 0
                Dim dblY1 As Double = 0
                Dim dblX2 As Double = 0
                Dim dblY2 As Double = 0
                Try
                    dblX1 = c2dbl(strX1, ciUS)
                    dblY1 = c2dbl(strY1, ciUS)
                    dblX2 = c2dbl(strX2, ciUS)
                    dblY2 = c2dbl(strY2, ciUS)

                    'Convert the MCS from strVMEZUnits unit to the strRuleSetUnits
                    dblMCS = Math.Sqrt((dblX2 - dblX1) ^ 2 + (dblY2 - dblY1) ^ 2)
                    If Not strVMEZUnits = DFMRuleSetUnits_Geometry Then
                        dblMCS = ConvertNumber(dblMCS, strVMEZUnits, DFMRuleSetUnits_Geometry)
                    End If

                    ' Rounding happens before the limit comparison. Example: 0.0996 mm rounds to
                    ' 0.10 and is then not below a 0.10 error limit.
                    Select Case DFMRuleSetUnits_Geometry
                        'mm, mil, inch, in, cm
                        Case "in"
                            'Round it
                            dblMCS = Math.Round(dblMCS, 4)
                        Case "mil"
                            'Round it
                            dblMCS = Math.Round(dblMCS, 1)
                        Case "cm"
                            'Round it
                            dblMCS = Math.Round(dblMCS, 3)
                        Case "mm"
                            'Round it
                            dblMCS = Math.Round(dblMCS, 2)
                        ' An unlisted unit shows the message and keeps the unrounded MCS.
                        Case Else
                            MessageBox.Show("Additional cases need to be handled in CMST_Minimum_Character_Thickness; CreateErrorMarkerCollection", "Alert to Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Select
                    strMCS = FormatDouble(dblMCS) & " " & DFMRuleSetUnits_Geometry

                    If dblMCS_Requirement_Error = 0 Then
                        'Warning - the MCS compared to the warning requirement.
                        dblErrorMargin = dblMCS - dblMCS_Requirement_Warning
                        strErrorMargin = FormatDouble(dblErrorMargin) & " " & DFMRuleSetUnits_Geometry
                        ' The marker body is built before the unit text is appended, so it carries
                        ' bare coordinates. The message and label details carry them with units.
                        strErrorMarkerBody = "ShowNextError| " & strLayerNumber & "| " & "Arrow| " & strX1 & "| " & strY1 & "| " & strX2 & "| " & strY2 & "| "
                        strX1 = strX1 & " " & strVMEZUnits
                        strY1 = strY1 & " " & strVMEZUnits
                        strX2 = strX2 & " " & strVMEZUnits
                        strY2 = strY2 & " " & strVMEZUnits
                        strErrorMarkerMessage = "A minimum character spacing warning" & vbCrLf & _
                            "was found on layer """ & strLayerName & """ at" & vbCrLf & _
                            "(X1 = " & strX1 & ", Y1 = " & strY1 & ")" & vbCrLf & _
                            "(X2 = " & strX2 & ", Y2 = " & strY2 & ")" & vbCrLf & _
                            "MCS = " & strMCS
                        cstrWarnings.Add(strErrorMarkerBody & strErrorMarkerMessage)
                        cstrLabelDetails_Warnings.Add(strLayerNumber & "| " & strLayerName & "| " & strX1 & "| " & strY1 & "| " & strX2 & "| " & strY2 & "| " & strMCS & "| " & strErrorMargin & "| " & strMCS_Requirement_Warning & " " & DFMRuleSetUnits_Geometry & "| " & strErrorMarkerMessage)
                    Else
                        'Note: You have to test the error first, skipping the warning if there is an error because the error requirement is normally less than the warning.
                        If dblMCS < dblMCS_Requirement_Error Then
                            'error
                            dblErrorMargin = dblMCS - dblMCS_Requirement_Error
                            strErrorMargin = FormatDouble(dblErrorMargin) & " " & DFMRuleSetUnits_Geometry
                            strErrorMarkerBody = "ShowNextError| " & strLayerNumber & "| " & "Arrow| " & strX1 & "| " & strY1 & "| " & strX2 & "| " & strY2 & "| "
                            strX1 = strX1 & " " & strVMEZUnits
                            strY1 = strY1 & " " & strVMEZUnits
                            strX2 = strX2 & " " & strVMEZUnits
                            strY2 = strY2 & " " & strVMEZUnits
                            strErrorMarkerMessage = "A minimum character spacing error" & vbCrLf & _
                                "was found on layer """ & strLayerName & """ at" & vbCrLf & _
                                "(X1 = " & strX1 & ", Y1 = " & strY1 & ")" & vbCrLf & _
                                "(X2 = " & strX2 & ", Y2 = " & strY2 & ")" & vbCrLf & _
                                "MCS = " & strMCS
                            cstrErrors.Add(strErrorMarkerBody & strErrorMarkerMessage)
                            cstrLabelDetails_Errors.Add(strLayerNumber & "| " & strLayerName & "| " & strX1 & "| " & strY1 & "| " & strX2 & "| " & strY2 & "| " & strMCS & "| " & strErrorMargin & "| " & strMCS_Requirement_Error & " " & DFMRuleSetUnits_Geometry & "| " & strErrorMarkerMessage)
                        Else
                            'Warning - the MCS compared to the warning requirement.
                            dblErrorMargin = dblMCS - dblMCS_Requirement_Warning
                            strErrorMargin = FormatDouble(dblErrorMargin) & " " & DFMRuleSetUnits_Geometry
                            strErrorMarkerBody = "ShowNextError| " & strLayerNumber & "| " & "Arrow| " & strX1 & "| " & strY1 & "| " & strX2 & "| " & strY2 & "| "
                            strX1 = strX1 & " " & strVMEZUnits
                            strY1 = strY1 & " " & strVMEZUnits
                            strX2 = strX2 & " " & strVMEZUnits
                            strY2 = strY2 & " " & strVMEZUnits
                            strErrorMarkerMessage = "A minimum character spacing warning" & vbCrLf & _
                                "was found on layer """ & strLayerName & """ at" & vbCrLf & _
                                "(X1 = " & strX1 & ", Y1 = " & strY1 & ")" & vbCrLf & _
                                "(X2 = " & strX2 & ", Y2 = " & strY2 & ")" & vbCrLf & _
                                "MCS = " & strMCS
                            cstrWarnings.Add(strErrorMarkerBody & strErrorMarkerMessage)
                            cstrLabelDetails_Warnings.Add(strLayerNumber & "| " & strLayerName & "| " & strX1 & "| " & strY1 & "| " & strX2 & "| " & strY2 & "| " & strMCS & "| " & strErrorMargin & "| " & strMCS_Requirement_Warning & " " & DFMRuleSetUnits_Geometry & "| " & strErrorMarkerMessage)
                        End If
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Error While Trying to Determine MCS Error Margin", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            Next

            'Populate the global collections and warnings.
            For Each cstrMarker As String In cstrErrors
                cstrErrorMarkers.Add(cstrMarker)
            Next cstrMarker
            For Each cstrMarker As String In cstrWarnings
                cstrErrorMarkers.Add(cstrMarker)
            Next cstrMarker
            For Each cstrLabel As String In cstrLabelDetails_Errors
                cstrLabelDetails.Add(cstrLabel)
            Next cstrLabel
            For Each cstrLabel As String In cstrLabelDetails_Warnings
                cstrLabelDetails.Add(cstrLabel)
            Next cstrLabel
        Else
            'No errors or warnings to evaluate.
        End If

        'Populate the ReadOnly Counters - ErrorQty, WarningQty.
        ErrorQty = cstrErrors.Count
        WarningQty = cstrWarnings.Count

        'Populate the ReadOnly Collections - ErrorMarkers, LabelDetails
        ErrorMarkers = cstrErrorMarkers
        LabelDetails = cstrLabelDetails
    End Sub
    ''' <summary>
    ''' In Auto mode, "Yes" falls through to the manual display path. "No" writes the marker file,
    ''' reports counts, deletes the file, advances and exits.
    ''' </summary>
    Private Sub EvaluateResults()
        'if in auto mode StopOnSilkScreenWarnings has Yes or No.
        If AutoOrManual = "Auto" Then
            Select Case StopOnSilkScreenWarnings
                Case "Yes"
                    'Stop on the warnings: the markers are shown below as in manual mode.
                Case "No"
                    'The user might use the SolderMaskVerification form to edit silkscreen attributes, so we have to cover the don't stop on
                    'silkscreen layers selection for MCT.
                    If cstrLabelDetails.Count <> 0 Then
                        'Pass the markers to the calling form Marker listbox.             
                        CreateErrorMarkerCollection()
                        ' The file is written from the full merged list, so indices run from 0 to
                        ' cstrErrorMarkers.Count - 1.
                        CreateErrorMarkerFile(cstrErrorMarkers, 0, cstrErrorMarkers.Count - 1, m_strMarkerFileName)
                        SetEZPCBQuoteProperty("ErrorCount", ErrorQty.ToString)
                        SetEZPCBQuoteProperty("WarningCount", WarningQty.ToString)
                    End If

                    'Display the overall result.
                    DFMStatus = DetermineDFMStatus()

                    'We are done with the temporary error marker file so delete it.
                    If IO.File.Exists(m_strMarkerFileName) Then
                        Try
                            IO.File.Delete(m_strMarkerFileName)
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try
                    End If

                    SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
                    ' Already inside Auto mode, so only the StopAfter step prevents advancing.
                    If Not StopAfter = DFMTitle Then
                        SetEZPCBQuoteProperty("Advance", "True")
                    End If
                    Exit Sub
                Case Else
                    MessageBox.Show("Additional cases need to be handled in CMST_Minimum_Character_Spacing; EvaluateResults;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Select
        End If

        'if in Manual mode .
        If cstrLabelDetails.Count <> 0 Then

            'Pass the markers to the calling form Marker listbox and display the first marker.
            CreateErrorMarkerCollection()
            CreateErrorMarkerFile(cstrErrorMarkers, 0, cstrErrorMarkers.Count - 1, m_strMarkerFileName)

            'Show all Errors and Warning markers.
            WF_DFMResults("No", "ShowErrors, True, " & m_strMarkerFileName)
            'Manual way would only look for warnings.

            'Start showing markers from the first one.
            intErrorNumber = 0
            ShowNextError()
        Else
            'No errors and warnings
            If cstrLabelDetails.Count <> 0 Then cstrLabelDetails.Clear()
            lblRemainingErrors.Text = "No Errors or Warnings"
            lblLayerName.Text = "N/A"
            lblX1.Text = "N/A"
            lblX2.Text = "N/A"
            lblY1.Text = "N/A"
            lblY2.Text = "N/A"
            lblMCS.Text = "N/A"
            lblErrorMargin.Text = "N/A"
        End If

        'Initialize the status.
        DFMStatus = DetermineDFMStatus()

        'Set both the DFM StatusBox and set the EZPCBQuotes "formReport" thread for this DFM check status.
        If DFMStatus = "OK" Then
            ' An OK result needs no markers, so the temporary marker file is removed and markers
            ' are hidden.
            If System.IO.File.Exists(m_strMarkerFileName) Then
                Try
                    System.IO.File.Delete(m_strMarkerFileName)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            End If

            WF_DFMResults("No", "ShowErrors, False")
            SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")

            'Advance to the next DFM test if in auto mode.
            If AutoOrManual = "Auto" Then
                If Not StopAfter = DFMTitle Then
                    SetEZPCBQuoteProperty("Advance", "True")
                End If
            End If
        Else
            ' A non-OK result in manual mode leaves Next as it is, unless warnings are set not to
            ' stop the run.
            If StopOnSilkScreenWarnings = "No" Then
                SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
            End If
        End If

        'Update the final error and warning counts.
        SetEZPCBQuoteProperty("ErrorCount", cstrErrors.Count.ToString)
        SetEZPCBQuoteProperty("WarningCount", cstrWarnings.Count.ToString)
    End Sub
    ''' <summary>
    ''' Returns "Warning" whenever any label detail exists, error entries included. Otherwise it
    ''' returns "OK"; it never returns another value.
    ''' </summary>
    Public Overrides Function DetermineDFMStatus() As String
        Dim strStatus As String = "OK"

        'Adjust the image icons of the top and bottom silkscreen layer labels accordingly.
        lblStatusTop.ImageIndex = 0
        lblStatusBottom.ImageIndex = 0
        If cstrLabelDetails.Count <> 0 Then
            strStatus = "Warning"
            For Each strNext In cstrLabelDetails
                astrNextParts = strNext.Split("|"c)
                strLayerName = astrNextParts(1).Trim

                ' Layer names must be exactly "TopSilkScreen" or "BottomSilkScreen" to move an
                ' icon to index 2. Other names leave the icons unchanged.
                Select Case strLayerName
                    Case "TopSilkScreen"
                        lblStatusTop.ImageIndex = 2

                    Case "BottomSilkScreen"
                        lblStatusBottom.ImageIndex = 2

                End Select
            Next
        End If
        Return strStatus
    End Function
    Private Function FormatDouble(ByVal dblValueToFormat As Double) As String
        ' VB Format uses the current culture and up to six decimals. Example: -0.05 gives "-0.05",
        ' or "-0,05" under a comma culture.
        Return Format(dblValueToFormat, "##0.######")
    End Function
    Private Sub SetControls(ByVal strSelectedSpec As String)
        Select Case strSelectedSpec
            ' This spec reads no XML, so the colours keep their current values.
            Case "2LayerWithoutMask"
                'Nothing to read.
            Case Else
                'The silk screen settings need to be read from the XMZFormReport from General_PCB_Info.
                Dim xmlEZPCBQuoteInfoDocument As New Xml.XmlDocument
                xmlEZPCBQuoteInfoDocument = GetXMLDocument(XMZFormName)

                'Goto the General_PCB_Info nodes.
                'General_PCB_Info, SilkScreenColorTop
                Dim xnParent As Xml.XmlNode = XMLReportFile.GetXMLNode(xmlEZPCBQuoteInfoDocument, "DFMRules, General_PCB_Info")
                If Not xnParent Is xmlEZPCBQuoteInfoDocument.DocumentElement Then
                    If xnParent.HasChildNodes Then
                        For Each Child As Xml.XmlNode In xnParent.ChildNodes
                            If Child.Name = "SilkScreenColorTop" Then
                                strSilkScreenColorTop = Child.InnerText
                            End If

                            If Child.Name = "SilkScreenColorBottom" Then
                                strSilkScreenColorBottom = Child.InnerText
                            End If
                        Next Child
                    End If
                End If
        End Select

        'Show/hide the respective labels and status symbols.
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
    ''' Returns status, error count and warning count in that order. On the skip path the counts are
    ''' not reset and reflect the last run.
    ''' </summary>
    Public Overrides Function RunDFMReview() As Collection(Of String)
        'This collection will contain three elements (1) Current DFM Status, (2) Error Count, (3) Warning Count
        Dim cstrDFMSession As New Collection(Of String)

        If ControlShouldBeSkipped() = True Then
            DFMStatus = "OK"
            cstrDFMSession.Add(DFMStatus)
            cstrDFMSession.Add(ErrorQty.ToString)
            cstrDFMSession.Add(WarningQty.ToString)
            Return cstrDFMSession
        End If

        Me.Cursor = Cursors.WaitCursor
        PerformCheck()
        Me.Cursor = Cursors.Arrow

        cstrDFMSession.Add(DFMStatus)
        cstrDFMSession.Add(ErrorQty.ToString)
        cstrDFMSession.Add(WarningQty.ToString)
        Return cstrDFMSession
    End Function

    Public Overrides Sub UpdateFormReport(strFileName As String)

    End Sub
    Private Sub AssignDFMParameters()
        ' The rule text must hold a number, a space, then the unit, for example "0,20 mm". Without
        ' a space, Substring(0, -1) throws before the Try.
        strMCS_Requirement_Error = MinimumCharacterSpacing_Error.Substring(0, MinimumCharacterSpacing_Error.IndexOf(" "c)).Trim
        strMCS_Requirement_Warning = MinimumCharacterSpacing_Warning.Substring(0, MinimumCharacterSpacing_Warning.IndexOf(" "c)).Trim

        'Get the error and warning requirements values.
        Try
            dblMCS_Requirement_Error = c2dbl(strMCS_Requirement_Error, m_DFMRuleSetCulture)
            dblMCS_Requirement_Warning = c2dbl(strMCS_Requirement_Warning, m_DFMRuleSetCulture)

            ' Copies the rule values first, so no conversion is needed when the rule set and VMEZ
            ' units match.
            dblMCS_Requirement_Error_VMEZ = dblMCS_Requirement_Error
            dblMCS_Requirement_Warning_VMEZ = dblMCS_Requirement_Warning
            If Not strVMEZUnits = DFMRuleSetUnits_Geometry Then
                'Convert the rulesetunits to VMEZ units measurementValues.
                'ConvertNumber(original value, current value units, desired units)
                dblMCS_Requirement_Error_VMEZ = ConvertNumber(dblMCS_Requirement_Error, DFMRuleSetUnits_Geometry, strVMEZUnits)
                dblMCS_Requirement_Warning_VMEZ = ConvertNumber(dblMCS_Requirement_Warning, DFMRuleSetUnits_Geometry, strVMEZUnits)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        'Now you have the VMEZ units for both the error and warning requirements.
        strMCS_Requirement_Error_VMEZ = dblMCS_Requirement_Error_VMEZ.ToString("#####0.0#####", ciUS)
        strMCS_Requirement_Warning_VMEZ = dblMCS_Requirement_Warning_VMEZ.ToString("#####0.0#####", ciUS)

        'Load the range label text
        'Value for Increasing Order (Never decreasing order.)
        If dblMCS_Requirement_Error = 0 Then
            lblMCS_Requirement.Text = "MCS < " & MinimumCharacterSpacing_Warning & " -> Warnings"
        Else
            lblMCS_Requirement.Text = "MCS < " & MinimumCharacterSpacing_Error & " -> Errors" & vbCrLf & vbCrLf & "MCS < " & MinimumCharacterSpacing_Warning & " -> Warnings"
        End If
    End Sub
End Class
