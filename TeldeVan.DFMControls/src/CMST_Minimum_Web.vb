' Checks the solder-mask minimum web for one board-review step. It reads which solder-mask sides
' exist from the form report, then asks the viewer through WF_DFMResults for layer names, units
' and a MinimumSpacing run on the mask layers, and turns each returned warning into a marker and a
' label record. PerformCheck sends the requests and ProcessDFMResults handles the results,
' choosing by the first comma-separated word of the command, so layer names and units must be
' stored before spacing results are parsed. ShowNextError steps through the records, and
' RunDFMReview and UpdateFormReport report the counts back to the host.
Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Xml

Imports WebComm.FileTransfer
Imports WebComm.CommFuncs

Public Class CMST_Minimum_Web
    Inherits DFMUserControl

    'CMST_Minimum_Web checks that the minimum web of
    'SolderMask is at least its specified size.

    'The following methods are common to all DFMControls.
    'They should be called in the order shown below:
    '  1. LoadDFMControlFromFormReport
    '  2. StartDFMStep
    '  3. RunDFMReview
    '------------------------------------------------
    'ControlShouldBeSkipped
    'LoadDFMControlFromFormReport
    'StartDFMStep
    'RunDFMReview
    'DetermineDFMStatus   'This function should be called only by RunDFMReview.
    '------------------------------------------------

#Region "Declare Variables"


    Dim strSelectedSpec As String = ""
    ''' <summary>
    ''' Guards one-time setup in LoadDFMControlFromFormReport; without it a second load would
    ''' register the click handlers again and each click would run its action twice.
    ''' </summary>
    Dim blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' Filled from the GetF10LayerNames result and used by GetLayerNumberOf and GetLayerNameOf to
    ''' map between layer names and numbers, so it must be loaded before any layer lookup.
    ''' </summary>
    Dim cstrLayerNames As New System.Collections.ObjectModel.Collection(Of String)
    ''' <summary>
    ''' 1-based position of the warning now displayed by ShowNextError; 0 means none shown yet.
    ''' </summary>
    Dim intErrorNumber As Integer = 0
    ''' <summary>
    ''' One marker string per warning, in the same order as cstrWarnings, written to the marker file
    ''' and passed to ShowError.
    ''' </summary>
    Dim cstrErrorMarkers As New System.Collections.ObjectModel.Collection(Of String)
    Dim strErrorMarkerBody As String = ""
    Dim strErrorMarkerMessage As String = ""
    ''' <summary>
    ''' One pipe-separated record per warning, parallel to cstrErrorMarkers: layer number, layer
    ''' name, X1, Y1, X2, Y2, MW, error margin, requirement text and marker message. ShowNextError
    ''' reads parts 0 to 7 and DetermineDFMStatus reads part 1.
    ''' </summary>
    Dim cstrLabelDetails As New System.Collections.ObjectModel.Collection(Of String)
    ''' <summary>
    ''' Raw result lines of the last MinimumSpacing run; its count is the warning count.
    ''' </summary>
    Dim cstrWarnings As New System.Collections.ObjectModel.Collection(Of String)
    Dim strErrorOrWarning As String = ""
    Dim strLayerNumber As String = ""
    Dim strLayerName As String = ""

    Dim strX1 As String = ""
    Dim strY1 As String = ""
    Dim strX2 As String = ""
    Dim strY2 As String = ""

    Dim strMW As String = ""
    Dim strErrorMargin As String = ""
    Dim strMW_Requirement_Straights As String = ""
    ''' <summary>
    ''' The requirement is kept in two unit systems: dblMW_Requirement in the rule-set geometry
    ''' units for the error margin, and dblMW_Requirement_VMEZ in the viewer's units for the
    ''' MinimumSpacing command.
    ''' </summary>
    Dim dblMW_Requirement As Double = 0
    Dim dblMW_Requirement_VMEZ As Double = 0

    Dim intStartIndex As Integer = 0
    Dim intEndIndex As Integer = 0

    Dim strErrorsOrWarningsOrBoth As String = ""


    ''' <summary>
    ''' "None" means that side has no solder mask; it stays "None" unless the form report's
    ''' General_PCB_Info section gives a value.
    ''' </summary>
    Dim strSolderMaskColorTop As String = "None"
    Dim strSolderMaskColorBottom As String = "None"
#End Region

