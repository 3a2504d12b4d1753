' Checks that the drill data on the plated and non-plated drill layers lies inside the board
' outline, shows the four margins for each layer, and offers to auto-align drill data against a
' copper layer. PerformCheck drives every check: it sends layer-name, unit and GetDimensions
' commands through WF_DFMResults. ProcessDFMResults parses each response and, depending on the
' current strLayerType, either stores the board extents or appends drill extents to
' cstrDimensionResults. CheckResults turns those extents into signed margins in rule-set units,
' sets per-side error flags and fills cstrMarginValues. EvaluateResults and
' DisplayValuesAssociatedWithLabel then read those values to show them, select offending elements
' and enable the align button. A successful AlignDrillLayer response reruns PerformCheck.
Imports System.Collections.ObjectModel
Public Class CMST_Drill_Data_To_Board_Outline

    ''' <summary>
    ''' Drill layer whose margins failed, as last displayed: "None", "PlatedDrills" or
    ''' "NonPlatedDrills". Only DisplayValuesAssociatedWithLabel writes it, and the Auto Align
    ''' button reads it to pick the layer to move.
    ''' </summary>
    Dim strDrillLayerTypeWithErrors As String = "None"
    Dim strAutoAlignDrillDataResult As String = ""
    ''' <summary>
    ''' Guards AddEventHandlers so the button handlers are attached once; a second AddHandler on the
    ''' same button would run the click code twice per click.
    ''' </summary>
    Dim blnMeLoadedAlready As Boolean = False
    Dim cstrLayerNames As New Collection(Of String)
    ''' <summary>
    ''' Layer number one past the last layer reported by GetElementCounts;
    ''' SelectElementsOutsideOutline uses it as a scratch layer for a copy of the board outline.
    ''' </summary>
    Dim strEmptyLayerNumber As String = ""
    ''' <summary>
    ''' Extents of the board outline and of the most recently parsed drill layer, as lower-left and
    ''' upper-right corners, in the units reported by GetUnits.
    ''' </summary>
    Dim dblBoard_URx As Double = 0.0
    Dim dblBoard_LLx As Double = 0.0
    Dim dblBoard_URy As Double = 0.0
    Dim dblBoard_LLy As Double = 0.0
    Dim dblDrill_URx As Double = 0.0
    Dim dblDrill_LLx As Double = 0.0
    Dim dblDrill_URy As Double = 0.0
    Dim dblDrill_LLy As Double = 0.0
    ''' <summary>
    ''' Signed distance from each drill-layer edge to the matching board edge, converted to rule-set
    ''' size units. It is positive when the drill extent is inside the board on that side and
    ''' negative when it overhangs.
    ''' </summary>
    Dim dblDeltaLeft As Double = 0.0
    Dim dblDeltaRight As Double = 0.0
    Dim dblDeltaTop As Double = 0.0
    Dim dblDeltaBottom As Double = 0.0
    Dim strDrillLayerNumber As String = ""
    Dim strDrillLayerName As String = ""
    ''' <summary>
    ''' Tells the GetDimensions response handler whose extents a response holds; PerformCheck sets
    ''' it before each request and CheckResults overwrites it while looping.
    ''' </summary>
    Dim strLayerType As String = ""
    ''' <summary>
    ''' Per-side result flags: 0 when the margin is not negative, 1 when it is. They also serve as
    ''' image indexes for the status labels in DisplayValuesAssociatedWithLabel.
    ''' </summary>
    Dim intPlatedDrills_MarginLeft As Integer = 0
    Dim intPlatedDrills_MarginRight As Integer = 0
    Dim intPlatedDrills_MarginTop As Integer = 0
    Dim intPlatedDrills_MarginBottom As Integer = 0
    Dim intNonPlatedDrills_MarginLeft As Integer = 0
    Dim intNonPlatedDrills_MarginRight As Integer = 0
    Dim intNonPlatedDrills_MarginTop As Integer = 0
    Dim intNonPlatedDrills_MarginBottom As Integer = 0
    ''' <summary>
    ''' One line per checked drill layer in the form "Type | URx | URy | LLx | LLy".
    ''' DetermineCoordinates builds these lines and CheckResults parses them back.
    ''' </summary>
    Dim cstrDimensionResults As New Collection(Of String)
    ''' <summary>
    ''' One line per checked drill layer in the form "Type | Left | Right | Top | Bottom | Units",
    ''' with margins formatted in the rule-set culture; DisplayValuesAssociatedWithLabel splits it
    ''' to fill the text boxes.
    ''' </summary>
    Dim cstrMarginValues As New Collection(Of String)
    Dim cstrDrillRoutSpecs As New Collection(Of String)
    ''' <summary>
    ''' Which drill layer types get measured. DrawControls resets the first two from the drill and
    ''' rout specs on every check, so these initial values matter only when no specs come back.
    ''' </summary>
    Dim blnContainsPlatedThroughHoles As Boolean = True
    Dim blnContainsNonPlatedThroughHoles As Boolean = False
    Dim blnContainsPlatedInternalRouts As Boolean = False
    Dim blnContainsNonPlatedInternalRouts As Boolean = False
    ''' <summary>
    ''' Raw lines of the latest GetDimensions response; DetermineCoordinates expects exactly one.
    ''' </summary>
    Dim cstrDimensions As New Collection(Of String)

    ''' <summary>
    ''' All three buttons share one handler that branches on the button's Name, so renaming a button
    ''' in the designer silently drops its action.
    ''' </summary>
    Private Sub AddEventHandlers()
        AddHandler btnAutoAlignDrillData.Click, AddressOf btnButton_Click
        AddHandler btnReCheck.Click, AddressOf btnButton_Click
        AddHandler btnHelpMe.Click, AddressOf btnButton_Click
    End Sub

    Private Sub btnButton_Click(ByVal sender As Object, ByVal ea As EventArgs)
        Dim btnButton As Button = CType(sender, Button)
        Select Case btnButton.Name
            Case "btnReCheck"
                PerformCheck()
            Case "btnAutoAlignDrillData"
                Dim strTopCopperLayerNumber As String
                Dim strBottomCopperLayerNumber As String
                ' The drill layer is the one DisplayValuesAssociatedWithLabel last flagged. With
                ' "None" only the alert is shown, and strDrillLayerNumber keeps whatever value it
                ' last held.
                Select Case strDrillLayerTypeWithErrors
                    Case "PlatedDrills"
                        strDrillLayerNumber = GetLayerNumberOf("PlatedDrills", cstrLayerNames)
                    Case "NonPlatedDrills"
                        strDrillLayerNumber = GetLayerNumberOf("NonPlatedDrills", cstrLayerNames)
                    Case Else
                        MessageBox.Show("Unexpected value encountered in CMST_Drill_Data_To_Board_Outline; btnButton_Click", "Alert to Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                End Select
                ' Alignment uses top copper as the reference and falls back to bottom copper; if
                ' neither layer number is found, no align command is sent. The result arrives
                ' later through the AlignDrillLayer case of ProcessDFMResults.
                strTopCopperLayerNumber = GetLayerNumberOf("TopCopper", cstrLayerNames)
                If strTopCopperLayerNumber <> "" Then
                    AttemptToAlignDrillData(strDrillLayerNumber, strTopCopperLayerNumber)
                Else
                    strBottomCopperLayerNumber = GetLayerNumberOf("BottomCopper", cstrLayerNames)
                    If strBottomCopperLayerNumber <> "" Then AttemptToAlignDrillData(strDrillLayerNumber, strBottomCopperLayerNumber)
                End If
            Case "btnHelpMe"
        End Select
    End Sub

    Private Sub CMST_Drill_Data_To_Board_Outline_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
    End Sub

    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        If Not blnMeLoadedAlready Then
            AddEventHandlers()
            blnMeLoadedAlready = True
        End If
        ' Runs on every load regardless of the guard above: Back is enabled and Float disabled.
        SetEZPCBQuoteProperty("BackButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")
    End Sub

    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)
        ' Mode, stop-after title and step title are stored before the check because
        ' EvaluateResults compares them to decide whether to advance automatically.
        AutoOrManual = strAutoOrManual
        StopAfter = strStopAfter
        DFMTitle = strDFMTitle
        PerformCheck()
    End Sub

    Private Sub PerformCheck()
        ' The align button stays disabled until a layer with a failing margin is displayed.
        btnAutoAlignDrillData.Enabled = False
        ' Layer names and units are fetched first: every GetLayerNumberOf call below reads
        ' cstrLayerNames, and CheckResults compares strVMEZUnits with the rule-set units before
        ' converting.
        WF_DFMResults("No", "GetF10LayerNames")
        WF_DFMResults("", "GetUnits")
        ' DrawControls runs before any GetDimensions request because it sets the Contains flags
        ' that decide which drill layers are measured, and it rebuilds the status labels that
        ' CheckResults updates.
        DrawControls()
        ' strLayerType must be set before each GetDimensions request, since the response handler
        ' uses it to decide whether the extents belong to the board or to a drill layer.
        strLayerType = "BoardOutline"
        Dim strBoardOutlineLayerNumber As String = GetLayerNumberOf("BoardOutline", cstrLayerNames)
        WF_DFMResults("", "GetDimensions, " & strBoardOutlineLayerNumber & ", All, Centerline, False")
        ' Cleared after the board request and before the drill requests. The board response adds
        ' nothing to this collection, while each drill response appends one line, so stale lines
        ' from an earlier check would otherwise be measured again.
        If cstrDimensionResults.Count <> 0 Then cstrDimensionResults.Clear()
        If cstrMarginValues.Count <> 0 Then cstrMarginValues.Clear()
        Dim strLayerNumber As String = ""
        ' When both Contains flags are set, the two drill requests leave two lines in
        ' cstrDimensionResults, plated first.
        If blnContainsPlatedThroughHoles Then
            strLayerType = "PlatedDrills"
            strLayerNumber = GetLayerNumberOf("PlatedDrills", cstrLayerNames)
            WF_DFMResults("", "GetDimensions, " & strLayerNumber & " , All, Full, False")
        End If
        If blnContainsNonPlatedThroughHoles Then
            strLayerType = "NonPlatedDrills"
            strLayerNumber = GetLayerNumberOf("NonPlatedDrills", cstrLayerNames)
            WF_DFMResults("", "GetDimensions, " & strLayerNumber & " , All, Full, False")
        End If
        ' EvaluateResults works from the extents that the responses to the requests above stored.
        EvaluateResults()
        WF_DFMResults("Yes", "")
    End Sub

    ''' <summary>
    ''' Response handler. The command name is the text before the first comma of the event argument,
    ''' and strParameter holds the second comma-separated field; each case reads the response lines
    ''' through ReadDFMResultsFile.
    ''' </summary>
    Public Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)
        Dim strCommand As String = ""
        Dim strParameter As String = ""
        Dim astrArgumentParts() As String
        If Not (DoDFM_EventArgument.IndexOf(","c) = -1) Then
            astrArgumentParts = DoDFM_EventArgument.Split(","c)
            strCommand = astrArgumentParts(0).Trim()
            strParameter = astrArgumentParts(1).Trim()
        Else
            strCommand = DoDFM_EventArgument
        End If
        Select Case strCommand
            Case "GetF10LayerNames"
                If cstrLayerNames.Count <> 0 Then cstrLayerNames.Clear()
                cstrLayerNames = ReadDFMResultsFile(strReturnedFromVMEZQ)
            Case "GetUnits"
                Dim cstrUnits As New Collection(Of String)
                cstrUnits = ReadDFMResultsFile(strReturnedFromVMEZQ)
                ' Takes the first line as the unit name and maps "inch" to "in", so it matches the
                ' unit names in AttemptToAlignDrillData and in the comparison with the rule-set
                ' units. An empty response would fail at this index.
                strVMEZUnits = cstrUnits(0).Trim()
                Select Case strVMEZUnits
                    Case "inch"
                        strVMEZUnits = "in"
                End Select
            Case "GetDimensions"
                ' The single response line fills different fields depending on strLayerType: drill
                ' layers set the Drill fields and add a line to cstrDimensionResults, while the
                ' outline sets the Board fields.
                If cstrDimensions.Count <> 0 Then cstrDimensions.Clear()
                cstrDimensions = ReadDFMResultsFile(strReturnedFromVMEZQ)
                Select Case strLayerType
                    Case "PlatedDrills", "NonPlatedDrills"
                        DetermineCoordinates("Drill")
                    Case "BoardOutline"
                        DetermineCoordinates("Board")
                End Select
            Case "GetElementCounts"
                Dim cstrElementCounts As New Collection(Of String)
                cstrElementCounts = ReadDFMResultsFile(strReturnedFromVMEZQ)
                If cstrElementCounts.Count <> 0 Then
                    ' The last response line is split on ':', its first field is trimmed with its
                    ' first character dropped, and one is added to give the scratch layer; for
                    ' example, a first field of "L12" yields 12 and a scratch layer of 13.
                    strNext = cstrElementCounts(cstrElementCounts.Count - 1)
                    astrNextParts = strNext.Split(":"c)
                    strParameter = astrNextParts(0).Trim().Substring(1)
                    Try
                        ' A non-numeric field shows the exception text and leaves
                        ' strEmptyLayerNumber at its previous value.
                        strEmptyLayerNumber = (CInt(strParameter) + 1).ToString()
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                End If
                WF_DFMResults("Yes", "")
            Case "AlignDrillLayer"
                Dim cstrAlignResults As New Collection(Of String)
                cstrAlignResults = ReadDFMResultsFile(strReturnedFromVMEZQ)
                ' The first response line decides. "YES" in any letter case disables the button
                ' and reruns the whole check so the margins reflect the moved data; "NO" reports
                ' failure; anything else alerts. An empty response does nothing.
                If cstrAlignResults.Count <> 0 Then
                    strAutoAlignDrillDataResult = cstrAlignResults(0).Trim()
                    Select Case strAutoAlignDrillDataResult.ToUpper()
                        Case "YES"
                            btnAutoAlignDrillData.Enabled = False
                            PerformCheck()
                        Case "NO"
                            MessageBox.Show("Could not auto align the drill data.", "Auto Align Failed", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                        Case Else
                            MessageBox.Show("Unexpected result encountered in CMST_Drill_Data_To_Board_Outline", "Alert to Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                    End Select
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Sends AlignDrillLayer with a tolerance of one thousandth of an inch in the current units,
    ''' since 0.001 in, 1 mil, 0.0254 mm and 0.00254 cm are the same length. The returned value is
    ''' always "OK"; the real outcome comes back through ProcessDFMResults.
    ''' </summary>
    Private Function AttemptToAlignDrillData(ByVal strDrillLayerNumber As String, ByVal strCopperLayerNumber As String) As String
        Dim strResult As String = "OK"
        Dim strTolerance As String = ""
        Select Case strVMEZUnits
            Case "in"
                strTolerance = "0.001"
            Case "mil"
                strTolerance = "1"
            Case "cm"
                strTolerance = "0.00254"
            Case "mm"
                strTolerance = "0.0254"
            Case Else
                MessageBox.Show("Unexpected value encountered in CMST_Drill_Data_To_Board_Outline", "Alert to Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Select
        WF_DFMResults("", "AlignDrillLayer, " & strDrillLayerNumber & ", " & strCopperLayerNumber & ", " & strTolerance)
        Return strResult
    End Function

    Private Sub EvaluateResults()
        ' On OK, the plated drills view is shown, Next is enabled, and in Auto mode the step
        ' advances unless it is the step to stop after. On failure, Next and Advance are turned
        ' off and the first layer with a flagged side is displayed, plated before non-plated, so
        ' that its offending elements get selected.
        DFMStatus = CheckResults()
        If DFMStatus = "OK" Then
            DisplayValuesAssociatedWithLabel("lblPlatedDrills")
            SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
            If AutoOrManual = "Auto" Then
                If StopAfter <> DFMTitle Then SetEZPCBQuoteProperty("Advance", "True")
            End If
        Else
            SetEZPCBQuoteProperty("NextButtonStatus", "Disabled")
            SetEZPCBQuoteProperty("Advance", "False")
            If Not (intPlatedDrills_MarginLeft = 0 And intPlatedDrills_MarginRight = 0 And intPlatedDrills_MarginTop = 0 And intPlatedDrills_MarginBottom = 0) Then
                DisplayValuesAssociatedWithLabel("lblPlatedDrills")
            Else
                If Not (intNonPlatedDrills_MarginLeft = 0 And intNonPlatedDrills_MarginRight = 0 And intNonPlatedDrills_MarginTop = 0 And intNonPlatedDrills_MarginBottom = 0) Then DisplayValuesAssociatedWithLabel("lblNonPlatedDrills")
            End If
        End If
    End Sub

    Private Sub DisplayValuesAssociatedWithLabel(ByVal strLabelNameWeWant As String)
        ' Reset first, so the align button ends up enabled only when the displayed layer has at
        ' least one flagged side.
        strDrillLayerTypeWithErrors = "None"
        btnAutoAlignDrillData.Enabled = False
        Dim ctlControl As Control = Nothing
        Dim lblLabel As Label = Nothing
        Dim strUnits As String
        Dim strBoardOutlineLayerNumber As String
        Dim strTopCopperLayerNumber As String
        ' Highlights the chosen layer label with the system highlight colors and gives the other
        ' label its plain color; labels are matched by the names DrawControls assigns.
        For Each ctlControl In grpLayerType.Controls
            If ctlControl.GetType().Name = "Label" Then
                lblLabel = CType(ctlControl, Label)
                Select Case lblLabel.Name
                    Case "lblPlatedDrills"
                        If lblLabel.Name = strLabelNameWeWant Then
                            lblLabel.BackColor = SystemColors.Highlight
                            lblLabel.ForeColor = SystemColors.HighlightText
                        Else
                            lblLabel.BackColor = Color.PaleTurquoise
                            lblLabel.ForeColor = Color.Black
                        End If
                    Case "lblNonPlatedDrills"
                        If lblLabel.Name = strLabelNameWeWant Then
                            lblLabel.BackColor = SystemColors.Highlight
                            lblLabel.ForeColor = SystemColors.HighlightText
                        Else
                            lblLabel.BackColor = Color.PaleGoldenrod
                            lblLabel.ForeColor = Color.Black
                        End If
                End Select
            End If
        Next
        strUnits = ""
        strBoardOutlineLayerNumber = ""
        ' The fields of the matching margin line are positional: 0 type, 1 left, 2 right, 3 top, 4
        ' bottom, 5 units, as written by CheckResults.
        strTopCopperLayerNumber = GetLayerNumberOf("TopCopper", cstrLayerNames)
        Select Case strLabelNameWeWant
            Case "lblPlatedDrills"
                txtSelectedLayer.Text = "Plated Drills"
                If cstrMarginValues.Count <> 0 Then
                    For Each strNext In cstrMarginValues
                        astrNextParts = strNext.Split("|"c)
                        If astrNextParts(0).Trim() = "PlatedDrills" Then
                            strUnits = astrNextParts(5).Trim()
                            txtLeft.Text = astrNextParts(1).Trim() & " " & strUnits
                            txtRight.Text = astrNextParts(2).Trim() & " " & strUnits
                            txtTop.Text = astrNextParts(3).Trim() & " " & strUnits
                            txtBottom.Text = astrNextParts(4).Trim() & " " & strUnits
                            lblStatusLeft.ImageIndex = intPlatedDrills_MarginLeft
                            lblStatusRight.ImageIndex = intPlatedDrills_MarginRight
                            lblStatusTop.ImageIndex = intPlatedDrills_MarginTop
                            lblStatusBottom.ImageIndex = intPlatedDrills_MarginBottom
                            strBoardOutlineLayerNumber = GetLayerNumberOf("BoardOutline", cstrLayerNames)
                            strDrillLayerNumber = GetLayerNumberOf("PlatedDrills", cstrLayerNames)
                            ' Only the board outline, this drill layer and top copper are left
                            ' visible, and the drill layer is made active before offending
                            ' elements are selected on it.
                            WF_DFMResults("", "SetLayerVisibility, Only, " & strBoardOutlineLayerNumber & ", " & strDrillLayerNumber & ", " & strTopCopperLayerNumber)
                            WF_DFMResults("", "SetActiveLayer, " & strDrillLayerNumber)
                            ' Any nonzero side flag triggers selection of the elements outside the
                            ' outline and arms the Auto Align button for this layer.
                            If Not (intPlatedDrills_MarginLeft = 0 And intPlatedDrills_MarginRight = 0 And intPlatedDrills_MarginTop = 0 And intPlatedDrills_MarginBottom = 0) Then
                                SelectElementsOutsideOutline("PlatedDrills")
                                strDrillLayerTypeWithErrors = "PlatedDrills"
                                btnAutoAlignDrillData.Enabled = True
                            End If
                        End If
                    Next
                End If
            Case "lblNonPlatedDrills"
                txtSelectedLayer.Text = "NonPlated Drills"
                If cstrMarginValues.Count <> 0 Then
                    ' Same steps as the plated case, reading the NonPlatedDrills margin line and
                    ' the non-plated flags.
                    For Each strNext In cstrMarginValues
                        astrNextParts = strNext.Split("|"c)
                        If astrNextParts(0).Trim() = "NonPlatedDrills" Then
                            strUnits = astrNextParts(5).Trim()
                            txtLeft.Text = astrNextParts(1).Trim() & " " & strUnits
                            txtRight.Text = astrNextParts(2).Trim() & " " & strUnits
                            txtTop.Text = astrNextParts(3).Trim() & " " & strUnits
                            txtBottom.Text = astrNextParts(4).Trim() & " " & strUnits
                            lblStatusLeft.ImageIndex = intNonPlatedDrills_MarginLeft
                            lblStatusRight.ImageIndex = intNonPlatedDrills_MarginRight
                            lblStatusTop.ImageIndex = intNonPlatedDrills_MarginTop
                            lblStatusBottom.ImageIndex = intNonPlatedDrills_MarginBottom
                            strBoardOutlineLayerNumber = GetLayerNumberOf("BoardOutline", cstrLayerNames)
                            strDrillLayerNumber = GetLayerNumberOf("NonPlatedDrills", cstrLayerNames)
                            WF_DFMResults("", "SetLayerVisibility, Only, " & strBoardOutlineLayerNumber & ", " & strDrillLayerNumber & ", " & strTopCopperLayerNumber)
                            WF_DFMResults("", "SetActiveLayer, " & strDrillLayerNumber)
                            If Not (intNonPlatedDrills_MarginLeft = 0 And intNonPlatedDrills_MarginRight = 0 And intNonPlatedDrills_MarginTop = 0 And intNonPlatedDrills_MarginBottom = 0) Then
                                SelectElementsOutsideOutline("NonPlatedDrills")
                                strDrillLayerTypeWithErrors = "NonPlatedDrills"
                                btnAutoAlignDrillData.Enabled = True
                            End If
                        End If
                    Next
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds the layer-type labels on each check from the drill and rout spec lines, each of the
    ''' form "Key = True/False". Only the plated and non-plated hole keys produce a label and set a
    ''' Contains flag; the internal rout keys are accepted without effect.
    ''' </summary>
    Public Sub DrawControls()
        Dim cstrSpecs As New Collection(Of String)
        cstrSpecs = GetDrillRoutSpecs()
        If cstrSpecs.Count <> 0 Then
            Dim cstrLabelTexts As New Collection(Of String)
            For Each strNext In cstrSpecs
                astrNextParts = strNext.Split("="c)
                Select Case astrNextParts(0).Trim()
                    Case "ContainsPlatedThroughHoles"
                        If astrNextParts(1).Trim() = "True" Then
                            cstrLabelTexts.Add("Plated Drills")
                            blnContainsPlatedThroughHoles = True
                        Else
                            blnContainsPlatedThroughHoles = False
                        End If
                    Case "ContainsNonPlatedThroughHoles"
                        If astrNextParts(1).Trim() = "True" Then
                            cstrLabelTexts.Add("Non Plated Drills")
                            blnContainsNonPlatedThroughHoles = True
                        Else
                            blnContainsNonPlatedThroughHoles = False
                        End If
                    Case "ContainsPlatedInternalRouts", "ContainsNonPlatedInternalRouts"
                    Case Else
                        MessageBox.Show("Additional cases need to be handled in CMST_Drill_Data_To_Board_Outline; DrawControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                End Select
            Next
            ' Existing labels are removed before the new ones are added, because PerformCheck
            ' calls this method on every check.
            If grpLayerType.Controls.Count <> 0 Then grpLayerType.Controls.Clear()
            If cstrLabelTexts.Count <> 0 Then
                ' Each row pairs a name label with a 22 by 22 status label. Rows start at top 23
                ' and are 25 pixels apart, so the second row's top is 48; the status label sits at
                ' left 7 + 110 + 5 = 122.
                For intLoop = 0 To cstrLabelTexts.Count - 1
                    strNext = cstrLabelTexts(intLoop)
                    Dim intLabelHeight As Integer = 22
                    Dim intLabelWidth As Integer = 110
                    Dim intLabelLeft As Integer = 7
                    Dim intLabelTop As Integer = 23
                    Dim intLabelSpacing As Integer = 25
                    Dim lblLayerType As New Label
                    ' Names are the label text without spaces, so "Plated Drills" gives
                    ' lblPlatedDrills and lblStatusPlatedDrills; CheckResults and
                    ' DisplayValuesAssociatedWithLabel find the labels by exactly these names.
                    lblLayerType.Name = "lbl" & strNext.Replace(" ", "")
                    lblLayerType.Parent = grpLayerType
                    lblLayerType.Left = intLabelLeft
                    lblLayerType.Height = intLabelHeight
                    lblLayerType.Width = intLabelWidth
                    lblLayerType.Top = intLabelTop + intLoop * intLabelSpacing
                    lblLayerType.ForeColor = SystemColors.ControlText
                    Dim lblStatus As Label
                    Select Case lblLayerType.Name
                        Case "lblPlatedDrills"
                            lblLayerType.BackColor = Color.PaleGoldenrod
                        Case "lblNonPlatedDrills"
                            lblLayerType.BackColor = Color.PaleTurquoise
                        Case Else
                            MessageBox.Show("Additional cases need to be handled in CMST_Dirll_Data_To_Board_Outline; DrawControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                    End Select
                    lblLayerType.Text = strNext
                    lblLayerType.TextAlign = ContentAlignment.MiddleCenter
                    AddHandler lblLayerType.Click, AddressOf lblLabel_Click
                    lblStatus = New Label
                    lblStatus.Name = "lblStatus" & strNext.Replace(" ", "")
                    lblStatus.Parent = grpLayerType
                    lblStatus.Left = lblLayerType.Left + lblLayerType.Width + 5
                    lblStatus.Width = 22
                    lblStatus.Height = 22
                    lblStatus.Top = lblLayerType.Top
                    lblStatus.BackColor = SystemColors.ControlDark
                    lblStatus.ImageList = imglstDrillDataToBoardOutline
                    ' The status starts at image 0; CheckResults sets image 1 when a side fails.
                    lblStatus.ImageIndex = 0
                    lblStatus.Text = ""
                Next
            Else
                ' Reached when specs came back but neither hole type is True, so no label is
                ' drawn.
                MessageBox.Show("Could not retrieve the drill and rout details.  This is a fatal error.  Please contact TeldeVan Technical Support.", "Fatal Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clicking a layer label shows that layer's margins and, if any side failed, selects its
    ''' offending elements.
    ''' </summary>
    Private Sub lblLabel_Click(ByVal sender As Object, ByVal ea As EventArgs)
        Dim lblLabel As Label = CType(sender, Label)
        DisplayValuesAssociatedWithLabel(lblLabel.Name)
    End Sub

    ''' <summary>
    ''' Parses the single GetDimensions line as comma-separated fields, with LLx, LLy, URx and URy
    ''' at positions 1 to 4, using US number format. Each field has its own Try, so a bad field
    ''' keeps its previous value while the others are still read. Any line count other than one
    ''' leaves all extents unchanged.
    ''' </summary>
    Private Sub DetermineCoordinates(ByVal strBoardOrDrill As String)
        If Not (cstrDimensions.Count = 1) Then
            MessageBox.Show(cstrDimensions.Count.ToString() & " line(s) found in response to ""GetDimensions""." & vbCrLf & vbCrLf & "Only one line expected.", "Unexpected Line Count", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Else
            Dim astrDimensionParts() As String = cstrDimensions(0).Split(","c)
            Dim strURx, strURy, strLLx, strLLy As String
            If strBoardOrDrill = "Board" Then
                Try
                    dblBoard_URx = c2dbl(astrDimensionParts(3).Trim(), ciUS)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
                Try
                    dblBoard_LLx = c2dbl(astrDimensionParts(1).Trim(), ciUS)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
                Try
                    dblBoard_URy = c2dbl(astrDimensionParts(4).Trim(), ciUS)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
                Try
                    dblBoard_LLy = c2dbl(astrDimensionParts(2).Trim(), ciUS)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            Else
                Try
                    dblDrill_URx = c2dbl(astrDimensionParts(3).Trim(), ciUS)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
                Try
                    dblDrill_LLx = c2dbl(astrDimensionParts(1).Trim(), ciUS)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
                Try
                    dblDrill_URy = c2dbl(astrDimensionParts(4).Trim(), ciUS)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
                Try
                    dblDrill_LLy = c2dbl(astrDimensionParts(2).Trim(), ciUS)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            End If
            ' Only the drill extents are formatted, with at least three decimals (1.5 becomes
            ' "1.500"). For the board outline, strLayerType matches no case below, so nothing is
            ' appended.
            strURx = dblDrill_URx.ToString("#####0.000###", ciUS)
            strURy = dblDrill_URy.ToString("#####0.000###", ciUS)
            strLLx = dblDrill_LLx.ToString("#####0.000###", ciUS)
            strLLy = dblDrill_LLy.ToString("#####0.000###", ciUS)
            Select Case strLayerType
                Case "PlatedDrills"
                    cstrDimensionResults.Add("PlatedDrills | " & strURx & " | " & strURy & " | " & strLLx & " | " & strLLy)
                Case "NonPlatedDrills"
                    cstrDimensionResults.Add("NonPlatedDrills | " & strURx & " | " & strURy & " | " & strLLx & " | " & strLLy)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Resets every flag, then for each drill line derives margins against the stored board
    ''' extents. Example in inches: board LL (0, 0) UR (4, 3) and drill LL (-0.01, 0.1) UR (3.9,
    ''' 2.9) give left -0.01, right 0.1, top 0.1 and bottom 0.1, so only the left flag is set and
    ''' the status is Error.
    ''' </summary>
    Private Function CheckResults() As String
        Dim strStatus As String = "OK"
        intPlatedDrills_MarginLeft = 0
        intPlatedDrills_MarginRight = 0
        intPlatedDrills_MarginTop = 0
        intPlatedDrills_MarginBottom = 0
        intNonPlatedDrills_MarginLeft = 0
        intNonPlatedDrills_MarginRight = 0
        intNonPlatedDrills_MarginTop = 0
        intNonPlatedDrills_MarginBottom = 0
        ' strStatus is not reset per layer, so once an earlier layer has failed, later layers'
        ' status labels also get image 1.
        For Each strNext In cstrDimensionResults
            Dim strLeft, strRight, strTop, strBottom As String
            Try
                astrNextParts = strNext.Split("|"c)
                strLayerType = astrNextParts(0).Trim()
                dblDrill_URx = c2dbl(astrNextParts(1).Trim(), ciUS)
                dblDrill_URy = c2dbl(astrNextParts(2).Trim(), ciUS)
                dblDrill_LLx = c2dbl(astrNextParts(3).Trim(), ciUS)
                dblDrill_LLy = c2dbl(astrNextParts(4).Trim(), ciUS)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
                ' A parse failure ends the whole check with "Error", leaving the flags and margin
                ' lines as far as they had been built.
                Return "Error"
            End Try
            ' Left and bottom subtract the board's lower-left corner from the drill's; right and
            ' top subtract the drill's upper-right corner from the board's, so a margin inside the
            ' board is positive. Each delta is converted only when the editor units differ from
            ' the rule-set size units.
            dblDeltaLeft = dblDrill_LLx - dblBoard_LLx
            If strVMEZUnits <> DFMRuleSetUnits_Size Then dblDeltaLeft = ConvertNumber(dblDeltaLeft, strVMEZUnits, DFMRuleSetUnits_Size)
            dblDeltaRight = dblBoard_URx - dblDrill_URx
            If strVMEZUnits <> DFMRuleSetUnits_Size Then dblDeltaRight = ConvertNumber(dblDeltaRight, strVMEZUnits, DFMRuleSetUnits_Size)
            dblDeltaTop = dblBoard_URy - dblDrill_URy
            If strVMEZUnits <> DFMRuleSetUnits_Size Then dblDeltaTop = ConvertNumber(dblDeltaTop, strVMEZUnits, DFMRuleSetUnits_Size)
            dblDeltaBottom = dblDrill_LLy - dblBoard_LLy
            If strVMEZUnits <> DFMRuleSetUnits_Size Then dblDeltaBottom = ConvertNumber(dblDeltaBottom, strVMEZUnits, DFMRuleSetUnits_Size)
            strLeft = ""
            strRight = ""
            strTop = ""
            strBottom = ""
            ' Formatted with three or four decimals in the rule-set culture, so -0.01 becomes
            ' "-0.010".
            strLeft = dblDeltaLeft.ToString("#####0.000#", m_DFMRuleSetCulture)
            strRight = dblDeltaRight.ToString("#####0.000#", m_DFMRuleSetCulture)
            strTop = dblDeltaTop.ToString("#####0.000#", m_DFMRuleSetCulture)
            strBottom = dblDeltaBottom.ToString("#####0.000#", m_DFMRuleSetCulture)
            cstrMarginValues.Add(strLayerType & " | " & strLeft & " | " & strRight & " | " & strTop & " | " & strBottom & " | " & DFMRuleSetUnits_Size)
            Select Case strLayerType
                Case "PlatedDrills"
                    ' A margin of exactly zero is not flagged; only a negative margin is.
                    If dblDeltaLeft < 0 Then
                        strStatus = "Error"
                        intPlatedDrills_MarginLeft = 1
                    End If
                    If dblDeltaRight < 0 Then
                        strStatus = "Error"
                        intPlatedDrills_MarginRight = 1
                    End If
                    If dblDeltaTop < 0 Then
                        strStatus = "Error"
                        intPlatedDrills_MarginTop = 1
                    End If
                    If dblDeltaBottom < 0 Then
                        strStatus = "Error"
                        intPlatedDrills_MarginBottom = 1
                    End If
                    Dim lblStatus As Label = Nothing
                    Dim ctlControl As Control
                    ' The status label is found by its name, "lblStatus" plus the layer type,
                    ' which matches the names DrawControls creates.
                    For Each ctlControl In grpLayerType.Controls
                        If ctlControl.GetType().Name = "Label" Then
                            lblStatus = CType(ctlControl, Label)
                            If lblStatus.Name = "lblStatus" & strLayerType Then
                                If strStatus = "Error" Then
                                    lblStatus.ImageIndex = 1
                                Else
                                    lblStatus.ImageIndex = 0
                                End If
                            End If
                        End If
                    Next
                Case "NonPlatedDrills"
                    If dblDeltaLeft < 0 Then
                        strStatus = "Error"
                        intNonPlatedDrills_MarginLeft = 1
                    End If
                    If dblDeltaRight < 0 Then
                        strStatus = "Error"
                        intNonPlatedDrills_MarginRight = 1
                    End If
                    If dblDeltaTop < 0 Then
                        strStatus = "Error"
                        intNonPlatedDrills_MarginTop = 1
                    End If
                    If dblDeltaBottom < 0 Then
                        strStatus = "Error"
                        intNonPlatedDrills_MarginBottom = 1
                    End If
                    Dim lblStatus As Label = Nothing
                    For Each ctlControl As Control In grpLayerType.Controls
                        If ctlControl.GetType().Name = "Label" Then
                            lblStatus = CType(ctlControl, Label)
                            If lblStatus.Name = "lblStatus" & strLayerType Then
                                If strStatus = "Error" Then
                                    lblStatus.ImageIndex = 1
                                Else
                                    lblStatus.ImageIndex = 0
                                End If
                            End If
                        End If
                    Next
            End Select
        Next
        Return strStatus
    End Function

    Private Sub PopulateMargins()
        ' Formats the most recent deltas, which belong to the last layer CheckResults processed,
        ' to three decimals in the current culture, followed by the rule-set geometry units.
        Dim strLeft As String = Format(dblDeltaLeft, "##0.000")
        Dim strRight As String = Format(dblDeltaRight, "##0.000")
        Dim strTop As String = Format(dblDeltaTop, "##0.000")
        Dim strBottom As String = Format(dblDeltaBottom, "##0.000")
        txtLeft.Text = strLeft & " " & DFMRuleSetUnits_Geometry
        txtRight.Text = strRight & " " & DFMRuleSetUnits_Geometry
        txtTop.Text = strTop & " " & DFMRuleSetUnits_Geometry
        txtBottom.Text = strBottom & " " & DFMRuleSetUnits_Geometry
    End Sub

    Private Sub SelectElementsOutsideOutline(ByVal strLayerType As String)
        ' The element counts response sets strEmptyLayerNumber, which the following commands use
        ' as a scratch layer.
        WF_DFMResults("", "GetElementCounts, False, False, All")
        Dim strBoardOutlineLayerNumber As String = GetLayerNumberOf("BoardOutline", cstrLayerNames)
        ' The board outline is saved to a temporary file in TempDirectory and loaded into the
        ' scratch layer, which is then made visible and passed to TracesToPolygon.
        Dim strBinFile As String = TempDirectory & "\TempBoardOutline.bin"
        WF_DFMResults("", "SaveBinFile, " & strBinFile & ", All, True, " & strBoardOutlineLayerNumber)
        WF_DFMResults("", "LoadBinFile, " & strBinFile & ",100, " & strEmptyLayerNumber & ", BOL")
        WF_DFMResults("", "SetLayerVisibility, On, " & strEmptyLayerNumber)
        WF_DFMResults("", "TracesToPolygon, " & strEmptyLayerNumber)
        Dim strLayerNumber As String = GetLayerNumberOf(strLayerType, cstrLayerNames)
        If strLayerNumber <> "" Then
            ' Elements of the drill layer are selected with the scratch layer as the delimiter,
            ' and then the scratch layer's data is deleted. If the drill layer number is not
            ' found, nothing is selected and no message is shown.
            WF_DFMResults("", "SelectElementsDelimitedBy, " & strEmptyLayerNumber & ", False, Any, False, " & strLayerNumber)
            WF_DFMResults("", "DeleteData, " & strEmptyLayerNumber)
            ' The internal type name is turned into the display text used in the message.
            Select Case strLayerType
                Case "PlatedDrills"
                    strLayerType = "Plated Drills"
                Case "NonPlatedDrills"
                    strLayerType = "NonPlated Drills"
            End Select
            MessageBox.Show("One or more elements on the " & strLayerType & " layer either intersect the board outline or are located outside of the board outline." & vbCrLf & vbCrLf & "The offending elements have been selected in " & EditorName & "." & vbCrLf & "You can press the ""Delete"" key to remove the elements, or you can move them so they are located inside the board outline." & vbCrLf & vbCrLf & "If the Drill Data is not aligned, you can click on the ""Auto Align Drill Data"" button to align the data." & vbCrLf & vbCrLf & "Click on the ""ReCheck"" button after you have made corrections.", "Elements Outside Board Outline", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End If
    End Sub

    Public Overrides Function RunDFMReview() As Collection(Of String)
        ' Can run without the form having been loaded, so the handlers are attached first. The
        ' result holds three items in fixed order: status, error count and warning count.
        If Not blnMeLoadedAlready Then LoadDFMControlFromFormReport("")
        Dim cstrResults As New Collection(Of String)
        Me.Cursor = Cursors.WaitCursor
        PerformCheck()
        Me.Cursor = Cursors.Arrow
        cstrResults.Add(DFMStatus)
        cstrResults.Add(ErrorQty.ToString())
        cstrResults.Add(WarningQty.ToString())
        Return cstrResults
    End Function

    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)
    End Sub
End Class
