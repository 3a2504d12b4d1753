Public Class CMST_Minimum_Edge_Clearance
    Inherits DFMUserControl
    ''' <summary>
    ''' Flashes the Insert Edge Clearances button after a check finds errors; its ticks are counted
    ''' in intNumberOfButtonFlashes, and clicking either action button stops it.
    ''' </summary>
    Dim tmTM As New System.Timers.Timer
    Dim intNumberOfButtonFlashes As Integer = 0
    ''' <summary>
    ''' Layer number text that SelectOffendingElements uses as a scratch layer for the copied board
    ''' outline; FindLayersWithErrors also takes its upper loop bound from it.
    ''' </summary>
    Dim strTempLayerNumber As String = ""
    Dim intTempLayerNumber As Integer = 0
    ''' <summary>
    ''' First layer number used for backups of the layers with errors, one past the layer count read
    ''' on first load, e.g. 12 named layers give 13; the copy of the n-th entry of
    ''' cstrLayerNumbersWithErrors sits at this number plus n−1.
    ''' </summary>
    Dim intStartLayerNumberOfCopiedData As Integer = 0
    Dim strStartLayerNumberOfCopiedData As String = ""
    ''' <summary>
    ''' One past the last backup as counted by CreateErrorMarkerCollection (start plus number of
    ''' layers with errors); it closes the range deleted on RestoreEZPCBQuote.
    ''' </summary>
    Dim intEndOfCopiedDataLayerNumber As Integer = 0
    Dim strTempFileName As String = ""
    ''' <summary>
    ''' Guards the one-time setup in LoadDFMControlFromFormReport, so handlers are added only once
    ''' and the backup start number is fixed at first load.
    ''' </summary>
    Dim blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' Reply lines of GetF10LayerNames; every GetLayerNameOf, GetLayerNumberOf, GetLayerTypeOf and
    ''' similar lookup in this class reads it, so it must be refreshed before layer numbers are
    ''' resolved.
    ''' </summary>
    Dim cstrLayerNames As New Collections.ObjectModel.Collection(Of String)
    Dim strBoardOutlineLayerNumber As String = ""
    Dim strLayersBeingChecked As String = ""
    Dim cstrDFMResults As New Collections.ObjectModel.Collection(Of String)
    ''' <summary>
    ''' Raw reply lines of the outer and inner checks; EvaluateResults joins them into cstrErrors
    ''' with the outer lines first, so outer errors are numbered before inner ones.
    ''' </summary>
    Dim cstrDFMResults_Outer As New Collections.ObjectModel.Collection(Of String)
    Dim cstrDFMResults_Inner As New Collections.ObjectModel.Collection(Of String)
    ''' <summary>
    ''' Distinct layer numbers with at least one error, in first-seen order;
    ''' CreateErrorMarkerCollection rebuilds it, and backup, colouring, insertion and
    ''' restore-by-position all read it.
    ''' </summary>
    Dim cstrLayerNumbersWithErrors As New Collections.ObjectModel.Collection(Of String)
    Dim intErrorNumber As Integer = 0
    ''' <summary>
    ''' cstrErrorMarkers and cstrLabelDetails are filled in step, one entry per error and then one
    ''' per warning, so the same index picks a marker and its label text in ShowNextError.
    ''' </summary>
    Dim cstrErrorMarkers As New Collections.ObjectModel.Collection(Of String)
    Dim strErrorMarkerBody As String = ""
    Dim strErrorMarkerMessage As String = ""
    Dim cstrLabelDetails As New Collections.ObjectModel.Collection(Of String)
    Dim cstrErrors As New Collections.ObjectModel.Collection(Of String)
    Dim cstrWarnings As New Collections.ObjectModel.Collection(Of String)
    Dim strErrorOrWarning As String = ""
    Dim strLayerNumber As String = ""
    Dim strLayerName As String = ""
    Dim strLayerType As String = ""
    Dim strLayerPolarity As String = ""
    Dim strLayerScratch As String = ""
    Dim strX1 As String = ""
    Dim strY1 As String = ""
    Dim strX2 As String = ""
    Dim strY2 As String = ""
    Dim strMEC As String = ""
    Dim strErrorMargin As String = ""
    Dim strMEC_Requirement_Inner As String = ""
    Dim strMEC_Requirement_Outer As String = ""
    Dim strMEC_Requirement_Outer_VMEZ As String = ""
    Dim strMEC_Requirement_Inner_VMEZ As String = ""
    Dim dblMEC_Requirement_Inner As Double = 0
    Dim dblMEC_Requirement_Outer As Double = 0
    Dim dblX1 As Double = 0
    Dim dblY1 As Double = 0
    Dim dblX2 As Double = 0
    Dim dblY2 As Double = 0
    Dim intStartIndex As Integer = 0
    Dim intEndIndex As Integer = 0
    Dim strErrorsOrWarningsOrBoth As String = ""
    ''' <summary>
    ''' Palette lines, layer-to-colour replies and the saved lines for colour indexes 13 and 14 are
    ''' kept before recolouring, so RestoreEZPCBQuote can put the original colours back.
    ''' </summary>
    Dim cstrOriginalColorPallete As New Collections.ObjectModel.Collection(Of String)
    Dim strRGBOfIndex13 As String = ""
    Dim strRGBOfIndex14 As String = ""
    Dim cstrColorIndeciesAssociatedWithOriginalLayers As New Collections.ObjectModel.Collection(Of String)
    ''' <summary>
    ''' All three buttons share one handler that branches on the button's Name. Setting
    ''' SynchronizingObject makes the timer's Elapsed event run on this control's thread, so
    ''' tmTM_Elapsed can change the button colour directly.
    ''' </summary>
    Private Sub AddEventHandlers()
        AddHandler btnInsertEdgeClearances.Click, AddressOf btnButton_Click
        AddHandler btnReCheck.Click, AddressOf btnButton_Click
        AddHandler btnShowNext.Click, AddressOf btnButton_Click
        tmTM.SynchronizingObject = Me
        AddHandler tmTM.Elapsed, AddressOf tmTM_Elapsed
    End Sub
    Private Sub btnButton_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        Dim btnClicked As Button = CType(sender, Button)
        Select Case btnClicked.Name
            Case "btnInsertEdgeClearances"
                Dim dblEdgeClearance As Double = 0
                ' Stopping the timer and resetting the colour ends any flashing started by
                ' HighlightCorrectErrorsButton.
                tmTM.Stop()
                Me.btnInsertEdgeClearances.BackColor = SystemColors.Control
                ' While the warning is enabled, the dialog can switch it off through its property
                ' event. Cancel leaves before any layer is touched; OK goes on to the insertion.
                If Me.ShowInsertEdgeClearanceWarning = True Then
                    Dim icsForm As New InsertEdgeClearanceWarning()
                    icsForm.MinimumEdgeClearance_Outer = Me.MinimumEdgeClearance_Outer
                    icsForm.MinimumEdgeClearance_Inner = Me.MinimumEdgeClearance_Inner
                    AddHandler icsForm.SetMinimumEdgeClearanceProperty_Event, AddressOf SetMinimumEdgeClearanceProperty_EventRaised_From_InsertEdgeClearanceWarning
                    Select Case icsForm.ShowDialog()
                        Case Windows.Forms.DialogResult.OK
                            RemoveHandler icsForm.SetMinimumEdgeClearanceProperty_Event, AddressOf SetMinimumEdgeClearanceProperty_EventRaised_From_InsertEdgeClearanceWarning
                        Case Windows.Forms.DialogResult.Cancel
                            RemoveHandler icsForm.SetMinimumEdgeClearanceProperty_Event, AddressOf SetMinimumEdgeClearanceProperty_EventRaised_From_InsertEdgeClearanceWarning
                            Exit Sub
                    End Select
                End If
                ' Order matters: the backups are made and the original colours saved before
                ' anything is changed, so the verify form can restore a layer from its copy and
                ' RestoreEZPCBQuote can put the colours back. SetNewLayerColors uses the same list
                ' and start number that CopyLayers used.
                CopyLayers()
                SaveOriginalLayerIndecies()
                SaveColorIndex13And14()
                SetNewLayerColors()
                'Insert Edge Clearance
                For Each strNext In cstrLayerNumbersWithErrors
                    strLayerName = GetLayerNameOf(strNext, cstrLayerNames)
                    Select Case strLayerName
                        Case "TopCopper", "BottomCopper"
                            dblEdgeClearance = Me.dblMEC_Requirement_Outer * 2
                        Case Else
                            dblEdgeClearance = Me.dblMEC_Requirement_Inner * 2
                    End Select
                    InsertEdgeClearance(dblEdgeClearance, strNext)
                Next
                ' Leaves only the outline, the first layer with errors and the first backup
                ' visible, so the first edited layer can be compared with its original.
                WF_DFMResults("", "SetLayerVisibility, " & _
                                  "Only, " & _
                                  Me.strBoardOutlineLayerNumber & ", " & _
                                  Me.cstrLayerNumbersWithErrors.Item(0) & ", " & intStartLayerNumberOfCopiedData.ToString)
                ' The verify form is shown modeless and its handler stays attached; that handler
                ' drives restore, visibility and the final RestoreEZPCBQuote clean-up.
                Dim iecvrForm As New InsertEdgeClearanceVerifyResults()
                iecvrForm.OriginalLayerNumbers = cstrLayerNumbersWithErrors
                iecvrForm.TempLayerNumber = intStartLayerNumberOfCopiedData.ToString
                iecvrForm.MinimumEdgeClearance_Inner = Me.MinimumEdgeClearance_Inner
                iecvrForm.MinimumEdgeClearance_Outer = Me.MinimumEdgeClearance_Outer
                AddHandler iecvrForm.SetMinimumEdgeClearanceProperty_Event, AddressOf SetMinimumEdgeClearanceProperty_EventRaised_From_InsertEdgeClearnceVerifyResults
                iecvrForm.Show()
            Case "btnReCheck"
                tmTM.Stop()
                Me.btnInsertEdgeClearances.BackColor = SystemColors.Control
                ' Re-check stops the flashing and runs the whole check again, which rebuilds the
                ' panel, the markers and the status.
                PerformCheck()
            Case "btnShowNext"
                ShowNextError()
        End Select
    End Sub
    Private Sub SCQT_Minimum_Edge_Clearance_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' Layer names are read only on first load. cstrLayerNames is used right after the request, so
    ''' the reply must already have reached ProcessDFMResults by then. The back and float buttons
    ''' are enabled on every load.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        If blnMeLoadedAlready = False Then
            AddEventHandlers()
            WF_DFMResults("", "GetF10LayerNames")
            intStartLayerNumberOfCopiedData = cstrLayerNames.Count + 1
            strStartLayerNumberOfCopiedData = intStartLayerNumberOfCopiedData.ToString
            blnMeLoadedAlready = True
        End If
        SetEZPCBQuoteProperty("BackButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Enabled")
    End Sub
    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, _
                                      ByVal strStopAfter As String, _
                                      ByVal strDFMTitle As String)
        ' EvaluateResults later compares StopAfter with DFMTitle to decide whether auto mode
        ' advances past this step.
        AutoOrManual = strAutoOrManual
        StopAfter = strStopAfter
        DFMTitle = strDFMTitle
        PerformCheck()
    End Sub
    ''' <summary>
    ''' Runs the full check: it resets the counts, refreshes layer names and units, redraws the
    ''' status panel, then sends the outer request and then the inner one. strLayersBeingChecked is
    ''' set before each request because ProcessDFMResults uses it to choose where the reply goes.
    ''' </summary>
    Private Sub PerformCheck()
        ErrorQty = 0
        WarningQty = 0
        ' CopyLayers and CopyLayer use the temp bin path fixed here, so they need a check to have
        ' run first.
        strTempFileName = TempDirectory & "\Temp.bin"
        WF_DFMResults("No", "SetLayerVisibility, On, All")
        WF_DFMResults("", "GetF10LayerNames")
        ' GetUnits sets strVMEZUnits, which every conversion below and FormatDouble depend on.
        WF_DFMResults("", "GetUnits")
        AssignDFMParameters()
        Dim strSelectedSpec As String = GetSelectedSpec()
        Me.intNumberOfBoardLayers = GetNumberOfBoardLayers()
        ' DrawControls disposes and rebuilds the status labels, so DetermineDFMStatus later finds
        ' only the labels for this layer count.
        DrawControls(strSelectedSpec, Me.intNumberOfBoardLayers)
        ' The outline layer number goes into every check request and keeps the outline visible
        ' while stepping through errors.
        strBoardOutlineLayerNumber = GetLayerNumberOf("BoardOutline", cstrLayerNames)
        Dim strLayerNumbersToCheck As String = ""
        Dim strStopAfterXErrors_Original As String
        Dim strStopAfterXErrors_New As String
        Dim dblX As Double
        'Outer Layers
        Try
            strLayersBeingChecked = "Outer"
            strLayerNumbersToCheck = DetermineLayersToTest(strLayersBeingChecked)
            ' The requirement text must be a number, a space and a unit, such as "0.02 in"; only
            ' the number is parsed, in the rule-set culture. Without a space, Substring throws, a
            ' message is shown and the requirement keeps its previous value. It is then converted
            ' to the checker units for the checker; the error margin uses the rule-set value.
            strMEC_Requirement_Outer = Me.MinimumEdgeClearance_Outer.Substring(0, Me.MinimumEdgeClearance_Outer.IndexOf(" "c)).Trim
            dblMEC_Requirement_Outer = c2dbl(strMEC_Requirement_Outer, Me.m_DFMRuleSetCulture)
            If Me.strVMEZUnits <> Me.DFMRuleSetUnits_Geometry Then
                dblMEC_Requirement_Outer = ConvertNumber(dblMEC_Requirement_Outer, DFMRuleSetUnits_Geometry, Me.strVMEZUnits)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        strStopAfterXErrors_Original = StopAfterXErrors
        ' The stop-after budget is split across board layers with integer division, e.g. 100 over
        ' 4 layers gives 25 per request. With no layer count (0, a rule set without PCB
        ' Specifications) only the outer check runs, and it is split as for 2 layers. The original
        ' value is set back once both checks have run.
        strStopAfterXErrors_New = (CInt(StopAfterXErrors) \ If(Me.intNumberOfBoardLayers = 0, 2, Me.intNumberOfBoardLayers)).ToString
        WF_DFMResults("", "StopAfterXErrors, " & strStopAfterXErrors_New & ", True")
        ' The checker receives 99.5% of the converted requirement, written with 3 to 7 decimals in
        ' US format; e.g. 0.02 in gives 0.995 × 0.02 = 0.0199, sent as "0.0199". The request lists
        ' the outline layer, this value and the layers from DetermineLayersToTest.
        dblX = 0.995 * dblMEC_Requirement_Outer
        strMEC_Requirement_Outer_VMEZ = dblX.ToString("##0.000###", ciUS)
        WF_DFMResults("", "MinimumEdgeClearance, " & strBoardOutlineLayerNumber & ", " & strMEC_Requirement_Outer_VMEZ & ", " & strLayerNumbersToCheck)

        'Inner Layers
        If Me.intNumberOfBoardLayers > 2 Then
            Try
                strLayersBeingChecked = "Inner"
                strLayerNumbersToCheck = DetermineLayersToTest(strLayersBeingChecked)
                strMEC_Requirement_Inner = Me.MinimumEdgeClearance_Inner.Substring(0, Me.MinimumEdgeClearance_Inner.IndexOf(" "c)).Trim
                dblMEC_Requirement_Inner = c2dbl(strMEC_Requirement_Inner, Me.m_DFMRuleSetCulture)
                If strVMEZUnits <> DFMRuleSetUnits_Geometry Then
                    dblMEC_Requirement_Inner = ConvertNumber(dblMEC_Requirement_Inner, DFMRuleSetUnits_Geometry, Me.strVMEZUnits)
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
            dblX = 0.995 * dblMEC_Requirement_Inner
            strMEC_Requirement_Inner_VMEZ = dblX.ToString("##0.000###", ciUS)
            WF_DFMResults("", "MinimumEdgeClearance, " & strBoardOutlineLayerNumber & ", " & strMEC_Requirement_Inner_VMEZ & ", " & strLayerNumbersToCheck)
        End If
        ' Puts back the stop-after text saved before the split, with the flag False where the
        ' split value was sent with True.
        WF_DFMResults("", "StopAfterXErrors, " & strStopAfterXErrors_Original & ", False")
        ' EvaluateResults reads the outer and inner replies stored during the two requests above.
        EvaluateResults()

        WF_DFMResults("Yes", "")
    End Sub
    ''' <summary>
    ''' Returns layer numbers joined by comma and space. For "Outer" the result is top, bottom or
    ''' both, depending on the spec, e.g. "1, 4" when top is layer 1 and bottom is layer 4. For
    ''' "Inner" it is the layers named "2" up to one below the layer count. Any other argument
    ''' returns "". The method overwrites the shared strLayerName and strLayerNumber fields and, for
    ''' "Inner", intNumberOfBoardLayers.
    ''' </summary>
    Private Function DetermineLayersToTest(ByVal strInnerOrOuter As String) As String
        Dim strLayerNumbersToCheck As String = ""
        Dim strSelectedSpec As String = GetSelectedSpec()
        Select Case strInnerOrOuter
            Case "Outer"

                Select Case strSelectedSpec
                    ' The one-layer specs check only the copper side they name; every other spec
                    ' checks both sides.
                    Case "1LayerCopperOnTopWithoutMask", "1LayerCopperOnTopWithMask"
                        'Top Copper
                        strLayerName = "TopCopper"
                        strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                        strLayerNumbersToCheck = strLayerNumber
                    Case "1LayerCopperOnBottomWithoutMask", "1LayerCopperOnBottomWithMask"
                        'Bottom Copper
                        strLayerName = "BottomCopper"
                        strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                        strLayerNumbersToCheck = strLayerNumber
                    Case Else
                        'Both Top & Bottom Copper
                        'Top Copper
                        strLayerName = "TopCopper"
                        strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                        strLayerNumbersToCheck = strLayerNumber

                        'Bottom Copper
                        strLayerName = "BottomCopper"
                        strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                        strLayerNumbersToCheck = strLayerNumbersToCheck & ", " & strLayerNumber
                End Select
            Case "Inner"
                Me.intNumberOfBoardLayers = GetNumberOfBoardLayers()
                If intNumberOfBoardLayers > 2 Then
                    ' Inner layers are found by name: on a 6-layer board the names "2" to "5" are
                    ' looked up in cstrLayerNames and their numbers are joined in that order.
                    For Me.intLoop = 2 To intNumberOfBoardLayers - 1
                        strLayerName = intLoop.ToString()
                        strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
                        If strLayerNumbersToCheck = "" Then
                            strLayerNumbersToCheck = strLayerNumber
                        Else
                            strLayerNumbersToCheck = strLayerNumbersToCheck & ", " & strLayerNumber
                        End If
                    Next
                End If
        End Select
        Return strLayerNumbersToCheck
    End Function
    ''' <summary>
    ''' Builds one row per copper layer: a name label and a status label to its right. Label names
    ''' are the row text with spaces removed, so the status labels are "lblStatusTopCopper",
    ''' "lblStatusBottomCopper", "lblStatus2" and so on; each suffix matches the layer name that
    ''' DetermineDFMStatus compares against.
    ''' </summary>
    Private Sub DrawControls(ByVal strSelectedSpec As String, ByVal intNumberOfBoardLayers As Integer)

        Dim cstrErrorSummary As New Collections.ObjectModel.Collection(Of String)
        Dim intTopSpace As Integer
        Dim intLeftSpace As Integer
        Dim intBoxWidth As Integer
        Dim intBoxHeight As Integer
        Dim intSpaceBetweenBoxes As Integer
        Dim intStatusBoxWidth As Integer
        ' A one-layer board gets a row only for the side its spec names; a layer count of 0 gives
        ' no rows at all.
        Select Case intNumberOfBoardLayers
            Case 1
                Select Case strSelectedSpec
                    Case "1LayerCopperOnTopWithoutMask", "1LayerCopperOnTopWithMask"
                        cstrErrorSummary.Add("Top Copper")
                    Case "1LayerCopperOnBottomWithoutMask", "1LayerCopperOnBottomWithMask"
                        cstrErrorSummary.Add("Bottom Copper")
                End Select
            Case Else
                ' With two or more layers, row 1 is Top Copper and the last row is Bottom Copper,
                ' because Case 1 is tested before Case intNumberOfBoardLayers; e.g. 4 layers give
                ' Top Copper, 2, 3, Bottom Copper.
                For Me.intLoop = 1 To intNumberOfBoardLayers
                    Select Case intLoop
                        Case 1
                            cstrErrorSummary.Add("Top Copper")
                        Case intNumberOfBoardLayers
                            cstrErrorSummary.Add("Bottom Copper")
                        Case Else
                            cstrErrorSummary.Add(intLoop.ToString())
                    End Select
                Next
        End Select

        intTopSpace = 3
        intLeftSpace = 5
        intBoxWidth = 110
        intBoxHeight = 20
        intSpaceBetweenBoxes = 24
        intStatusBoxWidth = 20
        pnlErrorSummary.SuspendLayout()
        ' Disposing a control removes it from the panel's Controls, so the loop keeps removing
        ' index 0 until the panel is empty.
        Do While pnlErrorSummary.Controls.Count <> 0
            pnlErrorSummary.Controls(0).Dispose()
        Loop
        For Me.intLoop = 0 To cstrErrorSummary.Count - 1
            Dim lblTemp As New Label
            lblTemp.Name = "lbl" & cstrErrorSummary.Item(intLoop).Replace(" ", "")
            lblTemp.Text = cstrErrorSummary.Item(intLoop)
            lblTemp.TextAlign = ContentAlignment.MiddleCenter
            Select Case lblTemp.Name
                Case "lblTopSilkScreen", "lblBottomSilkScreen"
                    lblTemp.BackColor = Color.White
                Case Else
                    lblTemp.BackColor = Color.FromArgb(255, 192, 192)
            End Select
            lblTemp.AutoSize = False
            lblTemp.Left = intLeftSpace
            lblTemp.Width = intBoxWidth
            lblTemp.Height = intBoxHeight
            ' Rows sit 24 pixels apart starting at 3, e.g. the third row (index 2) is at 3 + 2 ×
            ' 24 = 51; the status box starts at 5 + 110 + 3 = 118.
            lblTemp.Top = intTopSpace + (intLoop * intSpaceBetweenBoxes)
            lblTemp.Parent = pnlErrorSummary
            Dim lblStatus As New Label
            lblStatus.Name = "lblStatus" & cstrErrorSummary.Item(intLoop).Replace(" ", "")
            lblStatus.Text = ""
            lblStatus.TextAlign = ContentAlignment.MiddleCenter
            lblStatus.AutoSize = False
            lblStatus.BackColor = SystemColors.ControlDark
            lblStatus.ImageList = imglstMEC
            lblStatus.BorderStyle = BorderStyle.None
            lblStatus.ImageAlign = ContentAlignment.MiddleCenter
            ' Image 0 is the state DetermineDFMStatus resets every status label to; it uses image
            ' 1 to mark a layer with an error.
            lblStatus.ImageIndex = 0
            lblStatus.Left = intLeftSpace + intBoxWidth + 3
            lblStatus.Width = intStatusBoxWidth
            lblStatus.Top = intTopSpace + (intLoop * intSpaceBetweenBoxes)
            lblStatus.Parent = pnlErrorSummary
        Next
        pnlErrorSummary.ResumeLayout()
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Backs up each layer with errors, in list order, to consecutive layer numbers from
    ''' intStartLayerNumberOfCopiedData. Each copy is named "Copy of " plus the source name and
    ''' keeps the source type; e.g. error layers "1" and "4" with start 13 go to 13 and 14. Every
    ''' copy passes through the temp bin file: the single layer is saved, then loaded at the new
    ''' number.
    ''' </summary>
    Private Sub CopyLayers()
        ' Earlier backups, from the start number up to 255, are deleted first so a second run does
        ' not stack copies.
        If intStartLayerNumberOfCopiedData <> 0 Then
            WF_DFMResults("", "DeleteData, " & intStartLayerNumberOfCopiedData.ToString() & "- 255")
        End If
        intTempLayerNumber = intStartLayerNumberOfCopiedData - 1
        Dim intLayerNumberToBeCopied As Integer = 0
        Dim strLayerNumberToBeCopied As String = ""
        Dim strLayerNumberCopiedTo As String = ""
        Dim strLayerNewName As String = ""
        Dim strLayerNewType As String = ""
        For Each strNext In cstrLayerNumbersWithErrors
            strLayerNumber = strNext
            strLayerName = GetLayerNameOf(strLayerNumber, cstrLayerNames)
            strLayerType = GetLayerTypeOf(strLayerNumber, cstrLayerNames)
            strLayerPolarity = GetLayerPolarityOf(strLayerNumber, cstrLayerNames)
            strLayerScratch = GetLayerScratchOf(strLayerNumber, cstrLayerNames)
            intLayerNumberToBeCopied = intTempLayerNumber + 1
            intTempLayerNumber = intLayerNumberToBeCopied
            strLayerNumberToBeCopied = intLayerNumberToBeCopied.ToString()
            strLayerNumberCopiedTo = strLayerNumberToBeCopied
            strLayerNewName = "Copy of " & strLayerName
            strLayerNewType = strLayerType
            ' The temp file is deleted before each save and again after the loop; a failed delete
            ' only shows a message, and the copy goes on.
            If IO.File.Exists(strTempFileName) Then
                Try
                    IO.File.Delete(strTempFileName)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            End If
            WF_DFMResults("", "SaveBinFile, " & strTempFileName & _
                                          ", All, " & _
                                          "True, " & _
                                          strLayerNumber)
            WF_DFMResults("", "LoadBinFile, " & strTempFileName & ", " & _
                                                strLayerNumberCopiedTo & ", " & _
                                                strLayerNumberToBeCopied & ", " & _
                                                strLayerNewName & ", " & _
                                                strLayerNewType)
        Next
        If IO.File.Exists(strTempFileName) Then
            Try
                IO.File.Delete(strTempFileName)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Copies one layer onto another through the temp bin file, passing the destination's name and
    ''' the source's type, then setting the source's polarity and scratch mode; the restore path
    ''' uses it to put a backup back over its original. The name argument is "1" for TopCopper, the
    ''' board layer count for BottomCopper (e.g. "4" on a 4-layer board) and otherwise the
    ''' destination's own name.
    ''' </summary>
    Private Sub CopyLayer(ByVal strSourceLayer As String, ByVal strDestinationLayer As String)
        Dim strSourceLayerName As String = GetLayerNameOf(strSourceLayer, cstrLayerNames)
        Dim strNewLayerName As String = ""
        Dim strSourceLayerType As String = GetLayerTypeOf(strSourceLayer, cstrLayerNames)
        Dim strSourceLayerPolarity As String = GetLayerPolarityOf(strSourceLayer, cstrLayerNames)
        Dim strSourceLayerScratch As String = GetLayerScratchOf(strSourceLayer, cstrLayerNames)
        Dim strDestinationLayerName As String = GetLayerNameOf(strDestinationLayer, cstrLayerNames)
        Select Case strDestinationLayerName
            Case "TopCopper"
                strNewLayerName = "1"
            Case "BottomCopper"
                strNewLayerName = Me.intNumberOfBoardLayers.ToString()
            Case Else
                strNewLayerName = strDestinationLayerName
        End Select
        If IO.File.Exists(strTempFileName) Then
            Try
                IO.File.Delete(strTempFileName)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
        WF_DFMResults("", "SaveBinFile, " & strTempFileName & ", All, " & "True, " & strSourceLayer)
        WF_DFMResults("", "LoadBinFile, " & strTempFileName & ", " & strNewLayerName & ", " & strDestinationLayer & ", " & strDestinationLayerName & ", " & strSourceLayerType)
        ' Polarity and scratch mode are set only for the values listed; any other text leaves the
        ' destination as the load left it.
        Select Case strSourceLayerPolarity
            Case "Positive"
                WF_DFMResults("", "SetLayerNegative, Off, " & strDestinationLayer)
            Case "Negative"
                WF_DFMResults("", "SetLayerNegative, On, " & strDestinationLayer)
        End Select
        Select Case strSourceLayerScratch
            Case "Paint"
                WF_DFMResults("", "SetLayerScratch, Off, " & strDestinationLayer)
            Case "Scratch"
                WF_DFMResults("", "SetLayerScratch, On, " & strDestinationLayer)
        End Select
    End Sub
    ''' <summary>
    ''' Rebuilds cstrLayerNumbersWithErrors by testing, with SelectOffendingElements, each layer
    ''' from intStartLayerNumberOfCopiedData to two below strTempLayerNumber; each layer that still
    ''' has selected elements is added.
    ''' </summary>
    Private Sub FindLayersWithErrors()
        If cstrLayerNumbersWithErrors.Count <> 0 Then
            cstrLayerNumbersWithErrors.Clear()
        End If
        Dim intLayerNumberToCheck As Integer = CInt(strTempLayerNumber) - 2
        For Me.intLoop = intStartLayerNumberOfCopiedData To intLayerNumberToCheck
            If SelectOffendingElements(intLoop.ToString) Then
                'There is a vertice on this layer contributing to the error, 
                'therefore, add it the cstrLayerNumbersWithErrors collection.
                cstrLayerNumbersWithErrors.Add(intLoop.ToString)
            End If
        Next
    End Sub
    Private Sub ShowNextError()
        Dim strLabelDetails As String = ""
        Dim astrErrorDetails() As String
        intStartIndex = 1
        intEndIndex = cstrErrors.Count
        ' Steps through entries 1 to cstrErrors.Count and wraps back to the first. With no
        ' entry the click does nothing.
        If intEndIndex = 0 Then Exit Sub
        If intErrorNumber < intEndIndex Then
            intErrorNumber += 1
        Else
            intErrorNumber = intStartIndex
        End If
        ' Each label detail is split on "|" into layer number, name, X1, Y1, X2, Y2, MEC and
        ' margin, in the order CreateErrorMarkerCollection built them; the later fields are not
        ' read here.
        strLabelDetails = cstrLabelDetails.Item(intErrorNumber - 1)
        astrErrorDetails = strLabelDetails.Split("|"c)
        Me.strLayerNumber = astrErrorDetails(0).Trim
        Me.strLayerName = astrErrorDetails(1).Trim
        Me.strX1 = astrErrorDetails(2).Trim
        Me.strY1 = astrErrorDetails(3).Trim
        Me.strX2 = astrErrorDetails(4).Trim
        Me.strY2 = astrErrorDetails(5).Trim
        Me.strMEC = astrErrorDetails(6).Trim
        Me.strErrorMargin = astrErrorDetails(7).Trim
        lblLayerName.Text = strLayerName
        lblX1.Text = strX1
        lblY1.Text = strY1
        lblX2.Text = strX2
        lblY2.Text = strY2
        lblMEC.Text = strMEC
        lblErrorMargin.Text = strErrorMargin
        ' Errors come before warnings in the list, so entry numbers past ErrorQty are warnings;
        ' e.g. with ErrorQty 3, entry 5 shows "2 of <WarningQty> Warnings".
        If intErrorNumber > ErrorQty Then
            lblRemainingErrors.Text = (intErrorNumber - ErrorQty) & " of " & WarningQty.ToString & " Warnings"
        Else
            lblRemainingErrors.Text = intErrorNumber & " of " & ErrorQty.ToString & " Errors"
        End If
        ' The marker index matches the label index because both collections are filled together.
        ShowError(cstrErrorMarkers, intErrorNumber)
        WF_DFMResults("", "SetLayerVisibility, On, " & strBoardOutlineLayerNumber)
    End Sub
    ''' <summary>
    ''' Takes the command name before the first comma of the event argument and stores the reply
    ''' file's lines in the collection kept for that command; replies for any other name are
    ''' ignored.
    ''' </summary>
    Public Overrides Sub ProcessDFMResults(ByVal Status As String, _
                                           ByVal DoDFM_EventArgument As String, _
                                           ByVal strReturnedFromVMEZQ As String)
        Dim aDoDFM_EventArgumentParts() As String
        Dim strWF_DFMResults As String = ""
        ' An argument without a comma, such as "GetRGBColorPalette", is the command name itself.
        If DoDFM_EventArgument.IndexOf(","c) <> -1 Then
            aDoDFM_EventArgumentParts = DoDFM_EventArgument.Split(","c)
            strWF_DFMResults = aDoDFM_EventArgumentParts(0).Trim
        Else
            strWF_DFMResults = DoDFM_EventArgument
        End If

        Select Case strWF_DFMResults
            Case "GetF10LayerNames"
                If cstrLayerNames.Count <> 0 Then
                    cstrLayerNames.Clear()
                End If
                cstrLayerNames = ReadDFMResultsFile(strReturnedFromVMEZQ)

            Case "GetRGBColorPalette"
                If Me.cstrOriginalColorPallete.Count <> 0 Then
                    cstrOriginalColorPallete.Clear()
                End If
                cstrOriginalColorPallete = ReadDFMResultsFile(strReturnedFromVMEZQ)

            Case "GetLayerColors"
                If Me.cstrColorIndeciesAssociatedWithOriginalLayers.Count <> 0 Then
                    Me.cstrColorIndeciesAssociatedWithOriginalLayers.Clear()
                End If
                Me.cstrColorIndeciesAssociatedWithOriginalLayers = ReadDFMResultsFile(strReturnedFromVMEZQ)

            Case "GetUnits"
                Dim cstrReturnedUnits As New Collections.ObjectModel.Collection(Of String)
                cstrReturnedUnits = ReadDFMResultsFile(strReturnedFromVMEZQ)
                ' The first reply line is the unit name; "inch" becomes "in" so it matches the
                ' unit names used by FormatDouble and by the conversions.
                strVMEZUnits = cstrReturnedUnits.Item(0).Trim
                Select Case strVMEZUnits
                    Case "inch"
                        strVMEZUnits = "in"
                End Select
            Case "MinimumEdgeClearance"
                ' Both checks use the same command name, so the reply goes to the outer or inner
                ' list according to strLayersBeingChecked, which PerformCheck sets just before
                ' each request.
                Select Case strLayersBeingChecked
                    Case "Outer"
                        If Me.cstrDFMResults_Outer.Count <> 0 Then
                            Me.cstrDFMResults_Outer.Clear()
                        End If
                        Me.cstrDFMResults_Outer = ReadDFMResultsFile(strReturnedFromVMEZQ)
                    Case "Inner"
                        If Me.cstrDFMResults_Inner.Count <> 0 Then
                            Me.cstrDFMResults_Inner.Clear()
                        End If
                        Me.cstrDFMResults_Inner = ReadDFMResultsFile(strReturnedFromVMEZQ)
                End Select

            Case "GetElementCounts"
                If cstrDFMResults.Count <> 0 Then
                    cstrDFMResults.Clear()
                End If
                ' SelectOffendingElements reads this collection right after its GetElementCounts
                ' request.
                cstrDFMResults = ReadDFMResultsFile(strReturnedFromVMEZQ)

            Case "ShowErrors"
                WF_DFMResults("Yes", "")

        End Select

    End Sub
    ''' <summary>
    ''' Reads the layer's polarity into the shared strLayerPolarity field, exports the outline
    ''' geometry, and passes that file to InsertElements with the layer, the checker units and
    ''' dblEdgeClearance.
    ''' </summary>
    Private Sub InsertEdgeClearance(ByVal dblEdgeClearance As Double, ByVal strLayerNumber As String)

        Dim strLayerNumberOfOriginalBoardOutline As String = GetLayerNumberOf("BoardOutline", cstrLayerNames)
        Dim strSelectedBoardOutlineFileName As String = "BoardOutlineGeometryFile.txt"
        WF_DFMResults("", "ExportGeometryFile, " & strSelectedBoardOutlineFileName & ", " & strLayerNumberOfOriginalBoardOutline)
        strLayerPolarity = GetLayerPolarityOf(strLayerNumber, cstrLayerNames)
        ' Positive layers get scratch elements, negative layers paint. The outline geometry is
        ' exported to a text file, read back from TempDirectory and deleted after use.
        If Me.strLayerPolarity = "Positive" Then
            InsertElements(Me.TempDirectory & "\" & strSelectedBoardOutlineFileName, strLayerNumber, strVMEZUnits, dblEdgeClearance, "Scratch")
        Else
            InsertElements(Me.TempDirectory & "\" & strSelectedBoardOutlineFileName, strLayerNumber, strVMEZUnits, dblEdgeClearance, "Paint")
        End If
        If System.IO.File.Exists(Me.TempDirectory & "\" & strSelectedBoardOutlineFileName) Then
            Try
                System.IO.File.Delete(Me.TempDirectory & "\" & strSelectedBoardOutlineFileName)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Copies the outline into the scratch layer strTempLayerNumber, turns its traces into
    ''' polygons, and selects the elements on the tested layer that those polygons delimit. It then
    ''' deletes the scratch data and asks for element counts; the selection uses the polygons made
    ''' in the step before it. The result is True when the GetElementCounts reply had at least one
    ''' line.
    ''' </summary>
    Private Function SelectOffendingElements(ByVal strLayerNumberWithErrors As String) As Boolean

        Dim strLayerNumberOfOriginalBoardOutline As String = GetLayerNumberOf("BoardOutline", cstrLayerNames)

        Dim strSelectedBoardOutlineFileName As String = Me.TempDirectory & "\TempBoardOutline.bin"
        WF_DFMResults("", "SaveBinFile, " & strSelectedBoardOutlineFileName & ", All, True, " & strLayerNumberOfOriginalBoardOutline)
        WF_DFMResults("", "LoadBinFile, " & strSelectedBoardOutlineFileName & ",100, " & strTempLayerNumber & ", BOL")
        WF_DFMResults("", "SetLayerVisibility, On, " & strTempLayerNumber)
        WF_DFMResults("", "TracesToPolygon, " & strTempLayerNumber)
        WF_DFMResults("", "SelectElementsDelimitedBy, " & strTempLayerNumber & ", False, Any, False, " & strLayerNumberWithErrors)
        WF_DFMResults("", "DeleteData, " & strTempLayerNumber)
        WF_DFMResults("", "GetElementCounts, False, True, " & strLayerNumberWithErrors)
        If cstrDFMResults.Count <> 0 Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Does the same export and insertion as InsertEdgeClearance, but reads strLayerPolarity as the
    ''' last caller left it and does not delete the exported file.
    ''' </summary>
    Private Sub CreateEdgeClearanceOutline(ByVal dblEdgeClearance As Double, ByVal strLayerNumber As String)
        Dim strLayerNumberOfOriginalBoardOutline As String = GetLayerNumberOf("BoardOutline", cstrLayerNames)
        Dim strSelectedBoardOutlineFileName As String = "BoardOutlineGeometryFile.txt"
        WF_DFMResults("", "ExportGeometryFile, " & strSelectedBoardOutlineFileName & ", " & strLayerNumberOfOriginalBoardOutline)
        If Me.strLayerPolarity = "Positive" Then
            InsertElements(TempDirectory & "\" & strSelectedBoardOutlineFileName, strLayerNumber, strVMEZUnits, dblEdgeClearance, "Scratch")
        Else
            InsertElements(TempDirectory & "\" & strSelectedBoardOutlineFileName, strLayerNumber, strVMEZUnits, dblEdgeClearance, "Paint")
        End If
    End Sub
    ''' <summary>
    ''' Merges the outer replies, then the inner ones, into cstrErrors. In a DFM review only
    ''' DFMStatus is set. Otherwise, errors make the button flash, build the markers and label
    ''' details, write the marker file and show the first error.
    ''' </summary>
    Private Sub EvaluateResults()
        If cstrErrors.Count <> 0 Then
            cstrErrors.Clear()
        End If
        For Each strNext In cstrDFMResults_Outer
            cstrErrors.Add(strNext)
        Next
        For Each strNext In cstrDFMResults_Inner
            cstrErrors.Add(strNext)
        Next
        If Me.blnRunningDFMReview Then
            If Me.cstrErrors.Count <> 0 Then
                DFMStatus = "Error"
            Else
                DFMStatus = "OK"
            End If
        Else
            ' The raw error count goes to the host here; CreateErrorMarkerCollection sends the
            ' same count again.
            SetEZPCBQuoteProperty("ErrorCount", cstrErrors.Count.ToString())
            If cstrErrors.Count <> 0 Then
                HighlightCorrectErrorsButton()
                CreateErrorMarkerCollection()
                CreateErrorMarkerFile(Me.cstrErrorMarkers, 0, Me.cstrErrorMarkers.Count - 1, Me.m_strMarkerFileName)
                WF_DFMResults("No", "ShowErrors, True, " & Me.m_strMarkerFileName)
                ' Resetting to 0 makes ShowNextError step to entry 1.
                Me.intErrorNumber = 0
                ShowNextError()
            Else
                Me.btnInsertEdgeClearances.Enabled = False
                ' Old label details are cleared because DetermineDFMStatus reports "Error"
                ' whenever any remain.
                If cstrLabelDetails.Count <> 0 Then
                    cstrLabelDetails.Clear()
                End If
            End If
            DFMStatus = DetermineDFMStatus()
            ' A passing check disables the insert button and enables Next. In auto mode it
            ' advances unless this step is the one to stop after, and it resets the counts and
            ' sets the detail labels to "N/A".
            If DFMStatus = "OK" Then
                btnInsertEdgeClearances.Enabled = False
                SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
                If AutoOrManual = "Auto" Then
                    If StopAfter <> DFMTitle Then
                        SetEZPCBQuoteProperty("Advance", "True")
                    End If
                End If
                SetEZPCBQuoteProperty("ErrorCount", "0")
                SetEZPCBQuoteProperty("WarningCount", "0")
                WF_DFMResults("No", "ShowErrors, False")
                lblRemainingErrors.Text = "No Errors Found"
                lblX1.Text = "N/A"
                lblY1.Text = "N/A"
                lblX2.Text = "N/A"
                lblY2.Text = "N/A"
                lblMEC.Text = "N/A"
                lblErrorMargin.Text = "N/A"
                WF_DFMResults("No", "ZoomIn, Home")
                WF_DFMResults("Yes", "")
            Else
                btnInsertEdgeClearances.Enabled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Turns each error line "layer, X1, Y1, X2, Y2" (checker units, US number format) into one
    ''' marker entry and one label-detail entry, and adds each layer once to
    ''' cstrLayerNumbersWithErrors; warnings follow the errors. ErrorMarkers and LabelDetails then
    ''' take these collections.
    ''' </summary>
    Friend Overrides Sub CreateErrorMarkerCollection()
        If cstrLayerNumbersWithErrors.Count <> 0 Then
            cstrLayerNumbersWithErrors.Clear()
        End If
        If cstrErrorMarkers.Count <> 0 Then
            cstrErrorMarkers.Clear()
        End If
        If cstrLabelDetails.Count <> 0 Then
            cstrLabelDetails.Clear()
        End If
        ErrorQty = cstrErrors.Count
        WarningQty = cstrWarnings.Count
        If ErrorQty <> 0 Then
            SetEZPCBQuoteProperty("ErrorCount", ErrorQty.ToString())
            For Each strNext In cstrErrors
                astrNextParts = strNext.Split(","c)
                strLayerNumber = astrNextParts(0).Trim
                strLayerName = GetLayerNameOf(strLayerNumber, cstrLayerNames)
                strX1 = astrNextParts(1).Trim
                strY1 = astrNextParts(2).Trim
                strX2 = astrNextParts(3).Trim
                strY2 = astrNextParts(4).Trim
                ' The Contains check keeps each layer number once, in first-seen order; e.g.
                ' errors on layers 4, 1, 4 give "4", "1".
                If cstrLayerNumbersWithErrors.Count <> 0 Then
                    If cstrLayerNumbersWithErrors.Contains(strLayerNumber) = False Then
                        cstrLayerNumbersWithErrors.Add(strLayerNumber)
                    End If
                Else
                    cstrLayerNumbersWithErrors.Add(strLayerNumber)
                End If
                Dim dblActualEdgeClearance As Double = 0
                Dim dblErrorMargin As Double = 0
                Try
                    dblX1 = c2dbl(strX1, ciUS)
                    dblY1 = c2dbl(strY1, ciUS)
                    dblX2 = c2dbl(strX2, ciUS)
                    dblY2 = c2dbl(strY2, ciUS)
                    ' The clearance is the straight-line distance between the two points,
                    ' converted to rule-set units and rounded to 4 places; e.g. (1, 1) to (1.003,
                    ' 1.004) gives 0.005. The margin is that value minus the requirement in
                    ' rule-set units, so it is negative when copper is too close, e.g. 0.005 −
                    ' 0.008 = −0.003.
                    dblActualEdgeClearance = Math.Sqrt(((dblX2 - dblX1) ^ 2) + ((dblY2 - dblY1) ^ 2))
                    If strVMEZUnits <> DFMRuleSetUnits_Geometry Then
                        dblActualEdgeClearance = ConvertNumber(dblActualEdgeClearance, strVMEZUnits, DFMRuleSetUnits_Geometry)
                    End If
                    dblActualEdgeClearance = Math.Round(dblActualEdgeClearance, 4)
                    strMEC = dblActualEdgeClearance.ToString("##0.000###", ciUS)
                    Select Case strLayerName
                        Case "TopCopper", "BottomCopper"
                            dblErrorMargin = dblActualEdgeClearance - c2dbl(strMEC_Requirement_Outer, Me.m_DFMRuleSetCulture)
                        Case Else
                            dblErrorMargin = dblActualEdgeClearance - c2dbl(strMEC_Requirement_Inner, Me.m_DFMRuleSetCulture)
                    End Select
                    strErrorMargin = FormatDouble(dblErrorMargin) & " " & DFMRuleSetUnits_Geometry
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Error While Trying to Determine MEC Error Margin", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
                strMEC = strMEC & " " & DFMRuleSetUnits_Geometry
                ' The marker body uses the raw checker coordinate text, so it must be built before
                ' strX1 to strY2 are reformatted with units just below.
                strErrorMarkerBody = "ShowNextError| " & strLayerNumber & "| Arrow| " & _
                                        strX1 & "| " & _
                                        strY1 & "| " & _
                                        strX2 & "| " & _
                                        strY2 & "| "

                strX1 = FormatDouble(dblX1) & " " & strVMEZUnits
                strY1 = FormatDouble(dblY1) & " " & strVMEZUnits
                strX2 = FormatDouble(dblX2) & " " & strVMEZUnits
                strY2 = FormatDouble(dblY2) & " " & strVMEZUnits
                strErrorMarkerMessage = "A minimum edge clearance error was" & Chr(13) & Chr(10) & _
                        "found on layer " & Chr(34) & strLayerName & Chr(34) & " between" & Chr(13) & Chr(10) & _
                        "(X1 = " & strX1 & ", Y1 = " & strY1 & ") and " & Chr(13) & Chr(10) & _
                        "(X2 =  " & strX2 & ", Y2 = " & strY2 & ")" & Chr(13) & Chr(10) & _
                        "MEC = " & strMEC

                cstrErrorMarkers.Add(strErrorMarkerBody + strErrorMarkerMessage)
                Select Case strLayerName
                    Case "TopCopper", "BottomCopper"
                        ' The label details hold layer number, name, the four coordinates with
                        ' units, MEC, margin, the requirement text for that layer type and the
                        ' marker message, separated by "|". ShowNextError and DetermineDFMStatus
                        ' rely on this field order.
                        cstrLabelDetails.Add(strLayerNumber & "|" & strLayerName & "|" & strX1 & "|" & strY1 & "|" & strX2 & "|" & strY2 & "| " & strMEC & "| " & strErrorMargin & "| " & Me.MinimumEdgeClearance_Outer & "| " & strErrorMarkerMessage)
                    Case Else
                        cstrLabelDetails.Add(strLayerNumber & "|" & strLayerName & "|" & strX1 & "|" & strY1 & "|" & strX2 & "|" & strY2 & "| " & strMEC & "| " & strErrorMargin & "| " & Me.MinimumEdgeClearance_Inner & "| " & strErrorMarkerMessage)
                End Select
            Next
        End If
        If WarningQty <> 0 Then
            SetEZPCBQuoteProperty("WarningCount", WarningQty.ToString)
            For Each strNext In cstrWarnings
                ' Warning lines carry the layer in field 1 and one point in fields 2 and 3. A line
                ' with exactly four fields gets MEC "< " plus the outer requirement, and margin
                ' "TBD".
                astrNextParts = strNext.Split(","c)
                strLayerNumber = astrNextParts(1).Trim
                strLayerName = GetLayerNameOf(strLayerNumber, cstrLayerNames)
                strX1 = astrNextParts(2).Trim & " " & Me.strVMEZUnits
                strY1 = astrNextParts(3).Trim & " " & Me.strVMEZUnits
                If astrNextParts.GetUpperBound(0) = 3 Then
                    strMEC = " < " & Me.MinimumEdgeClearance_Outer
                    strErrorMargin = "TBD"
                Else
                    Dim dblMEC As Double = 0
                    Dim dblErrorMargin As Double = 0
                    Try
                        dblMEC = CDbl(strMEC)
                        dblErrorMargin = Me.dblMEC_Requirement_Outer - dblMEC
                        strErrorMargin = FormatDouble(dblErrorMargin) & " " & DFMRuleSetUnits_Geometry
                    Catch ex As Exception
                        MessageBox.Show(ex.Message, "Error While Trying to Determine MEC Error Margin", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                End If
                strErrorMarkerBody = "ShowNextError| " & strLayerNumber & "| Arrow| " & _
                                        strX1 & "| " & _
                                        strY1 & "| " & _
                                        strX2 & "| " & _
                                        strY2 & "| "
                strErrorMarkerMessage = "A minimum edge clearance warning was" & Chr(13) & Chr(10) & _
                         "found on layer " & Chr(34) & strLayerName & Chr(34) & " between" & Chr(13) & Chr(10) & _
                         "(X1 = " & strX1 & ", Y1 = " & strY1 & ") and " & Chr(13) & Chr(10) & _
                         "(X2 =  " & strX2 & ", Y2 = " & strY2 & ")" & Chr(13) & Chr(10) & _
                         "MEC = " & strMEC

                cstrErrorMarkers.Add(strErrorMarkerBody + strErrorMarkerMessage)

                cstrLabelDetails.Add(strLayerNumber & "|" & strLayerName & "|" & strX1 & "|" & strY1 & "|" & strX2 & "|" & strY2 & "|" & strMEC & "| " & strErrorMargin & "| " & Me.strMEC_Requirement_Outer & "| " & strErrorMarkerMessage)
            Next
        End If
        ErrorMarkers = cstrErrorMarkers
        LabelDetails = cstrLabelDetails
        ' E.g. start 13 with two layers with errors gives 15; RestoreEZPCBQuote deletes from the
        ' start number through this number.
        Me.intEndOfCopiedDataLayerNumber = intStartLayerNumberOfCopiedData + Me.cstrLayerNumbersWithErrors.Count
    End Sub
    ''' <summary>
    ''' Resets every status label to image 0, then gives image 1 to each label whose suffix after
    ''' "lblStatus" equals a layer name in the label details, e.g. "TopCopper" or "2". It returns
    ''' "Error" whenever any label detail exists, whether or not a label matched, and "OK"
    ''' otherwise.
    ''' </summary>
    Public Overrides Function DetermineDFMStatus() As String
        Dim strDFMStatus As String = "OK"
        Dim lblStatus As Label
        Dim strLayerNameOfErrorOrWarning As String = ""
        Dim strLayerNameOfLblStatus As String = ""

        For Each ctrlNext As Control In pnlErrorSummary.Controls
            If ctrlNext.GetType.Name = "Label" Then
                lblStatus = CType(ctrlNext, Label)
                ' "lblStatus" is 9 characters, so Length > 8 guards the Substring call; the second
                ' loop needs Length > 9 so that a name suffix exists.
                If lblStatus.Name.Length > 8 Then
                    If lblStatus.Name.Substring(0, 9) = "lblStatus" Then
                        lblStatus.Image = Me.imglstMEC.Images.Item(0)
                    End If
                End If
            End If
        Next
        If cstrLabelDetails.Count <> 0 Then
            'Status must be changed from "OK" to "Error"
            strDFMStatus = "Error"
            For Each strNext In cstrLabelDetails
                astrNextParts = strNext.Split("|"c)
                strLayerName = astrNextParts(1).Trim
                For Each ctrlNext As Control In pnlErrorSummary.Controls
                    If ctrlNext.GetType.Name = "Label" Then
                        lblStatus = CType(ctrlNext, Label)
                        If lblStatus.Name.Length > 9 Then
                            If lblStatus.Name.Substring(0, 9) = "lblStatus" Then
                                If lblStatus.Name.Substring(9) = strLayerName Then
                                    lblStatus.Image = Me.imglstMEC.Images.Item(1)
                                End If
                            End If
                        End If
                    End If
                Next
            Next
        End If
        Return strDFMStatus
    End Function
    ''' <summary>
    ''' Starts a repeating 750 ms timer from a zero count; since tmTM_Elapsed stops it at the tenth
    ''' tick, the flashing lasts about 7.5 seconds.
    ''' </summary>
    Private Sub HighlightCorrectErrorsButton()
        tmTM.Interval = 750
        tmTM.AutoReset = True
        intNumberOfButtonFlashes = 0
        tmTM.Start()
    End Sub
    Private Sub tmTM_Elapsed(ByVal sender As Object, ByVal tea As System.Timers.ElapsedEventArgs)
        ' The first tick turns the default colour yellow, and each later tick swaps yellow and sky
        ' blue; the tenth tick stops the timer and puts the default colour back.
        If Me.btnInsertEdgeClearances.BackColor = Color.LightYellow Then
            Me.btnInsertEdgeClearances.BackColor = Color.LightSkyBlue
        Else
            Me.btnInsertEdgeClearances.BackColor = Color.LightYellow
        End If
        intNumberOfButtonFlashes += 1
        If intNumberOfButtonFlashes = 10 Then
            tmTM.Stop()
            Me.btnInsertEdgeClearances.BackColor = SystemColors.Control
        End If
    End Sub
    ''' <summary>
    ''' The number of decimal places follows the checker units: 5 for in and cm, 2 for mil, 4 for
    ''' mm. The rule-set culture is used, so the decimal separator can differ from the US-format
    ''' text elsewhere; e.g. −0.003 with "in" gives "-0.00300". Any other unit shows a message and
    ''' returns "".
    ''' </summary>
    Private Function FormatDouble(ByVal dblValueToFormat As Double) As String
        Dim strFormattedReturnValue As String = ""
        Select Case Me.strVMEZUnits
            Case "in"
                strFormattedReturnValue = dblValueToFormat.ToString("###0.00000", Me.m_DFMRuleSetCulture)
            Case "mil"
                strFormattedReturnValue = dblValueToFormat.ToString("#####0.00", Me.m_DFMRuleSetCulture)
            Case "mm"
                strFormattedReturnValue = dblValueToFormat.ToString("####0.0000", Me.m_DFMRuleSetCulture)
            Case "cm"
                strFormattedReturnValue = dblValueToFormat.ToString("###0.00000", Me.m_DFMRuleSetCulture)
            Case Else
                MessageBox.Show("Additional cases need to be handled in CMST_Minimum_Edge_Clearance; FormatDouble;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
        Return strFormattedReturnValue
    End Function
    Private Sub AssignDFMParameters()
        Me.lblMEC_Requirement.Text = "Outer Layer MEC >= " & Me.MinimumEdgeClearance_Outer & Chr(13) & Chr(10) & " Inner Layer MEC >= " & Me.MinimumEdgeClearance_Inner
    End Sub
    ''' <summary>
    ''' Joins the layers with errors into a list such as "1, 4" and requests their colour indexes;
    ''' nothing is sent when the list is empty. RestoreOriginalLayerColors later reads the reply.
    ''' </summary>
    Private Sub SaveOriginalLayerIndecies()
        Dim strLayerNumberList_AllLayersWithErrors As String = ""
        For Each strNext In cstrLayerNumbersWithErrors
            If strLayerNumberList_AllLayersWithErrors = "" Then
                strLayerNumberList_AllLayersWithErrors = strNext
            Else
                strLayerNumberList_AllLayersWithErrors = strLayerNumberList_AllLayersWithErrors & ", " & strNext
            End If
        Next
        If strLayerNumberList_AllLayersWithErrors <> "" Then
            WF_DFMResults("", "GetLayerColors, " & strLayerNumberList_AllLayersWithErrors)
        End If
    End Sub
    ''' <summary>
    ''' Requests the palette and keeps its 13th and 14th reply lines; Item throws if the reply has
    ''' fewer than 14 lines.
    ''' </summary>
    Private Sub SaveColorIndex13And14()
        WF_DFMResults("", "GetRGBColorPalette")
        strRGBOfIndex13 = cstrOriginalColorPallete.Item(12)
        strRGBOfIndex14 = cstrOriginalColorPallete.Item(13)
    End Sub
    ''' <summary>
    ''' Colour index 13 becomes green and 14 becomes blue; the original layers with errors are
    ''' mapped to 14, and layers from the backup start are mapped to 13. The second loop is
    ''' inclusive, e.g. start 13 with two layers maps 13, 14 and 15.
    ''' </summary>
    Private Sub SetNewLayerColors()
        Dim strRGBForOffendingAreaColor As String = "0, 127, 0" 'Replaces Color 13 to Green 
        Dim strRGBForArrowColor As String = "0, 0, 255" 'Replaces Color 14 to Blue
        Dim intEndOfOffendingAreaLayers As Integer

        WF_DFMResults("", "MapColorIndexToRGB, 13, " & strRGBForOffendingAreaColor)
        WF_DFMResults("", "MapColorIndexToRGB, 14, " & strRGBForArrowColor)
        For Each strNext In cstrLayerNumbersWithErrors
            WF_DFMResults("", "MapLayerToColorIndex, 14, " & strNext)
        Next
        intEndOfOffendingAreaLayers = intStartLayerNumberOfCopiedData + Me.cstrLayerNumbersWithErrors.Count
        For Me.intLoop = intStartLayerNumberOfCopiedData To intEndOfOffendingAreaLayers
            WF_DFMResults("", "MapLayerToColorIndex, 13, " & intLoop.ToString)
        Next
    End Sub
    ''' <summary>
    ''' The saved palette lines are sent as the whole argument list of MapColorIndexToRGB, unlike
    ''' SetNewLayerColors, which puts the index in front of the RGB text.
    ''' </summary>
    Private Sub RestoreOriginalLayerColorIndecies()
        WF_DFMResults("", "MapColorIndexToRGB, " & strRGBOfIndex13)
        WF_DFMResults("", "MapColorIndexToRGB, " & strRGBOfIndex14)
    End Sub
    ''' <summary>
    ''' Each saved reply line is split into layer number and colour index, and that layer is mapped
    ''' back to that index.
    ''' </summary>
    Private Sub RestoreOriginalLayerColors()
        For Each strNext In cstrColorIndeciesAssociatedWithOriginalLayers
            astrNextParts = strNext.Split(","c)
            WF_DFMResults("", "MapLayerToColorIndex, " & astrNextParts(1).Trim & ", " & astrNextParts(0).Trim)
        Next
    End Sub
    ''' <summary>
    ''' Replaces the children of the Minimum_Edge_Clearance rule node with Error_Count and
    ''' Warning_Count from the last check, then sends the whole XML to the host through
    ''' "SaveXMZFile" as "name|xml". When the lookup returns the document element, no node is
    ''' changed, but the XML is still sent.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)
        Dim xmlDocument As New System.Xml.XmlDocument
        xmlDocument = GetXMLDocument(Me.XMZFormName)
        Dim xmlNode As System.Xml.XmlNode = XMLReportFile.GetXMLNode(xmlDocument, "DFMRules, Minimum_Edge_Clearance")
        If xmlNode Is xmlDocument.DocumentElement Then
        Else
            If xmlNode.HasChildNodes Then
                xmlNode.RemoveAll()
            End If
            Dim xmlleNumberOfErrors As System.Xml.XmlElement = xmlDocument.CreateElement("Error_Count")
            xmlleNumberOfErrors.InnerText = Me.ErrorQty.ToString
            xmlNode.AppendChild(xmlleNumberOfErrors)
            Dim xmlleNumberOfWarnings As System.Xml.XmlElement = xmlDocument.CreateElement("Warning_Count")
            xmlleNumberOfWarnings.InnerText = Me.WarningQty.ToString
            xmlNode.AppendChild(xmlleNumberOfWarnings)
        End If
        SetEZPCBQuoteProperty("SaveXMZFile", Me.XMZFormName & "|" & xmlDocument.InnerXml)
    End Sub
    ''' <summary>
    ''' Loads the control on first use, runs the check under a wait cursor, writes the report, and
    ''' returns three entries in order: status, error count and warning count.
    ''' </summary>
    Public Overrides Function RunDFMReview() As Collections.ObjectModel.Collection(Of String)
        If Not Me.blnMeLoadedAlready Then
            LoadDFMControlFromFormReport("")
        End If
        Dim colDFMResults As New Collections.ObjectModel.Collection(Of String)
        Me.Cursor = Cursors.WaitCursor
        PerformCheck()
        UpdateFormReport(Me.XMZFormName)
        Me.Cursor = Cursors.Arrow
        colDFMResults.Add(DFMStatus)
        colDFMResults.Add(ErrorQty.ToString)
        colDFMResults.Add(WarningQty.ToString)
        Return colDFMResults
    End Function
    ''' <summary>
    ''' Only the ShowInsertEdgeClearanceWarning property is handled; its value sets the local flag
    ''' and is also passed on to the host.
    ''' </summary>
    Private Sub SetMinimumEdgeClearanceProperty_EventRaised_From_InsertEdgeClearanceWarning(ByVal sender As Object, ByVal e As InsertEdgeClearanceWarning.SetMinimumEdgeClearanceProperty_EventArgs)
        Select Case e.PropertyToSet
            Case "ShowInsertEdgeClearanceWarning"
                Me.ShowInsertEdgeClearanceWarning = CBool(e.PropertyValue)
                SetEZPCBQuoteProperty("ShowInsertEdgeClearanceWarning", e.PropertyValue)
            Case Else
                MessageBox.Show("Additional cases need to be handled in CMST_Minimum_Edge_Clearance; SetMinimumEdgeClearanceProperty_EventRaised_From_InsertEdgeClearanceWarning;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub
    Private Sub SetMinimumEdgeClearanceProperty_EventRaised_From_InsertEdgeClearnceVerifyResults(ByVal sender As Object, ByVal e As InsertEdgeClearanceVerifyResults.SetMinimumEdgeClearanceProperty_EventArgs)

        Select Case e.PropertyToSet
            Case "UserChoosesTo"
                Dim strUserOptionChoice As String = e.PropertyValue
                astrNextParts = strUserOptionChoice.Split(" "c)
                ' "AcceptCurrent" keeps the edited layer. "RestoreOriginal N" finds N's position
                ' in cstrLayerNumbersWithErrors and copies the backup at the start number plus
                ' that position over layer N; e.g. with list "1", "4" and start 13, restoring "4"
                ' deletes layer 4's data and copies layer 14 onto it. This relies on the list
                ' order still matching the order CopyLayers used.
                Select Case astrNextParts(0).Trim
                    Case "AcceptCurrent"

                    Case "RestoreOriginal"
                        strLayerNumber = astrNextParts(1).Trim
                        Dim intIndex As Integer = Me.cstrLayerNumbersWithErrors.IndexOf(strLayerNumber)
                        If intIndex <> -1 Then
                            Dim intTemporaryLayerNumber As Integer = Me.intStartLayerNumberOfCopiedData + intIndex
                            WF_DFMResults("", "DeleteData, " & strLayerNumber)
                            CopyLayer(intTemporaryLayerNumber.ToString(), strLayerNumber)
                        Else
                            ' A layer number not in the list has no backup position, so nothing is
                            ' deleted or copied.
                            MessageBox.Show("An unexpected error occurred in CMST_Minimum_Edge_Clearance.", "Unexpected Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If
                End Select
            Case "SetLayerVisibility"
                WF_DFMResults("", "SetLayerVisibility, Only, " & Me.strBoardOutlineLayerNumber & ", " & e.PropertyValue)
            Case "MinimizeEZPCBQuote"
                WF_DFMResults("", "MinimizeEZPCBQuote")
            Case "RestoreEZPCBQuote"
                ' The final clean-up restores the palette and the layer colours, restores the host
                ' window, deletes the backup range and checks again, which rebuilds every list.
                RestoreOriginalLayerColorIndecies()
                RestoreOriginalLayerColors()
                WF_DFMResults("", "RestoreEZPCBQuote")
                WF_DFMResults("", "DeleteData, " & Me.strStartLayerNumberOfCopiedData & "-" & Me.intEndOfCopiedDataLayerNumber.ToString)
                PerformCheck()
            Case Else
                MessageBox.Show("Additional cases need to be handled in CMST_Minimum_Edge_Clearance; SetMinimumEdgeClearanceProperty_EventRaised_From_InsertEdgeClearanceWarning;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select

    End Sub
End Class