#Region "AddEventHandlers"
    Private Sub AddEventHandlers()

        ' Both buttons share one handler, which tells them apart by control Name.
        AddHandler btnReCheck.Click, AddressOf btnButton_Click
        AddHandler btnShowNext.Click, AddressOf btnButton_Click


    End Sub

    Private Sub btnButton_Click(ByVal sender As Object, ByVal ea As EventArgs)

        ' This subroutine is the Click Event handler for all buttons.
        Dim clickedButton As Button = CType(sender, Button)

        Select Case clickedButton.Name
            Case "btnReCheck"
                PerformCheck()

            Case "btnShowNext"
                ShowNextError()

        End Select

    End Sub
#End Region

#Region "ControlShouldBeSkipped"
    ''' <summary>
    ''' Skips the step when neither side has solder mask. In that case it marks the step OK, enables
    ''' Next and, in an Auto run that is not meant to stop at this step, asks the host to advance.
    ''' </summary>
    Public Overrides Function ControlShouldBeSkipped() As Boolean
        Dim xmlFormReportDoc As New XmlDocument
        xmlFormReportDoc = GetXMLDocument(XMZFormName)

        Dim xmlRulesNode As XmlNode = XMLReportFile.GetXMLNode(xmlFormReportDoc, "DFMRules, General_PCB_Info")
        ' A lookup result that is the document element itself is treated as "section not found",
        ' so the colors keep their previous values.
        If Not (xmlRulesNode Is xmlFormReportDoc.DocumentElement) Then
            If (xmlRulesNode.HasChildNodes) Then
                For Each my_node As XmlNode In xmlRulesNode.ChildNodes
                    If my_node.Name = "SolderMaskTop" Then
                        strSolderMaskColorTop = my_node.InnerText
                    End If
                    If my_node.Name = "SolderMaskBottom" Then
                        strSolderMaskColorBottom = my_node.InnerText
                    End If
                Next
            End If
        End If

        If (strSolderMaskColorTop = "None") And (strSolderMaskColorBottom = "None") Then
            DFMStatus = "OK"
            SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
            If (AutoOrManual = "Auto") AndAlso (StopAfter <> DFMTitle) Then SetEZPCBQuoteProperty("Advance", "True")
            blnControlShouldBeSkipped = True
        Else
            blnControlShouldBeSkipped = False
        End If

        Return blnControlShouldBeSkipped
    End Function


#End Region


    Private Sub SCQT_Minimum_Web_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

    End Sub


#Region "LoadDFMControlFromFormReport"
    Public Overrides Sub LoadDFMControlFromFormReport(strControlText As String)


        ' The rest of the load runs on every call; only handler registration and the requirement
        ' label are done once.
        If Not blnMeLoadedAlready Then
            AddEventHandlers()
            AssignDFMParamters()
            blnMeLoadedAlready = True
        End If

        'Enable EZPCBQuote's DFMBackButton and DFMFloatButton.
        SetEZPCBQuoteProperty("BackButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Enabled")


    End Sub
#End Region

