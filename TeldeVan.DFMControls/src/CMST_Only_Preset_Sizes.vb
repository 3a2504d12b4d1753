''' <summary>
''' Checks a board's drill tool diameters against a rule set's list of preset allowed sizes and lets
''' the user replace each offending diameter with an allowed one. PerformCheck reads which hole
''' types exist and asks the host for layer names, units and tool rows through WF_DFMResults, and
''' ProcessDFMResults files each reply into the fields the later steps read. For each hole type,
''' PerformCheckForLayerType builds two label grids and marks every tool OK or error in
''' aintImageIndex. CorrectDrillSizes then selects the first error and highlights its closest,
''' smaller and larger allowed candidates. The Select buttons send SetToolDiameter for the selected
''' tool, re-read the tool list and move on to the next error, while UpdateFormReport writes
''' per-tool diameters and hole counts to the form's XML report.
''' </summary>
Public Class CMST_Only_Preset_Sizes
    ''' <summary>
    ''' Units text read from the fifth field of a tool row or from an allowed-size entry; several
    ''' methods reuse it as scratch, so its value only holds within the method that last set it.
    ''' </summary>
    Dim strVMEZUnitsWhenSaved As String = ""
    ''' <summary>
    ''' Set by the first PerformCheck so AddEventHandlers runs once; without it every new check
    ''' would attach the Select and header handlers again and each click would run them repeatedly.
    ''' </summary>
    Dim blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' Gates the OK/Error decision and the Next/Advance properties: PerformCheck sets it True just
    ''' before the last hole type it checks, so earlier passes update the grids but leave the step
    ''' status alone. With no drill types present it stays False.
    ''' </summary>
    Dim blnBothPlatedAndNonPlatedChecked As Boolean = False
    Dim m_MyToolSizes As String = TempDirectory & "\MyToolSizes.txt"
    ''' <summary>
    ''' Set by any Select button click; from then on GetDrillInfo and GetRoutInfo replies go only to
    ''' cstrNewInfo, so cstrOriginalInfo stays empty after its next clear.
    ''' </summary>
    Dim blnDrillDataChanged As Boolean = False
    ''' <summary>
    ''' Layer number of the hole type being read, as returned by GetLayerNumberOf from
    ''' cstrLayerNames.
    ''' </summary>
    Dim strDrillLayerNumber As String = ""
    ''' <summary>
    ''' Layer names from the GetF10LayerNames reply; GetLayerNumberOf looks hole types up in it, so
    ''' it must be filled before any drill info request.
    ''' </summary>
    Dim cstrLayerNames As New ObjectModel.Collection(Of String)
    ''' <summary>
    ''' References into the two grids: the user's selected tool label, the larger, smaller and
    ''' closest candidates found by GetLabelValues, and the available size the user clicked. A
    ''' Nothing candidate means that choice does not exist and its button stays disabled.
    ''' </summary>
    Dim lblMySelectedToolSize, lblSetLarger, lblSetSmaller, lblSetClosest, lblSelectedFinishedAvailableSize As Label
    ''' <summary>
    ''' Background for the smaller candidate; the larger one uses the field below, and the closest
    ''' is painted yellow over either.
    ''' </summary>
    Dim m_Color_SelectSmaller As Color = Color.FromArgb(255, 192, 192)
    Dim m_Color_SelectLarger As Color = Color.FromArgb(192, 255, 192)
    ''' <summary>
    ''' Raw tool rows from the first drill or rout info reply of a check, before any diameter is
    ''' changed.
    ''' </summary>
    Dim cstrOriginalInfo As New ObjectModel.Collection(Of String)
    ''' <summary>
    ''' Tool rows with the host unit string appended as an extra comma field, which
    ''' PopulateMyToolCodesAndMyDrillSizesCollections reads at index 4.
    ''' </summary>
    Dim cstrNewInfo As New ObjectModel.Collection(Of String)
    ''' <summary>
    ''' Tool codes in reply order, parallel to cstrOriginalSizes and aintImageIndex; an index here
    ''' equals the two-digit suffix of the matching lblMySize and lblOKOrError labels.
    ''' </summary>
    Dim cstrOriginalToolCodes As New ObjectModel.Collection(Of String)
    ''' <summary>
    ''' Each tool diameter converted to the rule set's drill units and formatted "###0.000#" plus a
    ''' space and the unit, the same form the allowed lists use, so list membership is a plain
    ''' string comparison.
    ''' </summary>
    Dim cstrOriginalSizes As New ObjectModel.Collection(Of String)
    ''' <summary>
    ''' Raw entries joined from AllowedDrillSizes and AllowedRoutSizes before PopulateAllowedSizes
    ''' splits them by type.
    ''' </summary>
    Dim cstrAllowedSizes As New ObjectModel.Collection(Of String)
    ''' <summary>
    ''' One allowed list per hole type, each entry "value unit" in the same format as
    ''' cstrOriginalSizes; GetLabelValues treats the first entry of a list as the smallest and the
    ''' last as the largest.
    ''' </summary>
    Dim cstrAllowedPlatedDrillSizes As New ObjectModel.Collection(Of String)
    Dim cstrAllowedNonPlatedDrillSizes As New ObjectModel.Collection(Of String)
    Dim cstrAllowedPlatedRoutSizes As New ObjectModel.Collection(Of String)
    Dim cstrAllowedNonPlatedRoutSizes As New ObjectModel.Collection(Of String)
    ''' <summary>
    ''' Image index per tool, 0 for OK and 1 for error, indexed like cstrOriginalSizes;
    ''' SetOKOrErrorImages copies it onto the lblOKOrError labels and CorrectDrillSizes corrects the
    ''' first 1 it finds.
    ''' </summary>
    Dim aintImageIndex As Integer()
    ''' <summary>
    ''' Count of error entries in aintImageIndex from the last UpdateErrorStatus, published as the
    ''' ErrorCount property.
    ''' </summary>
    Dim intNumberOfSizeErrors As Integer = 0
    ''' <summary>
    ''' "Key = True/False" lines from GetDrillRoutSpecs saying which hole types the board has.
    ''' </summary>
    Dim cstrDrillRoutSpecs As New ObjectModel.Collection(Of String)
    ''' <summary>
    ''' Starts True, so plated holes are assumed until the spec says otherwise; the other three
    ''' flags start False.
    ''' </summary>
    Dim blnContainsPlatedThroughHoles As Boolean = True
    Dim blnContainsNonPlatedThroughHoles As Boolean = False
    Dim blnContainsPlatedInternalRouts As Boolean = False
    Dim blnContainsNonPlatedInternalRouts As Boolean = False
    ''' <summary>
    ''' Hole type currently shown, "PlatedDrills" or "NonPlatedDrills"; GetLabelValues,
    ''' CorrectDrillSize and the available-grid scroll helper read this field rather than an
    ''' argument, so it must be set before they run.
    ''' </summary>
    Dim strLayerType As String = ""
    ''' <summary>
    ''' Raw drill rows used only while building the report; filled by the GetDrillInfo reply when
    ''' blnUpdatingReport is True.
    ''' </summary>
    Dim cstrDrillInfo As New ObjectModel.Collection(Of String)
    ''' <summary>
    ''' Routes GetDrillInfo replies into cstrDrillInfo instead of the working lists;
    ''' UpdateFormReport sets it and PerformCheck clears it.
    ''' </summary>
    Dim blnUpdatingReport As Boolean = False

    ''' <summary>
    ''' Wires the five Select buttons to one shared handler that tells them apart by Name, and the
    ''' two hole-type header labels to another.
    ''' </summary>
    Private Sub AddEventHandlers()
        AddHandler btnSelectClosestForAll.Click, AddressOf btnSelect_Click
        AddHandler btnSelectClosest.Click, AddressOf btnSelect_Click
        AddHandler btnSelectSelected.Click, AddressOf btnSelect_Click
        AddHandler btnSelectSmaller.Click, AddressOf btnSelect_Click
        AddHandler btnSelectLarger.Click, AddressOf btnSelect_Click

        AddHandler lblPlatedDrills.Click, AddressOf lblLabel_Click
        AddHandler lblNonPlatedDrills.Click, AddressOf lblLabel_Click
    End Sub


    ''' <summary>
    ''' Applies one allowed size to the selected tool. The chosen text is converted from rule-set
    ''' drill units to the host's units and sent as SetToolDiameter. The tool list is then re-read,
    ''' the row is marked OK and CorrectDrillSizes moves the selection to the next error.
    ''' </summary>
    Private Sub btnSelect_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        Dim strSelectedNewDrillSize As String = ""
        Dim intSelectedToolSizeIndex As Integer = -1
        ' The tool's index comes from the last two characters of the selected label's name, e.g.
        ' "lblMySize07" gives 7; -1 means no tool is selected.
        If lblMySelectedToolSize IsNot Nothing Then intSelectedToolSizeIndex = CInt(lblMySelectedToolSize.Name.Substring(lblMySelectedToolSize.Name.Length - 2))
        Dim btnClicked As Button = CType(sender, Button)
        Select Case btnClicked.Name
            ' Repeats Select Closest until the step status is OK. Each click fixes the selected
            ' tool, and CorrectDrillSizes then selects the next error, so the loop walks the error
            ' list. It stops with a prompt when the next tool lies exactly midway between two
            ' allowed sizes and so has no closest label.
            Case "btnSelectClosestForAll"
                While DFMStatus <> "OK"
                    btnSelectClosest.PerformClick()
                    If lblSetClosest Is Nothing Then
                        MessageBox.Show("The diameter of your drill size is equidistant" & ControlChars.CrLf & "between the smaller and larger values shown to the right." & ControlChars.CrLf & ControlChars.CrLf & "Smart DFM cannot automatically choose a value." & ControlChars.CrLf & ControlChars.CrLf & "Please click on ""Select Smaller"" or ""Select Larger"" to make your choice.", "Please Make a Selection", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit While
                    End If
                End While
                ' Returns here because each repeated click has already applied its size and
                ' refreshed the grids.
                Exit Sub
            Case "btnSelectClosest"
                strSelectedNewDrillSize = lblSetClosest.Text
                blnDrillDataChanged = True
            Case "btnSelectSelected"
                strSelectedNewDrillSize = lblSelectedFinishedAvailableSize.Text
                blnDrillDataChanged = True
            Case "btnSelectSmaller"
                strSelectedNewDrillSize = lblSetSmaller.Text
                blnDrillDataChanged = True
            Case "btnSelectLarger"
                strSelectedNewDrillSize = lblSetLarger.Text
                blnDrillDataChanged = True
            Case Else
                MessageBox.Show("Additional cases need to be handled in Only_Preset_Sizes; btnButton_Click;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select

        If intSelectedToolSizeIndex = -1 Then
            MessageBox.Show("No tool size is selected in the """ & grpMySizes.Text & """ list." & ControlChars.CrLf & ControlChars.CrLf & "Please click on the size that you wish to modify.", "No Tool Size Selected", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Drops the first character of the stored tool code; the status text below puts a T in
            ' front of what remains.
            Dim strOriginalToolCode As String = cstrOriginalToolCodes(intSelectedToolSizeIndex).Substring(1)
            Dim dblNewDrillSizeInches As Double = 0
            Try
                ' Candidate text is in the rule set's culture, as PopulateAllowedSizes and
                ' GetLabelValues format it; on a parse failure the message shows and the size
                ' stays 0.
                dblNewDrillSizeInches = c2dbl(strSelectedNewDrillSize, m_DFMRuleSetCulture)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
            ' Despite the variable's name, after this step it holds the size in the host's units,
            ' which is the unit SetToolDiameter is sent in.
            If strVMEZUnits <> DFMRuleSetUnits_Drill Then
                dblNewDrillSizeInches = ConvertNumber(dblNewDrillSizeInches, DFMRuleSetUnits_Drill, strVMEZUnits)
            End If
            Dim strNewDrillSize As String = ""
            ' Sent with US culture and three to six decimals whatever culture the rule set uses,
            ' e.g. 0.5 becomes "0.500" and 0.03125 stays "0.03125".
            strNewDrillSize = dblNewDrillSizeInches.ToString("#####0.000###", ciUS)
            ' ProcessDFMResults takes no action on the SetToolDiameter reply; the new diameter is
            ' seen only through the re-read below.
            WF_DFMResults("", "SetToolDiameter, " & strOriginalToolCode & ", " & strNewDrillSize)
            ' Status text for the host; it quotes the original converted size and the chosen size,
            ' both in rule-set drill units.
            SetEZPCBQuoteProperty("Status Text", "Tool Code (T" & strOriginalToolCode & ") changed from " & cstrOriginalSizes(intSelectedToolSizeIndex) & " to " & strSelectedNewDrillSize & " on ")
            ' Re-reads the tool list so cstrOriginalSizes holds the new diameter before the images
            ' and status are refreshed.
            UpdateToolCodeInformation(strLayerType)
            ' Shows the chosen text on the existing label instead of rebuilding the grid, so label
            ' names and positions stay unchanged.
            lblMySelectedToolSize.Text = strSelectedNewDrillSize
            ' Marks this tool OK directly, since the chosen text came from the allowed list,
            ' rather than re-running UpdateOKOrErrorImageIndex.
            aintImageIndex(intSelectedToolSizeIndex) = 0
            SetOKOrErrorImages()
            UpdateErrorStatus(strLayerType)
            ' Selects the next error, or clears the selection and disables the Select buttons when
            ' none is left.
            CorrectDrillSizes()
            ' Same status and advance logic as the end of PerformCheckForLayerType, evaluated only
            ' once every present hole type has been checked.
            If blnBothPlatedAndNonPlatedChecked = True Then
                DetermineDFMStatus()
                If DFMStatus = "OK" Then
                    SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
                    ' Advances on its own only in Auto mode and only when this step is not the one
                    ' the run should stop after.
                    If AutoOrManual = "Auto" Then If StopAfter <> DFMTitle Then SetEZPCBQuoteProperty("Advance", "True")
                Else
                    SetEZPCBQuoteProperty("NextButtonStatus", "Disabled")
                End If
            End If
            WF_DFMResults("Yes", "")
        End If

    End Sub

    ''' <summary>
    ''' Switches the grids to the clicked hole type and re-runs its check, which also re-reads that
    ''' layer's tool list from the host.
    ''' </summary>
    Private Sub lblLabel_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        Dim lblLabel As Label = CType(sender, Label)
        SetLabelColors(lblLabel.Name)

        Select Case lblLabel.Name
            Case "lblPlatedDrills"
                strLayerType = "PlatedDrills"
                PerformCheckForLayerType("PlatedDrills")
            Case "lblNonPlatedDrills"
                strLayerType = "NonPlatedDrills"
                PerformCheckForLayerType("NonPlatedDrills")
            Case "lblPlatedRouts"
                PerformCheckForLayerType("PlatedInternalRouts")
            Case "lblNonPlatedRouts"
                PerformCheckForLayerType("NonPlatedInternalRouts")
            Case Else
                Exit Sub
        End Select

    End Sub


    Private Sub SCQT_Only_Preset_Drill_Sizes_Load(ByVal sender As System.Object, ByVal ea As System.EventArgs) Handles MyBase.Load
    End Sub

#Region "DFM Subs"
    ''' <summary>
    ''' Ignores the saved text and only enables the host's Back and Float buttons.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        SetEZPCBQuoteProperty("BackButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Enabled")
    End Sub

    ''' <summary>
    ''' Keeps the run mode, the stop-after title and this step's title, which later decide whether
    ''' an OK result advances automatically, then starts the check.
    ''' </summary>
    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)
        AutoOrManual = strAutoOrManual
        StopAfter = strStopAfter
        DFMTitle = strDFMTitle
        PerformCheck()
    End Sub

    ''' <summary>
    ''' Full check: reads the board's hole-type flags, gets layer names and units from the host,
    ''' rebuilds the allowed lists, and checks non-plated drills before plated drills so the plated
    ''' grid is the one left on screen.
    ''' </summary>
    Private Sub PerformCheck()
        ' Handlers are attached once per control instance; later checks reuse them.
        If blnMeLoadedAlready = False Then
            AddEventHandlers()
            blnMeLoadedAlready = True
        End If

        ' Reset so a repeated check decides status only on its last pass, and so drill info
        ' replies feed the working lists rather than the report.
        blnBothPlatedAndNonPlatedChecked = False
        blnUpdatingReport = False
        If cstrDrillRoutSpecs.Count <> 0 Then cstrDrillRoutSpecs.Clear()
        ' Replaces the spec list with a fresh one; the Clear above only empties the old collection
        ' object.
        cstrDrillRoutSpecs = GetDrillRoutSpecs()
        For Each strNext In cstrDrillRoutSpecs
            'Split array for the MAIN section of the array
            astrNextParts = strNext.Split(New Char() {"="c})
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
                Case "ContainsPlatedInternalRouts"
                    If astrNextParts(1).Trim = "True" Then
                        blnContainsPlatedInternalRouts = True
                    Else
                        blnContainsPlatedInternalRouts = False
                    End If
                Case "ContainsNonPlatedInternalRouts"
                    If astrNextParts(1).Trim = "True" Then
                        blnContainsNonPlatedInternalRouts = True
                    Else
                        blnContainsNonPlatedInternalRouts = False
                    End If
                ' An unknown key only shows the message and leaves every flag unchanged.
                Case Else
                    MessageBox.Show("Additional cases need to be handled in CMST_Only_Preset_Sizes; PerformCheck;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Select
        Next

        ' Layer names must arrive before CheckForUniqueDrillCodes looks up the plated layer, and
        ' the units before tool rows are read, since ProcessDFMResults appends them to each row.
        WF_DFMResults("", "GetF10LayerNames")
        WF_DFMResults("", "GetUnits")
        ' Rebuilt on every check from AllowedDrillSizes and AllowedRoutSizes.
        PopulateAllowedSizes()
        Dim strErr As String = CheckForUniqueDrillCodes()

        ' Both header labels start hidden, and only the hole types the board has are shown again.
        lblPlatedDrills.Visible = False
        lblStatus_PlatedDrills.Visible = False
        lblNonPlatedDrills.Visible = False
        lblStatus_NonPlatedDrills.Visible = False
        ' Non-plated drills are checked first; if the board has no plated drills this is the last
        ' pass, so status may be decided here.
        If blnContainsNonPlatedThroughHoles = True Then
            lblNonPlatedDrills.Visible = True
            lblStatus_NonPlatedDrills.Visible = True
            strLayerType = "NonPlatedDrills"
            SetLabelColors("lblNonPlatedDrills")
            If blnContainsPlatedThroughHoles = False Then blnBothPlatedAndNonPlatedChecked = True
            PerformCheckForLayerType(strLayerType)
        End If

        ' Plated drills are checked last, so when plated holes exist status is decided on this
        ' pass, and DetermineDFMStatus then reads the plated grid shown on screen.
        If blnContainsPlatedThroughHoles = True Then
            lblPlatedDrills.Visible = True
            lblStatus_PlatedDrills.Visible = True
            strLayerType = "PlatedDrills"
            SetLabelColors("lblPlatedDrills")
            blnBothPlatedAndNonPlatedChecked = True
            PerformCheckForLayerType(strLayerType)
        End If

    End Sub

    ''' <summary>
    ''' Runs one hole type end to end: read its tools, draw the allowed grid, title the groups,
    ''' parse and draw the user's sizes, mark each OK or error, then select the first error. The
    ''' order matters because each step reads lists that the step before fills.
    ''' </summary>
    Private Sub PerformCheckForLayerType(ByVal strLayerTypeToCheck As String)
        ' Requests this layer's tool rows; cstrNewInfo must be filled before
        ' PopulateMyToolCodesAndMyDrillSizesCollections runs below.
        PopulateOriginalDrillSizesCollection(strLayerTypeToCheck)
        ' Drawn before any candidate lookup, since GetLabel finds candidates by their text among
        ' these labels.
        AddAllowableSizeLabels(strLayerTypeToCheck)
        Select Case strLayerTypeToCheck
            Case "PlatedDrills"
                grpMySizes.Text = "My Plated Drill Sizes" & " (" & DFMRuleSetUnits_Size & ")"
                grpAvailableSizes.Text = "Finished Hole Sizes Available" & " (" & DFMRuleSetUnits_Drill & ")"
            Case "NonPlatedDrills"
                grpMySizes.Text = "My Non Plated Drill Sizes" & " (" & DFMRuleSetUnits_Size & ")"
                grpAvailableSizes.Text = "Finished Hole Sizes Available" & " (" & DFMRuleSetUnits_Drill & ")"
            Case "PlatedInternalRouts"
                grpMySizes.Text = "My Plated Rout Sizes" & " (" & DFMRuleSetUnits_Size & ")"
                grpAvailableSizes.Text = "Finished Hole Sizes Available" & " (" & DFMRuleSetUnits_Drill & ")"
            Case "NonPlatedInternalRouts"
                grpMySizes.Text = "My Non Plated Rout Sizes" & " (" & DFMRuleSetUnits_Size & ")"
                grpAvailableSizes.Text = "Finished Hole Sizes Available" & " (" & DFMRuleSetUnits_Drill & ")"
        End Select

        ' Parses tool codes and sizes from the rows read above, converting each size to rule-set
        ' drill units.
        PopulateMyToolCodesAndMyDrillSizesCollections(strLayerTypeToCheck)
        AddMyDrillSizeLabels(strLayerTypeToCheck)
        ' Each hole type is judged against its own allowed list; a two-entry list is treated as a
        ' range rather than as two sizes.
        Select Case strLayerTypeToCheck
            Case "PlatedDrills"
                UpdateOKOrErrorImageIndex(cstrAllowedPlatedDrillSizes)
            Case "NonPlatedDrills"
                UpdateOKOrErrorImageIndex(cstrAllowedNonPlatedDrillSizes)
            Case "PlatedInternalRouts"
                UpdateOKOrErrorImageIndex(cstrAllowedPlatedRoutSizes)
            Case "NonPlatedInternalRouts"
                UpdateOKOrErrorImageIndex(cstrAllowedNonPlatedRoutSizes)
            Case Else
                MessageBox.Show("Additional cases need to be handled in CMST_Only_Preset_Sizes; AddAllowableSizeLabels;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select

        ' Images are applied and errors counted only after aintImageIndex has been sized to the
        ' new tool list.
        SetOKOrErrorImages()
        UpdateErrorStatus(strLayerTypeToCheck)

        'DIM BUTTONS AND SUCH
        btnSelectClosestForAll.Enabled = False
        ' All Select buttons start disabled; CorrectDrillSizes or a later click enables those that
        ' have a candidate.
        btnSelectClosest.Enabled = False
        btnSelectSelected.Enabled = False
        btnSelectLarger.Enabled = False
        btnSelectSmaller.Enabled = False
        ' In review mode CorrectDrillSizes has already set DFMStatus, and this return skips the
        ' selection, auto-advance and the final host call.
        If CorrectDrillSizes() = "RunningDFMReview" Then Exit Sub
        If blnBothPlatedAndNonPlatedChecked = True Then
            DetermineDFMStatus()
            If DFMStatus = "OK" Then
                SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
                If AutoOrManual = "Auto" Then If StopAfter <> DFMTitle Then SetEZPCBQuoteProperty("Advance", "True")
            Else
                SetEZPCBQuoteProperty("NextButtonStatus", "Disabled")
            End If
        End If
        WF_DFMResults("Yes", "")
    End Sub

    ''' <summary>
    ''' With plated holes present, shows only the plated layer, makes it active and asks the host
    ''' for UniqueShapes on it; ProcessDFMResults reads the reply. The returned string is always
    ''' empty.
    ''' </summary>
    Private Function CheckForUniqueDrillCodes() As String
        Dim strErr As String = ""
        Dim strLayerNum As String = ""
        If blnContainsPlatedThroughHoles = True Then
            strLayerNum = GetLayerNumberOf("PlatedDrills", cstrLayerNames)
            WF_DFMResults("", "SetLayerVisibility, Only, " & strLayerNum)
            WF_DFMResults("", "SetActiveLayer, " & strLayerNum)
            WF_DFMResults("", "UniqueShapes, False, True, 0")
        End If

        Return strErr
    End Function

    ''' <summary>
    ''' Receives each host reply. The command name is the part of the event argument before the
    ''' first comma, e.g. "GetDrillInfo, 3" is handled as GetDrillInfo, and the reply is read by
    ''' ReadDFMResultsFile from strReturnedFromVMEZQ.
    ''' </summary>
    Public Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)
        Dim strEventArgument As String = ""
        If DoDFM_EventArgument.IndexOf(","c) = -1 Then
            strEventArgument = DoDFM_EventArgument
        Else
            Dim astrEventArgument() As String
            astrEventArgument = DoDFM_EventArgument.Split(New Char() {","c})
            strEventArgument = astrEventArgument(0).Trim
        End If

        Select Case strEventArgument
            ' Replaces the layer name list; a read failure shows the error and leaves the list
            ' cleared.
            Case "GetF10LayerNames"
                If cstrLayerNames.Count <> 0 Then cstrLayerNames.Clear()
                Try
                    cstrLayerNames = ReadDFMResultsFile(strReturnedFromVMEZQ)
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Error While Trying To Get F10 Layer Names", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            ' Only the first reply line is used. "inch" is shortened to "in", and any other unit
            ' string is kept as the host sent it; later tool rows get this value appended.
            Case "GetUnits"
                Dim cstrVMEZUnits As New ObjectModel.Collection(Of String)
                cstrVMEZUnits = ReadDFMResultsFile(strReturnedFromVMEZQ)
                strVMEZUnits = cstrVMEZUnits(0).Trim
                Select Case strVMEZUnits
                    Case "inch"
                        strVMEZUnits = "in"
                    Case Else
                        'Do nothing
                End Select

            ' Three routes: in report mode the raw rows replace cstrDrillInfo; before any size
            ' change they go to cstrOriginalInfo and, with units appended, to cstrNewInfo; after a
            ' change only the appended form goes to cstrNewInfo.
            Case "GetDrillInfo"
                ' This local hides the field of the same name; the report branch reaches the field
                ' through Me.
                Dim cstrDrillInfo As New ObjectModel.Collection(Of String)
                If blnUpdatingReport = True Then
                    If Me.cstrDrillInfo.Count <> 0 Then Me.cstrDrillInfo.Clear()
                    Me.cstrDrillInfo = ReadDFMResultsFile(strReturnedFromVMEZQ)
                Else
                    If blnDrillDataChanged = False Then
                        Try
                            cstrDrillInfo = ReadDFMResultsFile(strReturnedFromVMEZQ)
                            If cstrDrillInfo.Count <> 0 Then
                                For Each strNext In cstrDrillInfo
                                    cstrOriginalInfo.Add(strNext)
                                    cstrNewInfo.Add(strNext & ", " & strVMEZUnits)
                                Next
                            End If
                        Catch ex As Exception
                            MessageBox.Show(ex.Message, "Error While Trying To Get Drill Info", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try
                    Else
                        ' Unlike the first-read branch, this read has no Try, so a read failure
                        ' propagates to the caller.
                        cstrDrillInfo = ReadDFMResultsFile(strReturnedFromVMEZQ)
                        For intLoop As Integer = 0 To cstrDrillInfo.Count - 1
                            cstrDrillInfo(intLoop) = cstrDrillInfo(intLoop) & ", " & strVMEZUnits
                        Next
                        For Each strNext In cstrDrillInfo
                            cstrNewInfo.Add(strNext)
                        Next
                    End If
                End If

            ' Same as the non-report drill branches, for rout layers; rout replies have no report
            ' mode.
            Case "GetRoutInfo"
                Dim cstrRoutInfo As New ObjectModel.Collection(Of String)
                If blnDrillDataChanged = False Then
                    Try
                        cstrRoutInfo = ReadDFMResultsFile(strReturnedFromVMEZQ)
                        If cstrRoutInfo.Count <> 0 Then
                            For Each strNext In cstrRoutInfo
                                cstrOriginalInfo.Add(strNext)
                                cstrNewInfo.Add(strNext & ", " & strVMEZUnits)
                            Next
                        End If
                    Catch ex As Exception
                        MessageBox.Show(ex.Message, "Error While Trying To Get Drill Info", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                Else
                    cstrRoutInfo = ReadDFMResultsFile(strReturnedFromVMEZQ)
                    For intLoop As Integer = 0 To cstrRoutInfo.Count - 1
                        cstrRoutInfo(intLoop) = cstrRoutInfo(intLoop) & ", " & strVMEZUnits
                    Next
                    For Each strNext In cstrRoutInfo
                        cstrNewInfo.Add(strNext)
                    Next
                End If

            Case "UniqueShapes"
                Dim cstrProblems As New ObjectModel.Collection(Of String)
                cstrProblems = ReadDFMResultsFile(strReturnedFromVMEZQ)

            Case "SetToolDiameter"

            Case Else

        End Select
    End Sub
#End Region

    ''' <summary>
    ''' Re-reads the current layer's rows and reparses codes and sizes without redrawing either
    ''' grid.
    ''' </summary>
    Private Sub UpdateToolCodeInformation(ByVal strLayerTypeToCheck As String)
        PopulateOriginalDrillSizesCollection(strLayerTypeToCheck)
        PopulateMyToolCodesAndMyDrillSizesCollections(strLayerTypeToCheck)
    End Sub

    ''' <summary>
    ''' Rebuilds the four per-type allowed lists. Each source entry is a type name and a value split
    ''' by '|', e.g. "PlatedDrill|0.0200 in" becomes "0.020" plus a space and DFMRuleSetUnits_Drill
    ''' in the plated drill list.
    ''' </summary>
    Private Sub PopulateAllowedSizes()
        If cstrAllowedPlatedDrillSizes.Count <> 0 Then cstrAllowedPlatedDrillSizes.Clear()
        If cstrAllowedNonPlatedDrillSizes.Count <> 0 Then cstrAllowedNonPlatedDrillSizes.Clear()
        If cstrAllowedPlatedRoutSizes.Count <> 0 Then cstrAllowedPlatedRoutSizes.Clear()
        If cstrAllowedNonPlatedRoutSizes.Count <> 0 Then cstrAllowedNonPlatedRoutSizes.Clear()
        If cstrAllowedSizes.Count <> 0 Then cstrAllowedSizes.Clear()
        ' GetUpperBound(0) is -1 for an empty array, so an empty source adds nothing.
        If AllowedDrillSizes.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To AllowedDrillSizes.GetUpperBound(0)
                cstrAllowedSizes.Add(AllowedDrillSizes(intLoop))
            Next
        End If
        If AllowedRoutSizes.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To AllowedRoutSizes.GetUpperBound(0)
                cstrAllowedSizes.Add(AllowedRoutSizes(intLoop))
            Next
        End If

        If cstrAllowedSizes.Count <> 0 Then
            For Each strNext In cstrAllowedSizes
                astrNextParts = strNext.Split(New Char() {"|"c})
                Dim intIndexOfWhiteSpace As Integer = -1
                ' The value must be followed by a space; without one IndexOf returns -1 and the
                ' Substring below throws.
                intIndexOfWhiteSpace = astrNextParts(1).Trim.IndexOf(" "c)
                Dim strVal As String = astrNextParts(1).Trim.Substring(0, intIndexOfWhiteSpace).Trim
                Dim dblValue As Double = 0
                Try
                    dblValue = c2dbl(strVal, m_DFMRuleSetCulture)
                    ' Re-formatted in the rule-set culture with three or four decimals, e.g. 0.02
                    ' gives "0.020" and 0.0315 stays "0.0315". Tool sizes get the same format, so
                    ' equal sizes compare equal as text; on a parse failure the raw text is kept.
                    strVal = dblValue.ToString("###0.000#", m_DFMRuleSetCulture)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
                ' Drill types take DFMRuleSetUnits_Drill and rout types DFMRuleSetUnits_Rout; an
                ' unknown type shows the message and the entry is dropped.
                Select Case astrNextParts(0).Trim
                    Case "PlatedDrill"
                        cstrAllowedPlatedDrillSizes.Add(strVal & " " & DFMRuleSetUnits_Drill)
                    Case "NonPlatedDrill"
                        cstrAllowedNonPlatedDrillSizes.Add(strVal & " " & DFMRuleSetUnits_Drill)
                    Case "PlatedRout"
                        cstrAllowedPlatedRoutSizes.Add(strVal & " " & DFMRuleSetUnits_Rout)
                    Case "NonPlatedRout"
                        cstrAllowedNonPlatedRoutSizes.Add(strVal & " " & DFMRuleSetUnits_Rout)
                    Case Else
                        MessageBox.Show("Additional cases need to be handled in CMST_Only_Preset_Sizes; SeparateAllowedSizes;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Select
            Next
        End If
    End Sub

    ''' <summary>
    ''' Clears both row lists and requests the layer's drill or rout rows; ProcessDFMResults refills
    ''' them, and callers read cstrNewInfo right after this returns.
    ''' </summary>
    Private Sub PopulateOriginalDrillSizesCollection(ByVal strLayerTypeToCheck As String)
        If cstrOriginalInfo.Count <> 0 Then cstrOriginalInfo.Clear()
        If cstrNewInfo.Count <> 0 Then cstrNewInfo.Clear()
        strDrillLayerNumber = GetLayerNumberOf(strLayerTypeToCheck, cstrLayerNames)
        Select Case strLayerTypeToCheck
            Case "PlatedDrills", "NonPlatedDrills"
                WF_DFMResults("", "GetDrillInfo, " & strDrillLayerNumber)
            Case "PlatedInternalRouts", "NonPlatedInternalRouts"
                WF_DFMResults("", "GetRoutInfo, " & strDrillLayerNumber)
        End Select

        WF_DFMResults("Yes", "")
    End Sub

    ''' <summary>
    ''' Fills pnlAvailableSizes with one label per allowed size in three columns, named
    ''' lblAllowableSizeNN by running position across the columns, so position n shows entry n of
    ''' the type's allowed list.
    ''' </summary>
    Private Sub AddAllowableSizeLabels(ByVal strLayerTypeToCheck As String)
        ' Layout is suspended while labels are added and resumed at the end, so the panel is laid
        ' out once.
        Me.SuspendLayout()
        pnlAvailableSizes.SuspendLayout()
        If pnlAvailableSizes.Controls.Count <> 0 Then pnlAvailableSizes.Controls.Clear()
        ' Scroll is reset first because the Top values below are placed relative to the panel's
        ' current scroll offset.
        pnlAvailableSizes.VerticalScroll.Value = 0
        Me.Refresh()

        Dim intTotalNumber_AllowedSizes As Integer = 0
        Select Case strLayerTypeToCheck
            Case "PlatedDrills"
                intTotalNumber_AllowedSizes = cstrAllowedPlatedDrillSizes.Count
            Case "NonPlatedDrills"
                intTotalNumber_AllowedSizes = cstrAllowedNonPlatedDrillSizes.Count
            Case "PlatedInternalRouts"
                intTotalNumber_AllowedSizes = cstrAllowedPlatedRoutSizes.Count
            Case "NonPlatedInternalRouts"
                intTotalNumber_AllowedSizes = cstrAllowedNonPlatedRoutSizes.Count
            Case Else
                MessageBox.Show("Additional cases need to be handled in CMST_Only_Preset_Sizes; AddAllowableSizeLabels;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select

        Dim intQtyInColumn_0 As Integer = 0
        Dim intQtyInColumn_1 As Integer = 0
        Dim intQtyInColumn_2 As Integer = 0
        'Distribute the allowed sizes into three columns, more in the left columns
        Select Case intTotalNumber_AllowedSizes Mod 3
            ' Columns are filled left first: 9 sizes give 3,3,3, 10 give 4,3,3 and 11 give 4,4,3.
            ' SetAutoScrollPositionOfpnlAvailableDrillSizes repeats this split and must stay in
            ' step with it.
            Case 0
                intQtyInColumn_0 = intTotalNumber_AllowedSizes \ 3
                intQtyInColumn_1 = intQtyInColumn_0
                intQtyInColumn_2 = intQtyInColumn_0
            Case 1
                intQtyInColumn_0 = intTotalNumber_AllowedSizes \ 3 + 1
                intQtyInColumn_1 = intTotalNumber_AllowedSizes \ 3
                intQtyInColumn_2 = intTotalNumber_AllowedSizes \ 3
            Case 2
                intQtyInColumn_0 = intTotalNumber_AllowedSizes \ 3 + 1
                intQtyInColumn_1 = intTotalNumber_AllowedSizes \ 3 + 1
                intQtyInColumn_2 = intTotalNumber_AllowedSizes \ 3
        End Select


        Dim intVerticalOffset As Integer = 0
        Dim intPositionOnRow As Integer = 0

        For intVerticalOffset = 0 To intQtyInColumn_0 - 1
            Dim lblAllowableSize As New Label
            ' Positions below 10 get a leading zero, since every reader takes the position from
            ' the last two characters of the name; the scheme covers positions 0 to 99.
            If intPositionOnRow < 10 Then
                lblAllowableSize.Name = "lblAllowableSize0" & intPositionOnRow.ToString
            Else
                lblAllowableSize.Name = "lblAllowableSize" & intPositionOnRow.ToString
            End If
            ' Columns are 49 wide at x 3, 54 and 105, and rows step 24 pixels from y 8, e.g. row 2
            ' sits at y 56.
            lblAllowableSize.Left = 3
            lblAllowableSize.Width = 49
            lblAllowableSize.Height = 20
            lblAllowableSize.Top = 8 + intVerticalOffset * (lblAllowableSize.Height + 4)

            ' In the first column the list index equals the row; later columns add the counts of
            ' the columns before them.
            Select Case strLayerTypeToCheck
                Case "PlatedDrills"
                    astrNextParts = cstrAllowedPlatedDrillSizes(intVerticalOffset).Split(New Char() {" "c})
                Case "NonPlatedDrills"
                    astrNextParts = cstrAllowedNonPlatedDrillSizes(intVerticalOffset).Split(New Char() {" "c})
                Case "PlatedInternalRouts"
                    astrNextParts = cstrAllowedPlatedRoutSizes(intVerticalOffset).Split(New Char() {" "c})
                Case "NonPlatedInternalRouts"
                    astrNextParts = cstrAllowedNonPlatedRoutSizes(intVerticalOffset).Split(New Char() {" "c})
                Case Else
                    MessageBox.Show("Additional cases need to be handled in CMST_Only_Preset_Sizes; AddAllowableSizeLabels;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Select

            ' Only the number is shown, and the unit after the space is dropped, so GetLabel
            ' matches candidates against the bare number.
            lblAllowableSize.Text = astrNextParts(0).Trim
            lblAllowableSize.TextAlign = ContentAlignment.MiddleCenter
            ' Shading alternates by row within a column.
            If (intVerticalOffset Mod 2 = 0) Then
                lblAllowableSize.BackColor = SystemColors.InactiveCaption
            Else
                lblAllowableSize.BackColor = SystemColors.Control
            End If

            ' Each label gets its own handler, and all of them lead to the same selection method.
            AddHandler lblAllowableSize.Click, AddressOf lblSelectedFinishedAvailableSize_Click

            ' Setting Parent adds the label to pnlAvailableSizes.Controls, which GetLabel and
            ' SetAllowedDrillSizeLabelColors scan.
            lblAllowableSize.Parent = pnlAvailableSizes
            intPositionOnRow += 1
        Next

        ' Second column: the list index is the row plus the first column's count, e.g. with 4,3,3
        ' row 0 shows entry 4.
        For intVerticalOffset = 0 To intQtyInColumn_1 - 1
            Dim lblAllowableSize As New Label
            If intPositionOnRow < 10 Then
                lblAllowableSize.Name = "lblAllowableSize0" & intPositionOnRow.ToString
            Else
                lblAllowableSize.Name = "lblAllowableSize" & intPositionOnRow.ToString
            End If
            lblAllowableSize.Left = 54
            lblAllowableSize.Width = 49
            lblAllowableSize.Height = 20
            lblAllowableSize.Top = 8 + intVerticalOffset * (lblAllowableSize.Height + 4)

            Select Case strLayerTypeToCheck
                Case "PlatedDrills"
                    astrNextParts = cstrAllowedPlatedDrillSizes(intVerticalOffset + intQtyInColumn_0).Split(New Char() {" "c})
                Case "NonPlatedDrills"
                    astrNextParts = cstrAllowedNonPlatedDrillSizes(intVerticalOffset + intQtyInColumn_0).Split(New Char() {" "c})
                Case "PlatedInternalRouts"
                    astrNextParts = cstrAllowedPlatedRoutSizes(intVerticalOffset + intQtyInColumn_0).Split(New Char() {" "c})
                Case "NonPlatedInternalRouts"
                    astrNextParts = cstrAllowedNonPlatedRoutSizes(intVerticalOffset + intQtyInColumn_0).Split(New Char() {" "c})
                Case Else
                    MessageBox.Show("Additional cases need to be handled in CMST_Only_Preset_Sizes; AddAllowableSizeLabels;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Select

            lblAllowableSize.Text = astrNextParts(0).Trim
            lblAllowableSize.TextAlign = ContentAlignment.MiddleCenter
            If (intVerticalOffset Mod 2 = 0) Then
                lblAllowableSize.BackColor = SystemColors.InactiveCaption
            Else
                lblAllowableSize.BackColor = SystemColors.Control
            End If
            AddHandler lblAllowableSize.Click, AddressOf lblSelectedFinishedAvailableSize_Click

            lblAllowableSize.Parent = pnlAvailableSizes
            intPositionOnRow += 1
        Next

        ' Third column: the index is the row plus both earlier columns' counts, e.g. with 4,3,3
        ' row 0 shows entry 7.
        For intVerticalOffset = 0 To intQtyInColumn_2 - 1
            Dim lblAllowableSize As New Label
            If intPositionOnRow < 10 Then
                lblAllowableSize.Name = "lblAllowableSize0" & intPositionOnRow.ToString
            Else
                lblAllowableSize.Name = "lblAllowableSize" & intPositionOnRow.ToString
            End If
            lblAllowableSize.Left = 105
            lblAllowableSize.Width = 49
            lblAllowableSize.Height = 20
            lblAllowableSize.Top = 8 + intVerticalOffset * (lblAllowableSize.Height + 4)

            Select Case strLayerTypeToCheck
                Case "PlatedDrills"
                    astrNextParts = cstrAllowedPlatedDrillSizes(intVerticalOffset + intQtyInColumn_0 + intQtyInColumn_1).Split(New Char() {" "c})
                Case "NonPlatedDrills"
                    astrNextParts = cstrAllowedNonPlatedDrillSizes(intVerticalOffset + intQtyInColumn_0 + intQtyInColumn_1).Split(New Char() {" "c})
                Case "PlatedInternalRouts"
                    astrNextParts = cstrAllowedPlatedRoutSizes(intVerticalOffset + intQtyInColumn_0 + intQtyInColumn_1).Split(New Char() {" "c})
                Case "NonPlatedInternalRouts"
                    astrNextParts = cstrAllowedNonPlatedRoutSizes(intVerticalOffset + intQtyInColumn_0 + intQtyInColumn_1).Split(New Char() {" "c})
                Case Else
                    MessageBox.Show("Additional cases need to be handled in CMST_Only_Preset_Sizes; AddAllowableSizeLabels;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Select

            lblAllowableSize.Text = astrNextParts(0).Trim

            lblAllowableSize.TextAlign = ContentAlignment.MiddleCenter
            If (intVerticalOffset Mod 2 = 0) Then
                lblAllowableSize.BackColor = SystemColors.InactiveCaption
            Else
                lblAllowableSize.BackColor = SystemColors.Control
            End If
            AddHandler lblAllowableSize.Click, AddressOf lblSelectedFinishedAvailableSize_Click

            lblAllowableSize.Parent = pnlAvailableSizes
            intPositionOnRow += 1
        Next

        pnlAvailableSizes.ResumeLayout()
        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Draws one row per tool in pnlMySizes: an OK/error image label lblOKOrErrorNN and a clickable
    ''' size label lblMySizeNN, where NN is the tool's index in cstrOriginalSizes. Nothing is built
    ''' when the layer has no tools.
    ''' </summary>
    Private Sub AddMyDrillSizeLabels(ByVal strLayerTypeToCheck As String)
        If cstrOriginalSizes.Count = 0 Then Exit Sub
        Dim strPosition As String = ""
        pnlMySizes.SuspendLayout()
        If pnlMySizes.Controls.Count <> 0 Then pnlMySizes.Controls.Clear()
        ' Reset to the top for the same reason as in AddAllowableSizeLabels: locations are set
        ' relative to the scrolled view.
        pnlMySizes.VerticalScroll.Value = 0
        Me.Refresh()

        For intLoop = 0 To cstrOriginalSizes.Count - 1
            ' Two-digit suffix, e.g. 3 gives "03"; readers take the last two characters of the
            ' name as the index.
            If intLoop < 10 Then strPosition = "0" & intLoop Else strPosition = intLoop
            'Create OK/Error Image Label
            Dim lblOKOrError As New Label
            Dim lblMySize As New Label
            lblOKOrError.Parent = pnlMySizes
            lblOKOrError.Name = "lblOKOrError" & strPosition
            lblOKOrError.BackColor = SystemColors.ControlDark
            lblOKOrError.ImageList = imglstMyDrillSizes
            ' Starts as OK; SetOKOrErrorImages sets the real image once aintImageIndex is
            ' computed.
            lblOKOrError.ImageIndex = 0
            lblOKOrError.Size = New System.Drawing.Size(20, 20)
            ' Rows step 24 pixels from y 9; the size label sits at x 34, beside the 20-pixel
            ' image.
            lblOKOrError.Location = New System.Drawing.Point(8, 9 + intLoop * (20 + 4))

            strNext = cstrOriginalSizes(intLoop)
            lblMySize.Parent = pnlMySizes
            lblMySize.Name = "lblMySize" & strPosition
            astrNextParts = strNext.Split(New Char() {" "c})
            ' Shows the number without its unit, the text form lblMySize_Click parses.
            lblMySize.Text = astrNextParts(0).Trim
            lblMySize.TextAlign = ContentAlignment.MiddleCenter
            lblMySize.Size = New System.Drawing.Size(57, 20)
            lblMySize.Location = New System.Drawing.Point(36 - 2, 9 + intLoop * (20 + 4))
            If (intLoop Mod 2 = 0) Then
                lblMySize.BackColor = SystemColors.InactiveCaption
            Else
                lblMySize.BackColor = SystemColors.Control
            End If
            ' Clicking selects the tool and shows its candidates.
            AddHandler lblMySize.Click, AddressOf lblMySize_Click
        Next
        pnlMySizes.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Rebuilds the parallel tool code and size lists from cstrNewInfo. Each row is split on
    ''' commas: field 0 is the code, field 1 the diameter in US culture, and field 4 the host unit
    ''' appended by ProcessDFMResults.
    ''' </summary>
    Private Sub PopulateMyToolCodesAndMyDrillSizesCollections(ByVal strLayerTypeToCheck As String)
        If cstrOriginalToolCodes.Count <> 0 Then cstrOriginalToolCodes.Clear()
        If cstrOriginalSizes.Count <> 0 Then cstrOriginalSizes.Clear()
        Dim strToolCode As String = ""
        Dim strDrillDiameter As String = ""
        Dim strUnitsUsedWhenDrillInfoWasSaved As String = ""
        Dim dblDrillDiameter As Double = 0
        For intLoop = 0 To cstrNewInfo.Count - 1
            strNext = cstrNewInfo(intLoop)
            astrNextParts = strNext.Split(New Char() {","c})
            strToolCode = astrNextParts(0).Trim
            strDrillDiameter = astrNextParts(1).Trim
            strVMEZUnitsWhenSaved = astrNextParts(4).Trim
            cstrOriginalToolCodes.Add(strToolCode)
            Try
                ' Diameters from the host are parsed with US culture, while rule-set values use
                ' m_DFMRuleSetCulture.
                dblDrillDiameter = c2dbl(strDrillDiameter, ciUS)
                ' Converted only when the host's units differ from the rule set's drill units.
                If strVMEZUnitsWhenSaved <> DFMRuleSetUnits_Drill Then
                    dblDrillDiameter = ConvertNumber(dblDrillDiameter, strVMEZUnitsWhenSaved, DFMRuleSetUnits_Drill)
                End If
                ' Same "###0.000#" format as the allowed lists, e.g. 0.02 gives "0.020" followed
                ' by the drill unit, so UpdateOKOrErrorImageIndex can match by text.
                strDrillDiameter = dblDrillDiameter.ToString("###0.000#", m_DFMRuleSetCulture)
                cstrOriginalSizes.Add(strDrillDiameter & " " & DFMRuleSetUnits_Drill)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Selects a tool by click, highlights it and shows its closest, smaller and larger allowed
    ''' sizes. No available size counts as selected, so Select Selected stays disabled until one is
    ''' clicked.
    ''' </summary>
    Private Sub lblMySize_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        lblMySelectedToolSize = CType(sender, Label)
        For Each ctlControl As Control In pnlMySizes.Controls
            If ctlControl.GetType.Name = "Label" Then
                Dim lblL As Label = CType(ctlControl, Label)
                ' The name minus its last two characters must be exactly "lblMySize", which
                ' excludes the lblOKOrError labels in the same panel.
                If lblL.Name.Substring(0, lblL.Name.Length - 2) = "lblMySize" Then
                    If lblL.Name = lblMySelectedToolSize.Name Then
                        lblL.BackColor = SystemColors.Highlight
                        lblL.ForeColor = SystemColors.HighlightText
                    Else
                        ' Restores the shading AddMyDrillSizeLabels gave: even suffixes get
                        ' InactiveCaption, odd ones Control.
                        Dim intPosition As Integer = CInt(lblL.Name.Substring(lblL.Name.Length - 2))
                        If intPosition Mod 2 = 0 Then
                            lblL.BackColor = SystemColors.InactiveCaption
                            lblL.ForeColor = SystemColors.ControlText
                        Else
                            lblL.BackColor = SystemColors.Control
                            lblL.ForeColor = SystemColors.ControlText
                        End If
                    End If
                End If
            End If
        Next

        Dim strDrillSize As String = lblMySelectedToolSize.Text
        Dim dblDrillSizeInches As Double = 0
        Try
            dblDrillSizeInches = c2dbl(strDrillSize, m_DFMRuleSetCulture)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        ' Sizes are compared as whole millionths of a unit so equality tests are exact, e.g.
        ' 0.0265 becomes 26500; CInt overflows for sizes above about 2147 units.
        Dim intDrillSizeInches As Integer = CInt(1000000 * dblDrillSizeInches)
        Dim cstrLabelValues As New ObjectModel.Collection(Of String)
        cstrLabelValues = GetLabelValues(intDrillSizeInches, strLayerType)
        ' Each returned line is "Name = value", and a value of None clears that candidate;
        ' GetLabel turns any other value into the available label with the same text.
        For Each strNext In cstrLabelValues
            astrNextParts = strNext.Split(New Char() {"="c})
            Select Case astrNextParts(0).Trim
                Case "Closest"
                    If astrNextParts(1).Trim <> "None" Then
                        lblSetClosest = GetLabel(astrNextParts(1).Trim)
                    Else
                        lblSetClosest = Nothing
                    End If
                Case "Smaller"
                    If astrNextParts(1).Trim <> "None" Then
                        lblSetSmaller = GetLabel(astrNextParts(1).Trim)
                    Else
                        lblSetSmaller = Nothing
                    End If
                Case "Larger"
                    If astrNextParts(1).Trim <> "None" Then
                        lblSetLarger = GetLabel(astrNextParts(1).Trim)
                    Else
                        lblSetLarger = Nothing
                    End If
                Case Else
                    MessageBox.Show("Additional cases need to be handled in CMST_Only_Preset_Sizes; CorrectDrillSize;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Select
        Next
        Dim lblSA As Label = Nothing
        SetAllowedDrillSizeLabelColors(lblSetLarger, lblSetSmaller, lblSA, lblSetClosest)
        ' Scrolls only when the panel shows a vertical scrollbar.
        If pnlAvailableSizes.VerticalScroll.Visible = True Then SetAutoScrollPositionOfpnlAvailableDrillSizes()
    End Sub

    ''' <summary>
    ''' Remembers the clicked available size and repaints, keeping the three candidates and enabling
    ''' Select Selected.
    ''' </summary>
    Private Sub lblSelectedFinishedAvailableSize_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        lblSelectedFinishedAvailableSize = CType(sender, Label)
        SetAllowedDrillSizeLabelColors(lblSetLarger, lblSetSmaller, lblSelectedFinishedAvailableSize, lblSetClosest)
    End Sub

    ''' <summary>
    ''' Sets one image index per tool, 0 for OK and 1 for error. A two-entry list is a range, with
    ''' entry 0 as the upper and entry 1 as the lower limit, both in entry 1's units. Any other list
    ''' needs the tool's size string to appear in it verbatim.
    ''' </summary>
    Private Sub UpdateOKOrErrorImageIndex(ByVal cstrAllowedSizesForLayerType As ObjectModel.Collection(Of String))
        ' ReDim without Preserve resizes the array to the tool count and resets every entry to 0.
        ReDim aintImageIndex(cstrOriginalSizes.Count - 1)

        'should only happen when coming from/going to a Drill Setting
        If cstrAllowedSizesForLayerType.Count = 2 Then
            Dim dblAllowedUpperLimit As Double = 0
            Dim dblAllowedLowerLimit As Double = 0
            Dim strAllowedLowerLimit As String = ""
            Dim strAllowedUpperLimit As String = ""
            Dim strSizeValue As String = ""
            astrNextParts = cstrAllowedSizesForLayerType(0).Split(New Char() {" "c})
            strAllowedUpperLimit = astrNextParts(0).Trim
            astrNextParts = cstrAllowedSizesForLayerType(1).Split(New Char() {" "c})
            strAllowedLowerLimit = astrNextParts(0).Trim
            'Get Units since there may be an unit conversion
            strVMEZUnitsWhenSaved = astrNextParts(1).Trim
            ' Both limits are converted into m_DFMRuleSetUnits_Drill when entry 1's unit differs;
            ' a parse failure leaves a limit at 0.
            Try
                dblAllowedUpperLimit = c2dbl(strAllowedUpperLimit, m_DFMRuleSetCulture)
                If strVMEZUnitsWhenSaved <> m_DFMRuleSetUnits_Drill Then dblAllowedUpperLimit = ConvertNumber(dblAllowedUpperLimit, strVMEZUnitsWhenSaved, m_DFMRuleSetUnits_Drill)
                dblAllowedLowerLimit = c2dbl(strAllowedLowerLimit, m_DFMRuleSetCulture)
                If strVMEZUnitsWhenSaved <> m_DFMRuleSetUnits_Drill Then dblAllowedLowerLimit = ConvertNumber(dblAllowedLowerLimit, strVMEZUnitsWhenSaved, m_DFMRuleSetUnits_Drill)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

            Dim dblSizeValue As Double = 0
            For intLoop = 0 To cstrOriginalSizes.Count - 1
                strNext = cstrOriginalSizes(intLoop)
                astrNextParts = strNext.Split(New Char() {" "c})
                strSizeValue = astrNextParts(0).Trim
                strVMEZUnitsWhenSaved = astrNextParts(1).Trim
                Try
                    dblSizeValue = c2dbl(strSizeValue, m_DFMRuleSetCulture)
                    If strVMEZUnitsWhenSaved <> m_DFMRuleSetUnits_Size Then dblSizeValue = ConvertNumber(dblSizeValue, strVMEZUnitsWhenSaved, m_DFMRuleSetUnits_Drill)
                    ' Inclusive at both ends, e.g. with limits 0.010 and 0.250 a size of 0.250 is
                    ' OK and 0.251 is an error.
                    If dblSizeValue >= dblAllowedLowerLimit And dblSizeValue <= dblAllowedUpperLimit Then
                        aintImageIndex(intLoop) = 0 'OK Image
                    Else
                        aintImageIndex(intLoop) = 1 'Error Image
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            Next
        Else
            For intLoop = 0 To cstrOriginalSizes.Count - 1
                strNext = cstrOriginalSizes(intLoop)
                ' Exact text match, so "0.020 in" matches only "0.020 in"; both sides share one
                ' number format, which makes equal values equal strings.
                If cstrAllowedSizesForLayerType.IndexOf(strNext) = -1 Then
                    aintImageIndex(intLoop) = 1 'Error Image
                Else
                    aintImageIndex(intLoop) = 0 'OK Image
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Copies aintImageIndex onto each lblOKOrError label, taking the index from the label's
    ''' two-digit suffix; the array needs an entry for every such label in the panel.
    ''' </summary>
    Private Sub SetOKOrErrorImages()
        Dim intImageIndexPosition As Integer = -1
        Dim ctlControl As Control
        Dim lblL As Label
        Dim lblOKOrError As Label
        For Each ctlControl In pnlMySizes.Controls
            If ctlControl.GetType.Name = "Label" Then
                lblL = CType(ctlControl, Label)
                If lblL.Name.Substring(0, lblL.Name.Length - 2) = "lblOKOrError" Then
                    lblOKOrError = lblL
                    intImageIndexPosition = CInt(lblOKOrError.Name.Substring(lblOKOrError.Name.Length - 2))
                    lblOKOrError.ImageIndex = aintImageIndex(intImageIndexPosition)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Counts error entries, sets the hole type's status image to 0 when there are none and 1
    ''' otherwise, and publishes the count as ErrorCount. Rout types reach the message, but the
    ''' count is still published.
    ''' </summary>
    Private Sub UpdateErrorStatus(ByVal strLayerTypeToCheck As String)
        intNumberOfSizeErrors = 0
        For intLoop = 0 To aintImageIndex.GetUpperBound(0)
            If aintImageIndex(intLoop) = 1 Then intNumberOfSizeErrors += 1
        Next
        Select Case strLayerTypeToCheck
            Case "PlatedDrills"
                If intNumberOfSizeErrors = 0 Then lblStatus_PlatedDrills.ImageIndex = 0 Else lblStatus_PlatedDrills.ImageIndex = 1
            Case "NonPlatedDrills"
                If intNumberOfSizeErrors = 0 Then lblStatus_NonPlatedDrills.ImageIndex = 0 Else lblStatus_NonPlatedDrills.ImageIndex = 1
            Case Else
                MessageBox.Show("Additional cases need to be handled in CMST_Only_Preset_Sizes; UpdateErrorStatus;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
        SetEZPCBQuoteProperty("ErrorCount", intNumberOfSizeErrors.ToString)

    End Sub

    ''' <summary>
    ''' Starts correction at the first tool marked 1, so errors are fixed one at a time in list
    ''' order. In review mode it only sets DFMStatus and returns "RunningDFMReview", which the
    ''' caller uses to stop.
    ''' </summary>
    Private Function CorrectDrillSizes() As String
        'Only correct one at a time.  If it is running report, then don't correct the size!
        Dim intIndexOfError As Integer = Array.IndexOf(aintImageIndex, 1)

        If blnRunningDFMReview = True Then
            If intIndexOfError <> -1 Then
                DFMStatus = "Error"
            Else
                DFMStatus = "OK"
            End If
            Return "RunningDFMReview"
        End If

        ' Selects that tool and its candidates; with no error left, the sizes get their normal
        ' shading back, the selection is cleared and the Select buttons are disabled.
        If intIndexOfError <> -1 Then
            CorrectDrillSize(intIndexOfError)
        Else
            'Set the tool size labels back to their normal colors
            Dim strLabelPosition As String = ""
            For Each ctl As Control In pnlMySizes.Controls
                If ctl.GetType.Name = "Label" Then
                    Dim lblL As Label = CType(ctl, Label)
                    If lblL.Name.Substring(0, lblL.Name.Length() - 2) = "lblMySize" Then
                        Dim lbl1 As Label = lblL
                        strLabelPosition = lbl1.Name.Substring(lbl1.Name.Length() - 2)
                        If CInt(strLabelPosition) Mod 2 = 0 Then
                            lbl1.BackColor = SystemColors.InactiveCaption
                            lbl1.ForeColor = SystemColors.ControlText
                        Else
                            lbl1.BackColor = SystemColors.Control
                            lbl1.ForeColor = SystemColors.ControlText
                        End If
                    End If
                End If
            Next

            ' With the selection cleared, a later Select click reports that no tool is selected.
            lblMySelectedToolSize = Nothing
            btnSelectClosestForAll.Enabled = False
            btnSelectClosest.Enabled = False
            btnSelectSelected.Enabled = False
            btnSelectLarger.Enabled = False
            btnSelectSmaller.Enabled = False
        End If
        Return "Normal Operation"
    End Function

    ''' <summary>
    ''' Highlights the tool at intIndexOfError, scrolls pnlMySizes to it, then finds and paints its
    ''' candidates as lblMySize_Click does, with no available size selected.
    ''' </summary>
    Private Sub CorrectDrillSize(ByVal intIndexOfError As Integer)
        Dim strErrorPosition As String = ""
        ' Builds the two-digit suffix to match, e.g. 4 gives "04".
        If intIndexOfError < 10 Then strErrorPosition = "0" & intIndexOfError Else strErrorPosition = intIndexOfError
        For Each ctlControl As Control In pnlMySizes.Controls
            If ctlControl.GetType.Name = "Label" Then
                Dim lblL As Label = CType(ctlControl, Label)
                If lblL.Name.Substring(0, lblL.Name.Length - 2) = "lblMySize" Then
                    Dim lblError As Label = lblL
                    Dim strPosition As String = lblError.Name.Substring(lblError.Name.Length - 2)
                    ' Only the matching label is selected; all others get their alternating
                    ' shading back.
                    If strPosition = strErrorPosition Then
                        'set it active
                        If pnlMySizes.VerticalScroll.Visible = True Then SetAutoScrollPositionOfpnlMyDrillSizes(lblL)

                        ' The selected label becomes the target of the next Select click.
                        lblMySelectedToolSize = lblError
                        lblMySelectedToolSize.BackColor = SystemColors.Highlight
                        lblMySelectedToolSize.ForeColor = SystemColors.HighlightText
                    Else
                        'set it inactive
                        If CInt(strPosition) Mod 2 = 0 Then
                            lblError.BackColor = SystemColors.InactiveCaption
                            lblError.ForeColor = SystemColors.ControlText
                        Else
                            lblError.BackColor = SystemColors.Control
                            lblError.ForeColor = SystemColors.ControlText
                        End If
                    End If
                End If
            End If
        Next

        Dim strDrillDimension As String = cstrOriginalSizes(intIndexOfError)
        Dim dblDrillDimension As Double = 0
        astrNextParts = strDrillDimension.Split(New Char() {" "c})
        strDrillDimension = astrNextParts(0).Trim
        Try
            dblDrillDimension = c2dbl(strDrillDimension, m_DFMRuleSetCulture)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        ' Millionths of a unit, as in lblMySize_Click, e.g. 0.0315 becomes 31500.
        Dim intDrillDimension As Integer = CInt(1000000 * dblDrillDimension)

        Dim cstrLabelValues As New ObjectModel.Collection(Of String)
        ' GetLabelValues picks the allowed list by strLayerType, so the candidates come from the
        ' hole type on screen.
        cstrLabelValues = GetLabelValues(intDrillDimension, strLayerType)
        For Each strNext In cstrLabelValues
            astrNextParts = strNext.Split(New Char() {"="c})
            Select Case astrNextParts(0).Trim
                Case "Closest"
                    If astrNextParts(1).Trim <> "None" Then
                        lblSetClosest = GetLabel(astrNextParts(1).Trim)
                    Else
                        lblSetClosest = Nothing
                    End If
                Case "Smaller"
                    If astrNextParts(1).Trim <> "None" Then
                        lblSetSmaller = GetLabel(astrNextParts(1).Trim)
                    Else
                        lblSetSmaller = Nothing
                    End If
                Case "Larger"
                    If astrNextParts(1).Trim <> "None" Then
                        lblSetLarger = GetLabel(astrNextParts(1).Trim)
                    Else
                        lblSetLarger = Nothing
                    End If
                Case Else
                    MessageBox.Show("Additional cases need to be handled in CMST_Only_Preset_Sizes; CorrectDrillSize;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Select
        Next

        ' Passes Nothing for the selected size, so Select Selected stays disabled after a new
        ' error is chosen.
        SetAllowedDrillSizeLabelColors(lblSetLarger, lblSetSmaller, Nothing, lblSetClosest)
        If pnlAvailableSizes.VerticalScroll.Visible = True Then SetAutoScrollPositionOfpnlAvailableDrillSizes()
    End Sub

    ''' <summary>
    ''' Finds the available-size label whose text equals the candidate exactly, so candidate text
    ''' must use the same number format as the labels.
    ''' </summary>
    Private Function GetLabel(ByVal strAllowedDrillSize As String) As Label
        Dim lblReturnThis As Label = Nothing
        For Each ctlControl As Control In pnlAvailableSizes.Controls
            If ctlControl.GetType.Name = "Label" Then
                lblReturnThis = CType(ctlControl, Label)
                If lblReturnThis.Text = strAllowedDrillSize Then Exit For
            End If
        Next
        Return lblReturnThis
    End Function

    ''' <summary>
    ''' Estimates a scroll offset for a size label: the scroll maximum is divided evenly among the
    ''' rows, and 50 pixels are taken off so the row is not at the very top. E.g. a maximum of 480
    ''' with 20 tools gives 24 per row, and row 10 scrolls to 240 - 50 = 190.
    ''' </summary>
    Private Sub SetAutoScrollPositionOfpnlMyDrillSizes(ByVal lblL As Label)
        Dim myVScrollProperties As VScrollProperties = pnlMySizes.VerticalScroll
        If lblL IsNot Nothing Then
            Dim intDistanceBetweenLabels As Integer = 0
            Dim intQtyOfLabels As Integer = -1
            Dim strDrillDimension As String = ""
            Dim intLabelOnRowPosition As Integer = -1
            Dim strLabelOnRowPosition As String = ""
            Dim intLabelNamePosition As Integer = -1
            Dim strLabelName As String = lblL.Name
            If strLabelName.Length >= 2 Then
                strLabelOnRowPosition = strLabelName.Substring(strLabelName.Length - 2)
            End If
            intQtyOfLabels = cstrOriginalSizes.Count

            Try
                strLabelOnRowPosition = lblL.Name.Substring(lblL.Name.Length - 2)
                intLabelNamePosition = CInt(strLabelOnRowPosition)
                intLabelOnRowPosition = intLabelNamePosition
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

            ' Integer division; the estimate treats the rows as evenly spaced over the scroll
            ' range.
            intDistanceBetweenLabels = myVScrollProperties.Maximum \ intQtyOfLabels
            Dim pntB As New Point
            pntB.X = 0
            pntB.Y = intLabelOnRowPosition * intDistanceBetweenLabels
            ' An offset of 50 or less is used as is, so early rows scroll to the top.
            If pntB.Y > 50 Then pntB.Y -= 50
            pnlMySizes.AutoScrollPosition = pntB
        End If
    End Sub

    ''' <summary>
    ''' Scrolls the available grid to the closest candidate, or to the larger one when there is no
    ''' closest; with neither, nothing moves. The label's overall position is turned into its row
    ''' within its column using the same column split as AddAllowableSizeLabels.
    ''' </summary>
    Private Sub SetAutoScrollPositionOfpnlAvailableDrillSizes()
        Dim myVScrollProperties As VScrollProperties = pnlAvailableSizes.VerticalScroll
        Dim intVMaxValue As Integer = myVScrollProperties.Maximum
        Dim pntB As Point = New Point(0, intVMaxValue)
        Dim lblL As Label = Nothing
        If lblSetClosest IsNot Nothing Then lblL = lblSetClosest Else If lblSetLarger IsNot Nothing Then lblL = lblSetLarger
        If lblL IsNot Nothing Then

            Dim intDistanceBetweenLabels As Integer = 0
            Dim intQtyInColumn_0 As Integer = -1
            Dim intQtyInColumn_1 As Integer = -1
            Dim intQtyInColumn_2 As Integer = -1
            Dim intTotalQtyOfAllowable As Integer = -1
            Dim strDrillDimension As String = ""
            Dim intLabelPosition_0ToN As Integer = -1
            Dim strLabelPosition_0To2 As String = ""
            Dim intLabelPosition_0To2 As Integer = -1
            Dim strLabelName As String = lblL.Name
            If strLabelName.Length >= 2 Then
                strLabelPosition_0To2 = strLabelName.Substring(strLabelName.Length - 2)
            End If
            Select Case strLayerType

                Case "PlatedDrills"
                    intTotalQtyOfAllowable = cstrAllowedPlatedDrillSizes.Count
                Case "NonPlatedDrills"
                    intTotalQtyOfAllowable = cstrAllowedNonPlatedDrillSizes.Count
                Case "PlatedInternalRouts"
                    intTotalQtyOfAllowable = cstrAllowedPlatedRoutSizes.Count
                Case "NonPlatedInternalRouts"
                    intTotalQtyOfAllowable = cstrAllowedNonPlatedRoutSizes.Count
                Case Else
                    MessageBox.Show("Additional cases need to be handled in CMST_Only_Preset_Sizes; SetAutoScrollPositionOfpnlAvailableDrillSizes;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Select

            'Distribute Labels into 3 columns, more in the left columns
            Select Case intTotalQtyOfAllowable Mod 3
                ' Must match the split in AddAllowableSizeLabels, e.g. 10 sizes give 4,3,3 and 11
                ' give 4,4,3.
                Case 0
                    intQtyInColumn_0 = intTotalQtyOfAllowable \ 3
                    intQtyInColumn_1 = intQtyInColumn_0
                    intQtyInColumn_2 = intQtyInColumn_0
                Case 1
                    intQtyInColumn_0 = intTotalQtyOfAllowable \ 3 + 1
                    intQtyInColumn_1 = intTotalQtyOfAllowable \ 3
                    intQtyInColumn_2 = intQtyInColumn_1
                Case 2
                    intQtyInColumn_0 = intTotalQtyOfAllowable \ 3 + 1
                    intQtyInColumn_1 = intQtyInColumn_0
                    intQtyInColumn_2 = intTotalQtyOfAllowable \ 3
            End Select

            Try
                strLabelPosition_0To2 = lblL.Name.Substring(lblL.Name.Length - 2)
                intLabelPosition_0To2 = CInt(strLabelPosition_0To2)
                ' E.g. with 4,3,3: position 8 is past 4+3-1 = 6 and lies in row 1 of the third
                ' column, position 5 is row 1 of the second, and position 2 is row 2 of the first.
                If intLabelPosition_0To2 > intQtyInColumn_0 + intQtyInColumn_1 - 1 Then
                    intLabelPosition_0ToN = intLabelPosition_0To2 - (intQtyInColumn_0 + intQtyInColumn_1)
                Else
                    If intLabelPosition_0To2 > intQtyInColumn_0 - 1 Then
                        intLabelPosition_0ToN = intLabelPosition_0To2 - (intQtyInColumn_0)
                    Else
                        intLabelPosition_0ToN = intLabelPosition_0To2
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
            ' The scroll range is divided by the first column's length, the tallest column, and 50
            ' pixels are then taken off as in the tool grid.
            intDistanceBetweenLabels = myVScrollProperties.Maximum \ intQtyInColumn_0
            pntB = New Point(0, intLabelPosition_0ToN * intDistanceBetweenLabels)
            If pntB.Y > 50 Then pntB.Y -= 50
            pnlAvailableSizes.AutoScrollPosition = pntB
        End If
    End Sub

    ''' <summary>
    ''' Finds the closest, next smaller and next larger allowed sizes for a size given in
    ''' millionths. It returns the lines "Closest = x", "Smaller = x" and "Larger = x", with None
    ''' for any that are missing. The list is chosen by the field strLayerType and is walked from
    ''' its first entry to its last as if ascending.
    ''' </summary>
    Private Function GetLabelValues(ByVal intMyDrillSize As Integer, ByVal strLayerTypeToCheck As String) As ObjectModel.Collection(Of String)
        Dim strClosest As String = ""
        Dim strSmaller As String = ""
        Dim strLarger As String = ""
        Dim cstrToReturn As New ObjectModel.Collection(Of String)
        Dim intGreaterThanSmallestAvailableSize As Integer = 0
        Dim strToCheck As String = ""
        Dim dblToCheck As Double = 0
        Dim cstrAllowedSizes As New ObjectModel.Collection(Of String)
        Select Case strLayerType
            Case "PlatedDrills"
                For Each strNext In cstrAllowedPlatedDrillSizes
                    cstrAllowedSizes.Add(strNext)
                Next
            Case "NonPlatedDrills"
                For Each strNext In cstrAllowedNonPlatedDrillSizes
                    cstrAllowedSizes.Add(strNext)
                Next
            Case "PlatedInternalRouts"
                For Each strNext In cstrAllowedPlatedRoutSizes
                    cstrAllowedSizes.Add(strNext)
                Next
            Case "NonPlatedInternalRouts"
                For Each strNext In cstrAllowedNonPlatedRoutSizes
                    cstrAllowedSizes.Add(strNext)
                Next
            Case Else
                MessageBox.Show("Additional cases need to be handled in CMST_Only_Preset_Sizes; GetLabelValues;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select

        ' At or above the last entry, that entry is the closest, and there are no smaller or
        ' larger options.
        strToCheck = cstrAllowedSizes.Item(cstrAllowedSizes.Count - 1)
        astrNextParts = strToCheck.Split(New Char() {" "c})
        strToCheck = astrNextParts(0).Trim
        dblToCheck = c2dbl(strToCheck, m_DFMRuleSetCulture)
        intGreaterThanSmallestAvailableSize = CInt(1000000 * dblToCheck)

        If intMyDrillSize >= intGreaterThanSmallestAvailableSize Then
            strClosest = strToCheck
            strSmaller = "None"
            strLarger = "None"
            cstrToReturn.Add("Closest = " & strClosest)
            cstrToReturn.Add("Smaller = " & strSmaller)
            cstrToReturn.Add("Larger = " & strLarger)
            Return cstrToReturn
        End If

        ' At or below the first entry, that entry is the closest.
        strToCheck = cstrAllowedSizes.Item(0)
        astrNextParts = strToCheck.Split(New Char() {" "c})
        strToCheck = astrNextParts(0).Trim
        dblToCheck = c2dbl(strToCheck, m_DFMRuleSetCulture)
        intGreaterThanSmallestAvailableSize = CInt(1000000 * dblToCheck)

        If intMyDrillSize <= intGreaterThanSmallestAvailableSize Then
            strClosest = strToCheck
            strSmaller = "None"
            strLarger = "None"
            cstrToReturn.Add("Closest = " & strClosest)
            cstrToReturn.Add("Smaller = " & strSmaller)
            cstrToReturn.Add("Larger = " & strLarger)
            Return cstrToReturn
        End If

        ' From here the size lies strictly between the ends, so the first entry becomes the
        ' smaller candidate, held in millionths until formatting.
        strSmaller = intGreaterThanSmallestAvailableSize.ToString

        ' A two-entry list returns no lines here, so callers change none of the candidate labels.
        If cstrAllowedSizes.Count = 2 Then Return cstrToReturn

        ' Walks upward: each entry below the size becomes the new smaller one, and the first entry
        ' above it ends the search.
        For intLoop = 1 To cstrAllowedSizes.Count - 1
            strToCheck = cstrAllowedSizes.Item(intLoop)
            astrNextParts = strToCheck.Split(New Char() {" "c})
            strToCheck = astrNextParts(0).Trim
            dblToCheck = c2dbl(strToCheck, m_DFMRuleSetCulture)
            intGreaterThanSmallestAvailableSize = CInt(1000000 * dblToCheck)

            ' An exact match is the closest and needs no smaller or larger option.
            If intGreaterThanSmallestAvailableSize = intMyDrillSize Then
                strClosest = strToCheck
                strSmaller = "None"
                strLarger = "None"
                cstrToReturn.Add("Closest = " & strClosest)
                cstrToReturn.Add("Smaller = " & strSmaller)
                cstrToReturn.Add("Larger = " & strLarger)
                Return cstrToReturn
            ElseIf intGreaterThanSmallestAvailableSize > intMyDrillSize Then

                ' E.g. with 0.020, 0.025 and 0.030 and a size of 26500, smaller is 25000 and
                ' larger is 30000, with differences 1500 and 3500, so the result is closest
                ' "0.025", smaller "0.025" and larger "0.030".
                strLarger = intGreaterThanSmallestAvailableSize.ToString

                Dim intSmaller As Integer = -1
                Dim intLarger As Integer = -1
                Dim intSmallerDifference As Integer = -1
                Dim intLargerDifference As Integer = -1

                Dim dblClosest As Double = 0
                Dim dblSmaller As Double = 0
                Dim dblLarger As Double = 0
                Try
                    intSmaller = CInt(strSmaller)
                    intLarger = CInt(strLarger)
                    intSmallerDifference = intMyDrillSize - intSmaller
                    intLargerDifference = intLarger - intMyDrillSize
                    ' A tie, such as 27500 between 25000 and 30000, gives Closest = None, so the
                    ' user must pick smaller or larger, and Select Closest for All stops here.
                    If intLargerDifference = intSmallerDifference Then
                        strClosest = "None"
                        dblSmaller = intSmaller / 1000000
                        strSmaller = dblSmaller.ToString("#####0.000#", m_DFMRuleSetCulture)
                        dblLarger = intLarger / 1000000
                        strLarger = dblLarger.ToString("#####0.000#", m_DFMRuleSetCulture)
                    Else
                        ' The Case values are the two differences, so the branch taken is the one
                        ' whose difference equals the minimum.
                        Select Case Math.Min(intLargerDifference, intSmallerDifference)
                            Case intLargerDifference
                                dblClosest = intLarger / 1000000
                                ' Formatted "#####0.000#" in the rule-set culture, matching the
                                ' label text built from the allowed list.
                                strClosest = dblClosest.ToString("#####0.000#", m_DFMRuleSetCulture)
                            Case intSmallerDifference
                                dblClosest = intSmaller / 1000000
                                strClosest = dblClosest.ToString("#####0.000#", m_DFMRuleSetCulture)
                        End Select
                        If strSmaller <> "None" Then
                            dblSmaller = intSmaller / 1000000
                            strSmaller = dblSmaller.ToString("#####0.000#", m_DFMRuleSetCulture)
                        End If
                        If strLarger <> "None" Then
                            dblLarger = intLarger / 1000000
                            strLarger = dblLarger.ToString("#####0.000#", m_DFMRuleSetCulture)
                        End If
                    End If

                    cstrToReturn.Add("Closest = " & strClosest)
                    cstrToReturn.Add("Smaller = " & strSmaller)
                    cstrToReturn.Add("Larger = " & strLarger)
                    Return cstrToReturn
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try

            Else
                strSmaller = intGreaterThanSmallestAvailableSize.ToString
            End If
        Next

        Return cstrToReturn
    End Function

    ''' <summary>
    ''' Repaints the available grid: every label gets its default shading, then each non-Nothing
    ''' candidate is coloured and its Select button enabled. Closest is painted last, so when it is
    ''' the same label as smaller, larger or the user's selection, it shows yellow.
    ''' </summary>
    Private Sub SetAllowedDrillSizeLabelColors(ByVal lblSetLarger As Label, ByVal lblSetSmaller As Label, ByVal lblSetSelected As Label, ByVal lblSelectClosest As Label)
        btnSelectClosestForAll.Enabled = False
        btnSelectClosest.Enabled = False
        btnSelectSelected.Enabled = False
        btnSelectLarger.Enabled = False
        btnSelectSmaller.Enabled = False
        Dim strSizeNumber As String = ""
        Dim lblL As Label
        For Each ctlControl As Control In pnlAvailableSizes.Controls
            If ctlControl.GetType.Name = "Label" Then
                lblL = CType(ctlControl, Label)
                strSizeNumber = lblL.Name.Substring(lblL.Name.Length - 2)
                If CInt(strSizeNumber) Mod 2 = 0 Then
                    lblL.BackColor = SystemColors.InactiveCaption
                Else
                    lblL.BackColor = SystemColors.Control
                End If
                lblL.ForeColor = SystemColors.ControlText
            End If
        Next
        If lblSetLarger IsNot Nothing Then
            lblSetLarger.BackColor = m_Color_SelectLarger
            btnSelectLarger.Enabled = True
        End If
        If lblSetSmaller IsNot Nothing Then
            lblSetSmaller.BackColor = m_Color_SelectSmaller
            btnSelectSmaller.Enabled = True
        End If
        If lblSetSelected IsNot Nothing Then
            lblSetSelected.BackColor = SystemColors.Highlight
            lblSetSelected.ForeColor = SystemColors.HighlightText
            btnSelectSelected.Enabled = True
        End If
        If lblSelectClosest IsNot Nothing Then
            lblSelectClosest.BackColor = Color.Yellow
            lblSelectClosest.ForeColor = Color.Black
            ' A closest candidate enables both the single and the for-all buttons.
            btnSelectClosest.Enabled = True
            btnSelectClosestForAll.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Highlights the named hole-type header and unhighlights the other; any other name leaves both
    ''' unhighlighted.
    ''' </summary>
    Private Sub SetLabelColors(ByVal strLabelName As String)
        lblPlatedDrills.BackColor = SystemColors.InactiveCaption
        lblNonPlatedDrills.BackColor = SystemColors.InactiveCaption
        lblPlatedDrills.ForeColor = Color.Black
        lblNonPlatedDrills.ForeColor = Color.Black

        Select Case strLabelName
            Case "lblPlatedDrills"
                lblPlatedDrills.BackColor = SystemColors.Highlight
                lblPlatedDrills.ForeColor = SystemColors.HighlightText
            Case "lblNonPlatedDrills"
                lblNonPlatedDrills.BackColor = SystemColors.Highlight
                lblNonPlatedDrills.ForeColor = SystemColors.HighlightText
            Case Else
                Exit Sub
        End Select
    End Sub

#Region "Standard Subs"
    ''' <summary>
    ''' Reads the OK/error images currently in pnlMySizes, so the result covers only the hole type
    ''' on screen; any error image makes it Error.
    ''' </summary>
    Public Overrides Function DetermineDFMStatus() As String
        DFMStatus = "OK"
        Dim lblError As Label
        For Each ctlControl As Control In pnlMySizes.Controls
            If ctlControl.GetType.Name = "Label" Then
                lblError = CType(ctlControl, Label)
                If lblError.Name.Substring(0, lblError.Name.Length - 2) = "lblOKOrError" Then
                    If lblError.ImageIndex = 1 Then
                        DFMStatus = "Error"
                        Exit For
                    End If
                End If
            End If
        Next
        Return DFMStatus
    End Function

    ''' <summary>
    ''' Writes this check's tool lists to the form's XML report. For each present hole type it adds
    ''' a ToolList of ToolCode elements with number, diameter and hole count, plus SmallestDrillSize
    ''' and TotalHoleCount, then asks the host to save the document.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)

        Dim strErr As String = CheckForUniqueDrillCodes()
        WF_DFMResults("Yes", "")

        ' From here GetDrillInfo replies fill cstrDrillInfo for the report; the flag stays set
        ' until the next PerformCheck.
        blnUpdatingReport = True

        Dim myXMZDocument As New Xml.XmlDocument
        myXMZDocument = GetXMLDocument(XMZFormName)

        Dim myXMZNode As Xml.XmlNode
        ' Finds this control's section by the path "DFMRules, Only_Preset_Sizes".
        myXMZNode = XMLReportFile.GetXMLNode(myXMZDocument, "DFMRules, " & "Only_Preset_Sizes")

        Dim intPlatedDrillQty As Integer = 0
        Dim intNonPlatedDrillQty As Integer = 0
        Dim strToolCode As String = ""
        Dim strDrillDiameter As String = ""
        Dim strUnits As String = ""
        Dim strHitByLayerCount As String = ""
        Dim dblSmallestDrillSize As Double = 0
        ' Starting value for the smallest-diameter search; a tool larger than 100 units is never
        ' taken as the smallest.
        Dim dblSmallestDrillSizePossible As Double = 100
        Dim strSmallestDrillSize As String = ""

        Dim myXMZElement_PlatedDrills As Xml.XmlElement
        Dim myXMZElement_ToolList As Xml.XmlElement
        Dim myXMZElement_OneToolCode As Xml.XmlElement
        Dim myXMZElement_TC_Number As Xml.XmlElement
        Dim myXMZElement_TC_Diameter As Xml.XmlElement
        Dim myXMZElement_TC_HoleCount As Xml.XmlElement
        Dim myXMZElement_SmallestDrillSize As Xml.XmlElement
        Dim myXMZElement_TotalHoleCount As Xml.XmlElement

        ' The section is rebuilt only when the lookup returned a node other than the document
        ' root; otherwise the document is saved as loaded.
        If Not (myXMZNode Is myXMZDocument.DocumentElement) Then
            If myXMZNode.HasChildNodes Then
                ' RemoveAll drops the section's old children and attributes, so the report is
                ' rewritten rather than appended to.
                myXMZNode.RemoveAll()
            End If

            myXMZElement_PlatedDrills = myXMZDocument.CreateElement("PlatedDrills")
            If blnContainsPlatedThroughHoles = True Then
                strDrillLayerNumber = GetLayerNumberOf("PlatedDrills", cstrLayerNames)
                ' Report-mode reply: raw rows without the appended unit, so field 3 is read as
                ' units here instead of field 4.
                WF_DFMResults("", "GetDrillInfo, " & strDrillLayerNumber)
                If cstrDrillInfo.Count <> 0 Then
                    myXMZElement_ToolList = myXMZDocument.CreateElement("ToolList")
                    For Each strNext In cstrDrillInfo
                        astrNextParts = strNext.Split(New Char() {","c})
                        strToolCode = astrNextParts(0).Trim
                        strDrillDiameter = astrNextParts(1).Trim
                        strHitByLayerCount = astrNextParts(2).Trim
                        strUnits = astrNextParts(3).Trim

                        Try
                            ' Hole counts are summed into TotalHoleCount; a non-numeric count
                            ' throws into the Catch, and the row's diameter is then written as
                            ' received.
                            intPlatedDrillQty += CInt(strHitByLayerCount)

                            ' Converted from the host's current units to rule-set drill units,
                            ' rounded to four places and formatted "#####0.0###", e.g. 0.02 gives
                            ' "0.02" and 1 gives "1.0".
                            dblSmallestDrillSize = c2dbl(strDrillDiameter, ciUS)
                            If strVMEZUnits <> DFMRuleSetUnits_Drill Then
                                dblSmallestDrillSize = ConvertNumber(dblSmallestDrillSize, strVMEZUnits, DFMRuleSetUnits_Drill)
                            End If
                            dblSmallestDrillSize = Math.Round(dblSmallestDrillSize, 4)
                            strDrillDiameter = dblSmallestDrillSize.ToString("#####0.0###", m_DFMRuleSetCulture)
                            ' Using <= keeps the last of equal minimums; Diameter and
                            ' SmallestDrillSize share the same formatted string.
                            If dblSmallestDrillSize <= dblSmallestDrillSizePossible Then
                                dblSmallestDrillSizePossible = dblSmallestDrillSize
                                strSmallestDrillSize = strDrillDiameter
                            End If
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try

                        myXMZElement_OneToolCode = myXMZDocument.CreateElement("ToolCode")

                        myXMZElement_TC_Number = myXMZDocument.CreateElement("ToolCodeNumber")
                        myXMZElement_TC_Number.InnerText = strToolCode
                        myXMZElement_OneToolCode.AppendChild(myXMZElement_TC_Number)

                        myXMZElement_TC_Diameter = myXMZDocument.CreateElement("Diameter")
                        myXMZElement_TC_Diameter.InnerText = strDrillDiameter & " " & DFMRuleSetUnits_Drill
                        myXMZElement_OneToolCode.AppendChild(myXMZElement_TC_Diameter)

                        myXMZElement_TC_HoleCount = myXMZDocument.CreateElement("HoleCount")
                        myXMZElement_TC_HoleCount.InnerText = strHitByLayerCount
                        myXMZElement_OneToolCode.AppendChild(myXMZElement_TC_HoleCount)

                        myXMZElement_ToolList.AppendChild(myXMZElement_OneToolCode)
                    Next
                    myXMZElement_PlatedDrills.AppendChild(myXMZElement_ToolList)
                    'Smallest Size for my board
                    myXMZElement_SmallestDrillSize = myXMZDocument.CreateElement("SmallestDrillSize")
                    myXMZElement_SmallestDrillSize.InnerText = strSmallestDrillSize & " " & DFMRuleSetUnits_Drill
                    myXMZElement_PlatedDrills.AppendChild(myXMZElement_SmallestDrillSize)

                    'TotalHoleCount
                    myXMZElement_TotalHoleCount = myXMZDocument.CreateElement("TotalHoleCount")
                    myXMZElement_TotalHoleCount.InnerText = intPlatedDrillQty.ToString
                    myXMZElement_PlatedDrills.AppendChild(myXMZElement_TotalHoleCount)

                    myXMZNode.AppendChild(myXMZElement_PlatedDrills)
                End If
            End If
            ' Reset so the non-plated search starts from the same upper value.
            dblSmallestDrillSizePossible = 100
            Dim myXMZElement_NonPlatedDrills As Xml.XmlElement
            myXMZElement_NonPlatedDrills = myXMZDocument.CreateElement("NonPlatedDrills")
            ' Same build as for plated drills, appended as NonPlatedDrills.
            If blnContainsNonPlatedThroughHoles = True Then
                strDrillLayerNumber = GetLayerNumberOf("NonPlatedDrills", cstrLayerNames)
                WF_DFMResults("", "GetDrillInfo, " & strDrillLayerNumber)
                If cstrDrillInfo.Count <> 0 Then
                    myXMZElement_ToolList = myXMZDocument.CreateElement("ToolList")
                    For Each strNext In cstrDrillInfo
                        astrNextParts = strNext.Split(New Char() {","c})
                        strToolCode = astrNextParts(0).Trim
                        strDrillDiameter = astrNextParts(1).Trim
                        strHitByLayerCount = astrNextParts(2).Trim
                        strUnits = astrNextParts(3).Trim
                        Try
                            intNonPlatedDrillQty += CInt(strHitByLayerCount)
                            dblSmallestDrillSize = c2dbl(strDrillDiameter, ciUS)
                            If strVMEZUnits <> DFMRuleSetUnits_Drill Then
                                dblSmallestDrillSize = ConvertNumber(dblSmallestDrillSize, strVMEZUnits, DFMRuleSetUnits_Drill)
                            End If
                            dblSmallestDrillSize = Math.Round(dblSmallestDrillSize, 4)
                            strDrillDiameter = dblSmallestDrillSize.ToString("#####0.0###", m_DFMRuleSetCulture)
                            If dblSmallestDrillSize <= dblSmallestDrillSizePossible Then
                                dblSmallestDrillSizePossible = dblSmallestDrillSize
                                strSmallestDrillSize = strDrillDiameter
                            End If
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try


                        myXMZElement_OneToolCode = myXMZDocument.CreateElement("ToolCode")

                        myXMZElement_TC_Number = myXMZDocument.CreateElement("ToolCodeNumber")
                        myXMZElement_TC_Number.InnerText = strToolCode
                        myXMZElement_OneToolCode.AppendChild(myXMZElement_TC_Number)

                        myXMZElement_TC_Diameter = myXMZDocument.CreateElement("Diameter")
                        myXMZElement_TC_Diameter.InnerText = strDrillDiameter & " " & DFMRuleSetUnits_Drill
                        myXMZElement_OneToolCode.AppendChild(myXMZElement_TC_Diameter)

                        myXMZElement_TC_HoleCount = myXMZDocument.CreateElement("HoleCount")
                        myXMZElement_TC_HoleCount.InnerText = strHitByLayerCount
                        myXMZElement_OneToolCode.AppendChild(myXMZElement_TC_HoleCount)

                        myXMZElement_ToolList.AppendChild(myXMZElement_OneToolCode)

                    Next
                    myXMZElement_NonPlatedDrills.AppendChild(myXMZElement_ToolList)
                    'Smallest Size for my board
                    myXMZElement_SmallestDrillSize = myXMZDocument.CreateElement("SmallestDrillSize")
                    myXMZElement_SmallestDrillSize.InnerText = strSmallestDrillSize & " " & DFMRuleSetUnits_Drill
                    myXMZElement_NonPlatedDrills.AppendChild(myXMZElement_SmallestDrillSize)

                    'TotalHoleCount
                    myXMZElement_TotalHoleCount = myXMZDocument.CreateElement("TotalHoleCount")
                    myXMZElement_TotalHoleCount.InnerText = intNonPlatedDrillQty.ToString
                    myXMZElement_NonPlatedDrills.AppendChild(myXMZElement_TotalHoleCount)

                    myXMZNode.AppendChild(myXMZElement_NonPlatedDrills)
                End If
            End If
        End If
        ' The host saves the whole document, sent as the form name and its XML joined by '|'.
        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & myXMZDocument.InnerXml)
    End Sub

    ''' <summary>
    ''' Runs the check and the report without user input, then returns DFMStatus, ErrorQty and
    ''' WarningQty as strings, in that order.
    ''' </summary>
    Public Overrides Function RunDFMReview() As ObjectModel.Collection(Of String)
        ' Enables the host buttons as a normal load would; PerformCheck attaches the handlers on
        ' first use.
        If blnMeLoadedAlready = False Then LoadDFMControlFromFormReport("")
        Dim cstrDFMStatusandCounts As New ObjectModel.Collection(Of String)
        Me.Cursor = Cursors.WaitCursor
        ' PerformCheck comes first because it sets the hole-type flags and layer names that
        ' UpdateFormReport reads, and it resets blnUpdatingReport left over from an earlier
        ' report.
        PerformCheck()
        UpdateFormReport(XMZFormName)
        Me.Cursor = Cursors.Arrow
        cstrDFMStatusandCounts.Add(DFMStatus)
        cstrDFMStatusandCounts.Add(ErrorQty.ToString)
        cstrDFMStatusandCounts.Add(WarningQty.ToString)
        Return cstrDFMStatusandCounts
    End Function
#End Region

End Class