#Region "StartDFMStep"
    ''' <summary>
    ''' Stores the run mode and stop point read later by ProcessDFMResults and
    ''' ControlShouldBeSkipped, then starts the check. The three values must be set before
    ''' PerformCheck because its results are compared against them.
    ''' </summary>
    Public Overrides Sub StartDFMStep(strAutoOrManual As String, strStopAfter As String, strDFMTitle As String)

        AutoOrManual = strAutoOrManual
        StopAfter = strStopAfter
        DFMTitle = strDFMTitle

        PerformCheck()
    End Sub
#End Region

#Region "PerformCheck"
    ''' <summary>
    ''' Sends the viewer requests in a fixed order: layer names first, then units, then the spacing
    ''' run. ProcessDFMResults needs cstrLayerNames and strVMEZUnits from the first two before it
    ''' handles the MinimumSpacing result.
    ''' </summary>
    Private Sub PerformCheck()

        'Assume no disabling required.
        SetControls(strSelectedSpec)

        ErrorQty = 0
        WarningQty = 0

        WF_DFMResults("", "GetF10LayerNames")
        WF_DFMResults("", "GetUnits")

        Dim strLayersToTest As String = ""

        ' The result is "None", an empty string, or one or two layer numbers joined by ", " for
        ' use as the last argument of each viewer command.
        strLayersToTest = DetermineLayersToTest()
        If strLayersToTest <> "None" Then
            WF_DFMResults("", "SetLayerVisibility, Only, " & strLayersToTest)
            WF_DFMResults("", "SetLayerNegative, Off, " & strLayersToTest)
            'Get possible values from:
            'c:\designdata\config.


            'Calculate the Minimum Web value(s) that would produce a warning.
            strMW_Requirement_Straights = MinimumWebStraights_Warning.Substring(0, MinimumWebStraights_Warning.IndexOf(" "c)).Trim
            Try
                ' If parsing or conversion fails, a message is shown and the requirement fields
                ' keep whatever they held from an earlier run.
                dblMW_Requirement = c2dbl(strMW_Requirement_Straights, m_DFMRuleSetCulture)
                dblMW_Requirement_VMEZ = dblMW_Requirement
                If strVMEZUnits <> DFMRuleSetUnits_Geometry Then
                    dblMW_Requirement_VMEZ = ConvertNumber(dblMW_Requirement, _
                        DFMRuleSetUnits_Geometry, strVMEZUnits)
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try


            ' The spacing command gets half the requirement as its first value and the full
            ' requirement as its second. For a requirement of 0.004, dbl0 is 0.002, so the command
            ' is "MinimumSpacing, 0.002, 0.004, <layers>". Both values are formatted with ciUS so
            ' that the decimal point does not depend on the rule-set culture.
            Dim dbl0 As Double = 0.5 * dblMW_Requirement_VMEZ
            Dim strSM_Save_Correction_Reduction As String = dbl0.ToString("#####0.0#####", ciUS)
            Dim strSM_Save_Correction_Distance As String = ""
            strSM_Save_Correction_Distance = dblMW_Requirement_VMEZ.ToString("##0.000###", ciUS)

            ' The negative display is turned off before the run and back on after it.
            WF_DFMResults("", "MinimumSpacing, " & strSM_Save_Correction_Reduction & ", " & strSM_Save_Correction_Distance & ", " & strLayersToTest)
            WF_DFMResults("", "SetLayerNegative, On, " & strLayersToTest)

        Else
            ' No mask layer applies, so the labels are reset, zero counts are reported, and Next
            ' and auto-advance are enabled without a spacing run.
            lblRemainingErrors.Text = "No Soldermask To Check"
            lblLayerName.Text = "N/A"
            lblX1.Text = "N/A"
            lblX2.Text = "N/A"
            lblY1.Text = "N/A"
            lblY2.Text = "N/A"
            lblMW.Text = "N/A"
            lblErrorMargin.Text = "N/A"

            SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
            If (AutoOrManual = "Auto") AndAlso (StopAfter <> DFMTitle) Then SetEZPCBQuoteProperty("Advance", "True")
            SetEZPCBQuoteProperty("ErrorCount", "0")
            SetEZPCBQuoteProperty("WarningCount", "0")
            WF_DFMResults("", "ShowErrors, False")
            WF_DFMResults("", "ZoomIn, Home")
        End If

        WF_DFMResults("Yes", "")
    End Sub

    ''' <summary>
    ''' Builds the layer list from label visibility, which SetControls has set from the solder-mask
    ''' colors. This means SetControls must run first. With both sides visible and mask layers
    ''' numbered 3 and 4, the result is "3, 4".
    ''' </summary>
    Private Function DetermineLayersToTest() As String

        Dim strLayersToTest As String = ""
        Dim strSelectedSpec As String = GetSelectedSpec()

        'This portion of the code will now apply for everyone.  
        'If we ever have a reason to differentiate this, then we should write separate
        'classes per Spec and call the appropriate class based on the selected spec.

        Select Case strSelectedSpec
            ' This spec has no solder mask, so "None" tells PerformCheck to skip the spacing run.
            Case "2LayerWithoutMask"
                strLayersToTest = "None"
            Case Else
                If lblTopLayer.Visible Then
                    strLayerNumber = GetLayerNumberOf("TopSolderMask", cstrLayerNames)
                    strLayersToTest = strLayerNumber
                End If

                If lblBottomLayer.Visible Then
                    If strLayersToTest = "" Then
                        strLayersToTest = GetLayerNumberOf("BottomSolderMask", cstrLayerNames)
                    Else
                        strLayerNumber = GetLayerNumberOf("BottomSolderMask", cstrLayerNames)
                        strLayersToTest = strLayersToTest & ", " & strLayerNumber
                    End If
                End If
        End Select
        Return strLayersToTest
    End Function
#End Region

#Region "ShowNextError"
    ''' <summary>
    ''' Cycles through the warnings. With 3 warnings, successive calls show 1, 2, 3, then 1 again.
    ''' </summary>
    Private Sub ShowNextError()
        'This function should be called from several different locations:
        'MW Tab button, Show Next button, ShowNext soldermask number

        Dim strError As String = ""

        intStartIndex = 1
        ' cstrWarnings and cstrLabelDetails have the same count because
        ' CreateErrorMarkerCollection adds one record per warning, so intErrorNumber - 1 is a
        ' valid index into the records.
        intEndIndex = cstrWarnings.Count
        ' intErrorNumber is 1-based and wraps back to 1 after the last warning; 0 means nothing
        ' has been shown yet. With no warnings the click does nothing.
        If intEndIndex = 0 Then Return
        If (intErrorNumber < intEndIndex) Then
            intErrorNumber += 1
        Else
            intErrorNumber = intStartIndex
        End If

        strError = cstrLabelDetails(intErrorNumber - 1)


        Dim astrErrordata() As String
        ' Splits the record built in CreateErrorMarkerCollection; parts 0 to 7 are layer number,
        ' name, X1, Y1, X2, Y2, MW and error margin.
        astrErrordata = strError.Split("|"c)
        strLayerNumber = astrErrordata(0).Trim
        strLayerName = astrErrordata(1).Trim

        strX1 = astrErrordata(2).Trim
        strY1 = astrErrordata(3).Trim
        strX2 = astrErrordata(4).Trim
        strY2 = astrErrordata(5).Trim

        strMW = astrErrordata(6).Trim
        strErrorMargin = astrErrordata(7).Trim

        lblLayerName.Text = strLayerName
        lblX1.Text = strX1
        lblY1.Text = strY1
        lblX2.Text = strX2
        lblY2.Text = strY2
        lblMW.Text = strMW
        lblErrorMargin.Text = strErrorMargin
        lblRemainingErrors.Text = intErrorNumber & " of " & WarningQty.ToString() & " Warnings"
        ShowError(cstrErrorMarkers, intErrorNumber)

        ' Along with the warning, the copper layer on the same side as the mask layer is made
        ' visible for context.
        Dim strOppositeLayerNumber As String = ""
        Select Case strLayerName
            Case "TopSolderMask"
                strOppositeLayerNumber = GetLayerNumberOf("TopCopper", cstrLayerNames)
            Case "BottomSolderMask"
                strOppositeLayerNumber = GetLayerNumberOf("BottomCopper", cstrLayerNames)
            Case Else
                MessageBox.Show("Additional cases need to be handled in CMST_Minimum_Web, ShowNextError", _
                    "Alert to Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select

        WF_DFMResults("", "SetLayerVisibility, On, " & strOppositeLayerNumber)


    End Sub


#End Region


#Region "ProcessDFMResults"
    ''' <summary>
    ''' Handles each viewer result. The command is the text before the first comma of
    ''' DoDFM_EventArgument, so "MinimumSpacing, 0.002, 0.004, 3" is handled as "MinimumSpacing".
    ''' </summary>
    Public Overrides Sub ProcessDFMResults(Status As String, DoDFM_EventArgument As String, strReturnedFromVMEZQ As String)

        Dim strCommand As String = ""
        If DoDFM_EventArgument.IndexOf(",") <> -1 Then
            Dim adoDFM_EventArgument() As String = DoDFM_EventArgument.Split(","c)
            strCommand = adoDFM_EventArgument(0).Trim
        Else
            strCommand = DoDFM_EventArgument
        End If

        Select Case strCommand
            Case "GetF10LayerNames"
                'GetF10LayerNames returns the following
                'F10LayerName, Status, LayerNum, LayerName
                'F10LayerName, Status, LayerNum, LayerName
                'F10LayerName, ... repeated.  

                If cstrLayerNames.Count <> 0 Then
                    cstrLayerNames.Clear()
                End If

                cstrLayerNames = ReadDFMResultsFile(strReturnedFromVMEZQ)

                'Pretty up the Unit string.
            Case "GetUnits"
                'GetUnits returns the following
                '<Units>, inch
                Dim m_cstrVMEZReturn As New Collection(Of String)
                m_cstrVMEZReturn = ReadDFMResultsFile(strReturnedFromVMEZQ)
                ' Only the first returned line is used; "inch" is shortened to "in" so that it
                ' matches the unit spelling compared against DFMRuleSetUnits_Geometry.
                strVMEZUnits = m_cstrVMEZReturn(0).Trim
                Select Case strVMEZUnits
                    Case "inch"
                        strVMEZUnits = "in"
                End Select

            Case "MinimumSpacing"
                'MinimumSpacing returns the following
                'Ok  RegionName, Notsure, Notsure, X1| Y1| X2| Y2| Object, X1| Y1| X2| Y2| Object, KeyPoint .
                'Ok  RegionName, ... repeated for all found regions
                'There may be multiple errors in a particular error region or group of regions.

                If cstrWarnings.Count <> 0 Then
                    cstrWarnings.Clear()
                End If

                ' Each returned line becomes one warning; the count is reported at once and errors
                ' are always reported as 0 for this step.
                cstrWarnings = ReadDFMResultsFile(strReturnedFromVMEZQ)

                SetEZPCBQuoteProperty("WarningCount", cstrWarnings.Count.ToString)
                SetEZPCBQuoteProperty("ErrorCount", "0")

                If (AutoOrManual = "Auto") Then
                    ' This compares against a title made from the control Name. For a Name of
                    ' "CMST_Minimum_Web", the text after the first five characters is
                    ' "Minimum_Web", which becomes "Minimum Web".
                    If (StopAfter = Me.Name.Substring(5).Replace("_"c, " "c)) Then
                        'The Auto Review has stopped after this DFM step already.
                    Else
                        Select Case StopOnSolderMaskWarnings
                            Case "Yes"
                                'The errors are shown below.
                            Case "No"
                                'Place a marker on each error, and set the DFMStatus either to "Warning"
                                'or "OK" based on whether or not there is a minimum web warning.
                                If cstrWarnings.Count <> 0 Then
                                    CreateErrorMarkerCollection()
                                    CreateErrorMarkerFile(cstrErrorMarkers, 0, _
                                        cstrErrorMarkers.Count - 1, m_strMarkerFileName)
                                    SetEZPCBQuoteProperty("ErrorCount", "0")
                                    SetEZPCBQuoteProperty("WarningCount", WarningQty.ToString())
                                Else
                                    ' With no warnings, old records are cleared so that
                                    ' DetermineDFMStatus returns "OK".
                                    cstrLabelDetails.Clear()
                                End If

                                DFMStatus = DetermineDFMStatus()
                                If File.Exists(m_strMarkerFileName) Then
                                    Try
                                        File.Delete(m_strMarkerFileName)
                                    Catch ex As Exception
                                        MessageBox.Show(ex.Message)
                                    End Try
                                End If
                                SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
                                If StopAfter <> DFMTitle Then SetEZPCBQuoteProperty("Advance", "True")
                                Return
                            Case Else
                                MessageBox.Show("Additional cases need to be handled in SCQT_Minimum_Web.vb; ProcessDFMResults;", _
                                    "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Select
                    End If
                End If

                ' This is the interactive path, reached in Manual runs, in Auto runs that stop on
                ' warnings, or when this is the stop step. The markers are shown and the display
                ' starts at warning 1. Resetting intErrorNumber to 0 makes ShowNextError begin at
                ' the first warning.
                If cstrWarnings.Count <> 0 Then
                    CreateErrorMarkerCollection()
                    CreateErrorMarkerFile(cstrErrorMarkers, 0, _
                        cstrErrorMarkers.Count - 1, m_strMarkerFileName)
                    WF_DFMResults("No", "ShowErrors, True, " & m_strMarkerFileName)
                    intErrorNumber = 0
                    ShowNextError()
                Else
                    If cstrLabelDetails.Count <> 0 Then
                        cstrLabelDetails.Clear()
                    End If
                    lblRemainingErrors.Text = "No Errors or Warnings"
                    lblLayerName.Text = "N/A"
                    lblX1.Text = "N/A"
                    lblX2.Text = "N/A"
                    lblY1.Text = "N/A"
                    lblY2.Text = "N/A"
                    lblMW.Text = "N/A"
                    lblErrorMargin.Text = "N/A"
                    WF_DFMResults("No", "ZoomIn, Home")
                End If

                ' An OK status removes any marker file and hides the errors. A Warning status
                ' leaves Next disabled unless the run should not stop on warnings.
                DFMStatus = DetermineDFMStatus()
                If DFMStatus = "OK" Then
                    If File.Exists(m_strMarkerFileName) Then
                        Try
                            File.Delete(m_strMarkerFileName)
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try
                    End If
                    WF_DFMResults("No", "ShowErrors, False")
                    SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
                    If (AutoOrManual = "Auto") AndAlso (StopAfter <> DFMTitle) Then SetEZPCBQuoteProperty("Advance", "True")
                Else
                    If (StopOnSolderMaskWarnings = "No") Then
                        SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
                    End If
                End If

            Case "ShowErrors"
                WF_DFMResults("Yes", "")

        End Select


    End Sub

#End Region

#Region "CreateErrorMarkerCollection"
    ''' <summary>
    ''' Rebuilds the marker and label collections from cstrWarnings, one entry of each per warning
    ''' in the same order. It also sets WarningQty to the warning count and ErrorQty to 0.
    ''' </summary>
    Friend Overrides Sub CreateErrorMarkerCollection()
        If cstrErrorMarkers.Count <> 0 Then
            cstrErrorMarkers.Clear()
        End If

        If cstrLabelDetails.Count <> 0 Then
            cstrLabelDetails.Clear()
        End If

        ErrorQty = 0
        WarningQty = cstrWarnings.Count
        SetEZPCBQuoteProperty("ErrorCount", "0")
        SetEZPCBQuoteProperty("WarningCount", WarningQty.ToString())

        If WarningQty <> 0 Then
            For Each strNext In cstrWarnings
                'Typical <strNext> data:
                'Error, 1, TopSolderMask;0.015748 in (width), 0.606299, -0.795276, 0.256497, -1.144685, 0.035370, 1.833150 in (distance)
                'Error, 1, TopSolderMask;0.015748 in (width), 0.312992, -1.280512, 0.364173, -1.696065, 0.065354, 1.516504 in (distance)
                'Error, <Error Type>, <Layer Num>;<Width>  <Units> (width), <X1>, <Y1>, <X2>, <Y2>, <Extra Space that needs to be added>  <Units> (distance), Notsure
                astrNextParts = strNext.Split(","c)

                ' The warning line is split on commas: part 1 is the layer number and parts 2 to 5
                ' are X1, Y1, X2 and Y2 in the viewer's units.
                strLayerNumber = astrNextParts(1).Trim
                strLayerName = GetLayerNameOf(strLayerNumber, cstrLayerNames)

                'The numbers are in the default VMEZQ units.
                strX1 = astrNextParts(2).Trim
                strY1 = astrNextParts(3).Trim
                strX2 = astrNextParts(4).Trim
                strY2 = astrNextParts(5).Trim

                Dim dblX1 As Double = 0
                Dim dblY1 As Double = 0
                Dim dblX2 As Double = 0
                Dim dblY2 As Double = 0
                Dim dblMW As Double = 0
                Dim dblErrorMargin As Double = 0

                Try
                    dblX1 = c2dbl(strX1, ciUS)
                    dblY1 = c2dbl(strY1, ciUS)
                    dblX2 = c2dbl(strX2, ciUS)
                    dblY2 = c2dbl(strY2, ciUS)
                    'Calculate Minimum Web.  MW = Sqrt((x2-x1)^2+(y2-y1)^2)
                    dblMW = Math.Sqrt(((dblX2 - dblX1) ^ 2) + ((dblY2 - dblY1) ^ 2))

                    ' MW is converted to the rule-set units so that it can be compared with
                    ' dblMW_Requirement, which is in those units.
                    If strVMEZUnits <> DFMRuleSetUnits_Geometry Then
                        dblMW = ConvertNumber(dblMW, strVMEZUnits, DFMRuleSetUnits_Geometry)
                    End If

                    strMW = FormatDouble(dblMW) & " " & DFMRuleSetUnits_Geometry

                    ' A negative margin means the web is narrower than required. With MW 0.005 and
                    ' a requirement of 0.004, the margin is 0.001.
                    dblErrorMargin = dblMW - dblMW_Requirement
                    strErrorMargin = FormatDouble(dblErrorMargin) & " " & DFMRuleSetUnits_Geometry

                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Error While Trying to Determine MW Error Margin", _
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

                'Append all of the error details to the end of the VMEZQ text.
                strErrorMarkerBody = "ShowNextError| " & _
                    strLayerNumber & "| Arrow| " & _
                    strX1 & "| " & strY1 & "| " & _
                    strX2 & "| " & strY2 & "| "

                strX1 = FormatDouble(dblX1) & " " & strVMEZUnits
                strY1 = FormatDouble(dblY1) & " " & strVMEZUnits
                strX2 = FormatDouble(dblX2) & " " & strVMEZUnits
                strY2 = FormatDouble(dblY2) & " " & strVMEZUnits

                strErrorMarkerMessage = "A minimum web warning" & vbCrLf & _
                    "was found on layer """ & strLayerName & """ at" & vbCrLf & _
                    "(X1 = " & strX1 & ", Y1 = " & strY1 & ")" & vbCrLf & _
                    "(X2 = " & strX2 & ", Y2 = " & strY2 & ")" & vbCrLf & _
                    "MW = " & strMW

                ' The marker is the pipe-separated command part followed by the multi-line message
                ' shown for that marker.
                cstrErrorMarkers.Add(strErrorMarkerBody & strErrorMarkerMessage)

                cstrLabelDetails.Add(strLayerNumber & "| " & strLayerName & "| " & _
                    strX1 & "| " & strY1 & "| " & strX2 & "| " & strY2 & "| " & _
                    strMW & "| " & strErrorMargin & "| " & strMW_Requirement_Straights & "| " & _
                    strErrorMarkerMessage)

            Next
        End If


        ' The collections are published to the base properties after the loop, so they always
        ' reflect the latest rebuild.
        ErrorMarkers = cstrErrorMarkers
        LabelDetails = cstrLabelDetails
    End Sub

    ''' <summary>
    ''' Returns "Warning" if any label record exists and "OK" otherwise. It also sets each side's
    ''' status icon to index 2 when that mask layer has a warning, or to index 0 when it has none.
    ''' </summary>
    Public Overrides Function DetermineDFMStatus() As String


        Dim strReturnStatus As String = "OK"
        lblStatusTop.ImageIndex = 0
        lblStatusBottom.ImageIndex = 0

        If cstrLabelDetails.Count <> 0 Then
            strReturnStatus = "Warning"
            For Each strNext In cstrLabelDetails
                'Typical <strNext> data:
                '<Layer Num>| <Layer Name>| <X1>| <Y1>| <X2>| <Y2>| <MW>| <Error Margin>| <MW_Requirement>| <Marker Message Box Data>
                astrNextParts = strNext.Split("|"c)
                strLayerName = astrNextParts(1).Trim

                Select Case strLayerName
                    Case "TopSolderMask"
                        lblStatusTop.ImageIndex = 2
                    Case "BottomSolderMask"
                        lblStatusBottom.ImageIndex = 2
                End Select
            Next
        End If
        Return strReturnStatus
    End Function

    ''' <summary>
    ''' This uses the rule-set culture, so the decimal separator may differ from the ciUS output
    ''' used in viewer commands. For example, 0.0049999999 gives "0.005".
    ''' </summary>
    Private Function FormatDouble(dblValueToFormat As Double) As String
        Return dblValueToFormat.ToString("##0.######", m_DFMRuleSetCulture)

    End Function

#End Region

#Region "SetControls"
    ''' <summary>
    ''' Re-reads the solder-mask colors and shows only the labels of sides that have mask.
    ''' DetermineLayersToTest relies on this visibility.
    ''' </summary>
    Private Sub SetControls(strSelectedSpec As String)
        'Most of the time strSelectedSpec is not used.  If you need to do 
        'special differentiation on different specs, at runtime, then this
        'subroutine is called from several other locations.

        Select Case strSelectedSpec
            Case "2LayerWithoutMask"
                ' This spec skips the report lookup and reuses the colors already held in the
                ' fields.
                GoTo SharedPart
        End Select

        Dim xmlFormReportDoc As New XmlDocument
        xmlFormReportDoc = GetXMLDocument(XMZFormName)

        Dim xmlRulesNode As XmlNode = XMLReportFile.GetXMLNode(xmlFormReportDoc, "DFMRules, General_PCB_Info")
        If Not (xmlRulesNode Is xmlFormReportDoc.DocumentElement) Then
            If (xmlRulesNode.HasChildNodes) Then
                For Each my_node As XmlNode In xmlRulesNode.ChildNodes
                    If my_node.Name = "SolderMaskTop" Then
                        strSolderMaskColorTop = my_node.InnerText
                    End If
                    If my_node.Name = "SolderMaskBottom" Then
                        strSolderMaskColorBottom = my_node.InnerText
                    End If
                Next
            End If
        End If

SharedPart:
        ' Everything is shown first, then sides marked "None" are hidden, so a side that gained
        ' mask since the last call becomes visible again.
        lblTopLayer.Show()
        lblStatusTop.Show()
        lblBottomLayer.Show()
        lblStatusBottom.Show()

        If strSolderMaskColorTop = "None" Then
            lblTopLayer.Hide()
            lblStatusTop.Hide()
        End If
        If strSolderMaskColorBottom = "None" Then
            lblBottomLayer.Hide()
            lblStatusBottom.Hide()
        End If
        'Just a shared subroutine. I.E. Initialize and/or show/hide controls
    End Sub
#End Region

#Region "AssignDFMParamters"
    Private Sub AssignDFMParamters()
        ' The full setting text, number and unit, is shown, for example "MW must be >= 0.004 in".
        lblMW_Requirement.Text = "MW must be >= " & MinimumWebStraights_Warning

    End Sub
#End Region


#Region "RunDFMReview"
    ''' <summary>
    ''' Returns three strings in this order: status, error count and warning count. A skipped step
    ''' returns OK with the counts as they currently stand.
    ''' </summary>
    Public Overrides Function RunDFMReview() As Collection(Of String)

        'Assume no errors.
        Dim Result As New Collection(Of String)

        If ControlShouldBeSkipped() Then
            DFMStatus = "OK"
            Result.Add(DFMStatus)
            Result.Add(ErrorQty.ToString())
            Result.Add(WarningQty.ToString())
            Return Result
        End If

        Me.Cursor = Cursors.WaitCursor

        ' After the check, DFMStatus, ErrorQty and WarningQty are read as they stand, so the
        ' result reflects whatever ProcessDFMResults has set by then.
        PerformCheck()

        'Update the XMZ file to maintain ErrorQty.ToString(), WarningQty.ToString() 
        'and DFMStatus in the event that
        'EZPCBQuote crashes and user needs to "Review This Board again".
        UpdateFormReport(XMZFormName)

        Me.Cursor = Cursors.Arrow


        Result.Add(DFMStatus)
        Result.Add(ErrorQty.ToString())
        Result.Add(WarningQty.ToString())
        Return Result
    End Function
#End Region

#Region "UpdateFormReport"
    ''' <summary>
    ''' Replaces the contents of the Minimum_Web section with two counts and hands the whole
    ''' document text to the host, joined to the form name by "|".
    ''' </summary>
    Public Overrides Sub UpdateFormReport(strFileName As String)
        'Create (or update)
        'the "Minimum_Web" section of the file c:\designdata\<Part_No>.XMZ.
        'This section contains the DFM results.

        Dim xmlFormReportDoc As New XmlDocument
        xmlFormReportDoc = GetXMLDocument(XMZFormName)

        Dim xmlRulesNode As XmlNode = XMLReportFile.GetXMLNode(xmlFormReportDoc, "DFMRules, Minimum_Web")

        ' As in the other lookups, a result equal to the document element means the section was
        ' not found, and in that case no counts are written.
        If Not (xmlRulesNode Is xmlFormReportDoc.DocumentElement) Then
            If (xmlRulesNode.HasChildNodes) Then
                xmlRulesNode.RemoveAll()
            End If

            Dim xmlNode_Error_Count As XmlElement = xmlFormReportDoc.CreateElement("Error_Count")
            xmlNode_Error_Count.InnerText = ErrorQty.ToString()
            xmlRulesNode.AppendChild(xmlNode_Error_Count)

            Dim xmlNode_Warning_Count As XmlElement = xmlFormReportDoc.CreateElement("Warning_Count")
            xmlNode_Warning_Count.InnerText = WarningQty.ToString()
            xmlRulesNode.AppendChild(xmlNode_Warning_Count)
        End If

        'EZPCBQuote will save the updated .xmz file after the DFM review is complete
        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & xmlFormReportDoc.InnerXml)
    End Sub


#End Region




End Class
