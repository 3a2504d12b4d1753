''' <summary>
''' Checks that the top and bottom silk screen and solder mask layers stay inside the board outline,
''' shows the margin on each side of the selected layer, and offers to clip away elements that stray
''' past the outline. PerformCheck reads the form's XML to learn which of the four layers exist,
''' then sends editor commands for layer names, units and dimensions. ProcessDFMResults handles each
''' reply: it fills cstrLayerNames, strVMEZUnits and the bounding-box fields, and on the non-outline
''' GetDimensions reply it builds cstrErrorResults and sets DFMStatus. EvaluateDFMStatus then
''' selects a layer through PerformLabelClick, which fills the margin boxes through CheckResults,
''' and calls DisplayErrors, which counts the status icons and runs the clip-and-delete dialog for a
''' flagged layer. The board outline must be measured before the other layers, because every margin
''' is a difference against the dblBoard_ fields.
''' </summary>
Public Class CMST_Align_Remaining_Layers

    ''' <summary>
    ''' Layer number one past the highest layer in the GetElementCounts reply; DisplayErrors uses it
    ''' and the number after it as two working layers for the clip sequence.
    ''' </summary>
    Dim strEmptyLayerNumber As String = ""
    ''' <summary>
    ''' Guards AddEventHandlers so the handlers are attached only once; attaching them again on a
    ''' later load would run each click handler once per attachment.
    ''' </summary>
    Dim blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' ProcessDFMResults handles replies only while this is "Me"; no code in this class assigns it
    ''' another value.
    ''' </summary>
    Dim strEventSource As String = "Me"
    ''' <summary>
    ''' Rows of the form "LayerName | LayerNumber| LayerPolarity| Label", replaced on every
    ''' GetF10LayerNames reply; every GetLayerNumberOf and GetLayerNameOf lookup here searches this
    ''' collection.
    ''' </summary>
    Dim cstrLayerNames As New ObjectModel.Collection(Of String)
    ''' <summary>
    ''' Class-level values: InsertEdgeClearance sets strLayerNumber and DisplayErrors sets
    ''' strLayerName for its message; ProcessDFMResults and DetermineCoordinates declare locals with
    ''' the same names, which hide these fields inside them.
    ''' </summary>
    Dim strLayerNumber As String = ""
    Dim strLayerName As String = ""
    ''' <summary>
    ''' Board outline bounding box as lower-left (LL) and upper-right (UR) corners, in the editor's
    ''' units; only DetermineCoordinates(True) writes it, so it keeps its last values between
    ''' checks.
    ''' </summary>
    Dim dblBoard_URx As Double = 0, dblBoard_LLx As Double = 0, dblBoard_URy As Double = 0, dblBoard_LLy As Double = 0
    ''' <summary>
    ''' Bounding boxes of the four checked layers, same layout and units as the board box; a layer
    ''' whose row is missing from the dimensions reply keeps its previous values.
    ''' </summary>
    Dim dblTopSilkScreen_URx As Double = 0, dblTopSilkScreen_LLx As Double = 0, dblTopSilkScreen_URy As Double = 0, dblTopSilkScreen_LLy As Double = 0
    Dim dblTopSolderMask_URx As Double = 0, dblTopSolderMask_LLx As Double = 0, dblTopSolderMask_URy As Double = 0, dblTopSolderMask_LLy As Double = 0
    Dim dblBottomSolderMask_URx As Double = 0, dblBottomSolderMask_LLx As Double = 0, dblBottomSolderMask_URy As Double = 0, dblBottomSolderMask_LLy As Double = 0
    Dim dblBottomSilkScreen_URx As Double = 0, dblBottomSilkScreen_LLx As Double = 0, dblBottomSilkScreen_URy As Double = 0, dblBottomSilkScreen_LLy As Double = 0
    ''' <summary>
    ''' Per-side margins reused for each layer in turn; positive or zero means the layer stays
    ''' inside the board on that side, negative means it reaches past the outline.
    ''' </summary>
    Dim dblDeltaLeft As Double = 0, dblDeltaRight As Double = 0, dblDeltaTop As Double = 0, dblDeltaBottom As Double = 0
    ''' <summary>
    ''' Rows "Layer| Side| Status| Margin", four per layer with a visible status icon, rebuilt on
    ''' each non-outline GetDimensions reply and read by CheckResults and EvaluateDFMStatus.
    ''' </summary>
    Dim cstrErrorResults As New ObjectModel.Collection(Of String)
    ''' <summary>
    ''' Rows "LayerNumber, LL X, LL Y, UR X, UR Y" from the latest GetDimensions reply, replaced on
    ''' each one.
    ''' </summary>
    Dim cstrDimensions As New ObjectModel.Collection(Of String)

#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' Sends clicks on all four layer labels to one handler, and clicks on all four buttons to one
    ''' handler that dispatches on the button's Name.
    ''' </summary>
    Private Sub AddEventHandlers()
        AddHandler lblTopSilkScreen.Click, AddressOf lblL_Click
        AddHandler lblTopSolderMask.Click, AddressOf lblL_Click
        AddHandler lblBottomSolderMask.Click, AddressOf lblL_Click
        AddHandler lblBottomSilkScreen.Click, AddressOf lblL_Click
        AddHandler btnInsertEdgeClearance.Click, AddressOf btnButton_Click
        AddHandler btnReCheck.Click, AddressOf btnButton_Click
        AddHandler btnHelpMe.Click, AddressOf btnButton_Click
        AddHandler btnReviewAlignment.Click, AddressOf btnButton_Click
    End Sub
    ''' <summary>
    ''' A label is hidden when the board has no such layer, so a click on a hidden label is ignored.
    ''' </summary>
    Private Sub lblL_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        Dim lblLabel As Label = CType(sender, Label)

        If lblLabel.Visible = False Then Exit Sub

        PerformLabelClick(lblLabel)
    End Sub
    ''' <summary>
    ''' Highlights the chosen layer, shows only the board outline and that layer in the editor,
    ''' fills the side margin boxes through CheckResults, and raises DFMStatus to "Error" if that
    ''' layer has an error; it never lowers DFMStatus.
    ''' </summary>
    Private Sub PerformLabelClick(ByVal lblL As Label)
        Dim strOtherLayer As String

        ' With no label given, the first visible one is used, in the order top silk screen, top
        ' solder mask, bottom solder mask, bottom silk screen.
        If lblL Is Nothing Then 'not supposed to happen!
            If lblTopSilkScreen.Visible Then
                lblL = lblTopSilkScreen
            ElseIf lblTopSolderMask.Visible Then
                lblL = lblTopSolderMask
            ElseIf lblBottomSolderMask.Visible Then
                lblL = lblBottomSolderMask
            ElseIf lblBottomSilkScreen.Visible Then
                lblL = lblBottomSilkScreen
            End If
        End If

        'Make all the other labels look unselected.
        Dim clrSolderMaskBackColor As System.Drawing.Color = Color.FromArgb(192, 255, 192)

        ' Every label goes back to its unselected colours (silk screen white, solder mask light
        ' green) before the chosen one is highlighted, so only one label ever looks selected.
        lblTopSilkScreen.BackColor = Color.White
        lblTopSilkScreen.ForeColor = SystemColors.ControlText
        lblTopSolderMask.BackColor = clrSolderMaskBackColor
        lblTopSolderMask.ForeColor = SystemColors.ControlText
        lblBottomSolderMask.BackColor = clrSolderMaskBackColor
        lblBottomSolderMask.ForeColor = SystemColors.ControlText
        lblBottomSilkScreen.BackColor = Color.White
        lblBottomSilkScreen.ForeColor = SystemColors.ControlText

        'Make the selected layer look selected.
        lblL.BackColor = SystemColors.Highlight
        lblL.ForeColor = SystemColors.HighlightText

        'Show the layer's name to the user.
        txtSelectedLayer.Text = lblL.Text

        'Determine layers to turn on in editor.
        Dim strLayersToTurnOn As String = GetLayerNumberOf("BoardOutline", cstrLayerNames)

        ' Maps the label's display text to the layer name used in cstrLayerNames and
        ' cstrErrorResults, e.g. "Top Solder Mask" becomes "TopSolderMask"; any other text passes
        ' through unchanged.
        strOtherLayer = txtSelectedLayer.Text
        Select Case strOtherLayer
            Case "Top Silk Screen"
                strOtherLayer = "TopSilkScreen"
            Case "Top Solder Mask"
                strOtherLayer = "TopSolderMask"
            Case "Bottom Silk Screen"
                strOtherLayer = "BottomSilkScreen"
            Case "Bottom Solder Mask"
                strOtherLayer = "BottomSolderMask"
        End Select

        Dim strLayerNumber_L As String = GetLayerNumberOf(strOtherLayer, cstrLayerNames)
        ' E.g. board outline layer "3" and selected layer "7" give "3, 7", so the next command
        ' becomes "SetLayerVisibility, Only, 3, 7".
        strLayersToTurnOn &= ", " & strLayerNumber_L

        WF_DFMResults("", "SetLayerVisibility, Only, " & strLayersToTurnOn)
        WF_DFMResults("", "SetActiveLayer, " & strLayerNumber_L)
        WF_DFMResults("", "ZoomIn, Home")

        ' Only an "Error" result changes DFMStatus here; "OK" and "Warning" leave it as it is, so
        ' an earlier "Error" is kept.
        Select Case CheckResults(strOtherLayer)
            Case "OK"
            Case "Warning"
            Case "Error"
                DFMStatus = "Error"
            Case Else 'Not supposed to happen!
        End Select
        WF_DFMResults("Yes", "")
    End Sub
    ''' <summary>
    ''' The four buttons share this handler, and the case is chosen by the button's Name, so
    ''' renaming a button in the designer stops its case from matching.
    ''' </summary>
    Private Sub btnButton_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        Dim btnButton As Button = CType(sender, Button)

        Select Case btnButton.Name
            Case "btnInsertEdgeClearance"
                Try
                    ' Removing the spaces turns the selected label text into the layer name, e.g.
                    ' "Top Silk Screen" becomes "TopSilkScreen"; exceptions are shown in a message
                    ' box instead of leaving the handler.
                    InsertEdgeClearance(txtSelectedLayer.Text.Replace(" ", ""))
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            Case "btnReviewAlignment"
                SetEZPCBQuoteProperty("LaunchLayerReviewForm", "")
            Case "btnHelpMe"
            Case "btnReCheck"
                ' Re-check runs the whole sequence again: layer presence, editor queries, margins
                ' and error display.
                PerformCheck()
            Case Else 'Not supposed to happen!
        End Select


    End Sub
    Private Sub SCQT_Align_Remaining_Layers_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub
#End Region
    ''' <summary>
    ''' Attaches the event handlers only on the first call, and sets the Back and Float button
    ''' states on every call.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        If blnMeLoadedAlready = False Then
            AddEventHandlers()
            blnMeLoadedAlready = True
        End If

        'Set button status
        SetEZPCBQuoteProperty("BackButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")
    End Sub
    ''' <summary>
    ''' The mode and stop step are kept for PerformCheck and EvaluateDFMStatus, which set "Advance"
    ''' only when the mode is "Auto" and StopAfter differs from DFMTitle.
    ''' </summary>
    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)
        AutoOrManual = strAutoOrManual
        StopAfter = strStopAfter
        DFMTitle = strDFMTitle

        PerformCheck()
    End Sub
    ''' <summary>
    ''' Runs one full check; EvaluateDFMStatus at the end relies on DFMStatus and cstrErrorResults
    ''' as set from the GetDimensions replies.
    ''' </summary>
    Private Sub PerformCheck()
        Dim strLayersToCheck As String = DetermineWhichLayersToCheck()

        ' No silk screen or solder mask layer exists: the boxes show "N/A", the result is OK with
        ' zero counts, Next is enabled and the editor is not queried.
        If strLayersToCheck = "" Then
            lblStatusBottom.ImageIndex = 0
            lblStatusLeft.ImageIndex = 0
            lblStatusRight.ImageIndex = 0
            lblStatusTop.ImageIndex = 0
            txtBottom.Text = "N/A"
            txtTop.Text = "N/A"
            txtLeft.Text = "N/A"
            txtRight.Text = "N/A"
            txtSelectedLayer.Text = "No SilkScreen or SolderMask"
            DFMStatus = "OK"
            SetEZPCBQuoteProperty("ErrorCount", "0")
            SetEZPCBQuoteProperty("WarningCount", "0")
            SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")

            ' Auto-advance happens only in "Auto" mode when this step is not the one the run
            ' should stop after.
            If AutoOrManual = "Auto" Then
                If StopAfter <> DFMTitle Then
                    SetEZPCBQuoteProperty("Advance", "True")
                End If
            End If
            Exit Sub
        End If

        'Always - Get copper layers and board size
        WF_DFMResults("", "GetF10LayerNames")
        WF_DFMResults("", "GetUnits")

        Dim strLayerNumber_BO As String = GetLayerNumberOf("BoardOutline", cstrLayerNames)
        ' The outline is measured on its own first: its reply carries the outline's layer number,
        ' which ProcessDFMResults resolves to "BoardOutline" and answers with
        ' DetermineCoordinates(True), setting the board box the margins are measured against.
        WF_DFMResults("", "GetDimensions, " & strLayerNumber_BO & ", All, Centerline, False")
        ' This reply carries "All" instead of a layer number, so ProcessDFMResults takes its
        ' non-outline branch, reads the layer boxes and computes the margins from the board box
        ' set by the earlier reply.
        WF_DFMResults("", "GetDimensions, All, All, Full, True")

        EvaluateDFMStatus()
        WF_DFMResults("Yes", "")
    End Sub
    ''' <summary>
    ''' Returns the present layers as a comma-separated list such as "SilkScreenTop,
    ''' SolderMaskBottom"; PerformCheck only tests whether it is empty. As a side effect it hides
    ''' the label and status icon of each layer the XML marks "None".
    ''' </summary>
    Private Function DetermineWhichLayersToCheck() As String
        Dim strLayersNames As String = ""
        Dim xmldContent_L As New Xml.XmlDocument
        Dim xmlnodeContent_L As Xml.XmlNode

        'Show all labels currently in the control.
        For Each ctrlX As Control In grpRemainingLayers.Controls
            ' Showing every control first lets a layer hidden by an earlier run reappear; the
            ' visibility of the status icons later decides which layers
            ' CreateErrorResultsCollection checks and DisplayErrors counts.
            ctrlX.Show()
        Next

        xmldContent_L = GetXMLDocument(XMZFormName)

        xmlnodeContent_L = XMLReportFile.GetXMLNode(xmldContent_L, "DFMRules, General_PCB_Info")
        ' The document element is treated as "section not found"; in that case nothing is hidden
        ' and an empty list is returned, which leads to the "N/A" result.
        If Not xmlnodeContent_L Is xmldContent_L.DocumentElement Then
            If xmlnodeContent_L.HasChildNodes Then
                For Each xmlnodeScan As Xml.XmlNode In xmlnodeContent_L.ChildNodes
                    Select Case xmlnodeScan.Name
                        Case "SilkScreenColorTop"
                            ' Only the exact text "None" marks a layer as absent; any other value,
                            ' including empty text, counts as present. This case assigns instead
                            ' of appending, which does not change the result because only
                            ' emptiness is tested.
                            If xmlnodeScan.InnerText = "None" Then
                                lblTopSilkScreen.Hide()
                                lblStatusTopSilkScreen.Hide()
                            Else
                                strLayersNames = "SilkScreenTop"
                            End If
                        Case "SilkScreenColorBottom"
                            If xmlnodeScan.InnerText = "None" Then
                                lblBottomSilkScreen.Hide()
                                lblStatusBottomSilkScreen.Hide()
                            Else
                                If strLayersNames = "" Then
                                    strLayersNames = "SilkScreenBottom"
                                Else
                                    strLayersNames &= ", SilkScreenBottom"
                                End If
                            End If
                        Case "SolderMaskTop"
                            If xmlnodeScan.InnerText = "None" Then
                                lblTopSolderMask.Hide()
                                lblStatusTopSolderMask.Hide()
                            Else
                                If strLayersNames = "" Then
                                    strLayersNames = "SolderMaskTop"
                                Else
                                    strLayersNames &= ", SolderMaskTop"
                                End If
                            End If
                        Case "SolderMaskBottom"
                            If xmlnodeScan.InnerText = "None" Then
                                lblBottomSolderMask.Hide()
                                lblStatusBottomSolderMask.Hide()
                            Else
                                If strLayersNames = "" Then
                                    strLayersNames = "SolderMaskBottom"
                                Else
                                    strLayersNames &= ", SolderMaskBottom"
                                End If
                            End If

                    End Select
                Next
            End If
        End If

        Return strLayersNames
    End Function
    ''' <summary>
    ''' Handles the reply to each command sent while strEventSource is "Me", choosing the action by
    ''' the command word at the start of DoDFM_EventArgument.
    ''' </summary>
    Public Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)
        Select Case strEventSource
            Case "AlignmentWizard"
            Case "Me"

                Dim strCommand As String = ""
                Dim strLowerEventArgument As String = ""
                Dim strLayerName As String = ""
                Dim astrEventArguments() As String

                ' E.g. "GetDimensions, 5, All, Centerline, False" gives command "GetDimensions"
                ' and lower argument "5"; with no comma the whole text is the command and the
                ' argument stays empty.
                If DoDFM_EventArgument.IndexOf(","c) = -1 Then
                    strCommand = DoDFM_EventArgument
                Else
                    astrEventArguments = DoDFM_EventArgument.Split(","c)
                    strCommand = astrEventArguments(0).Trim
                    strLowerEventArgument = astrEventArguments(1).Trim
                End If

                Select Case strCommand
                    Case "GetF10LayerNames"
                        'LayerName | LayerNumber| LayerPolarity| Label
                        If cstrLayerNames.Count <> 0 Then
                            cstrLayerNames.Clear()
                        End If
                        cstrLayerNames = ReadDFMResultsFile(strReturnedFromVMEZQ)
                        WF_DFMResults("Yes", "")

                    Case "GetUnits"
                        Dim cstrUnitsCollection As New ObjectModel.Collection(Of String)
                        cstrUnitsCollection = ReadDFMResultsFile(strReturnedFromVMEZQ)
                        ' Takes the trimmed first line as the units; "inch" is shortened to "in",
                        ' and any other value is kept as returned, for the unit comparisons
                        ' against DFMRuleSetUnits_Size.
                        strVMEZUnits = cstrUnitsCollection(0).Trim
                        Select Case strVMEZUnits
                            Case "inch"
                                strVMEZUnits = "in"
                        End Select

                    Case "GetDimensions"
                        If cstrDimensions.Count <> 0 Then
                            cstrDimensions.Clear()
                        End If

                        cstrDimensions = ReadDFMResultsFile(strReturnedFromVMEZQ)
                        ' The lower argument tells the two GetDimensions replies apart: the
                        ' outline's layer number resolves to "BoardOutline", while "All" takes the
                        ' other branch.
                        strLayerName = GetLayerNameOf(strLowerEventArgument, cstrLayerNames)

                        If strLayerName = "BoardOutline" Then
                            DetermineCoordinates(True)
                        Else
                            ' Fills the layer boxes, then rebuilds the margin rows against the
                            ' board box kept from the outline reply.
                            DetermineCoordinates(False)
                            If cstrErrorResults.Count <> 0 Then
                                cstrErrorResults.Clear()
                            End If
                            cstrErrorResults = CreateErrorResultsCollection()
                            Dim strEIorEBottom As String = ""
                            Dim strLeftOrRight As String = ""
                            Dim strResults As String = "OK"
                            Dim strWarningOrError As String = "OK"

                            ' Keeps the worst status across all rows, Error over Warning over OK,
                            ' whatever their order; e.g. rows OK, Warning, Error give "Error".
                            ' Rows built by CreateErrorResultsCollection carry only "OK" or
                            ' "Error".
                            For Each strNext In cstrErrorResults
                                astrNextParts = strNext.Split("|"c)
                                'e.g., TopSilkScreen| Bottom| Error| -0.0030
                                strEIorEBottom = astrNextParts(0).Trim
                                strLeftOrRight = astrNextParts(1).Trim
                                strWarningOrError = astrNextParts(2).Trim
                                Select Case strWarningOrError
                                    Case "OK"
                                    Case "Warning"
                                        If strResults <> "Error" Then
                                            strResults = "Warning"
                                        End If
                                    Case "Error"
                                        strResults = "Error"
                                    Case Else
                                        'Don't expect any other value.
                                End Select
                            Next

                            ' Overwrites DFMStatus, so an "Error" raised earlier by
                            ' PerformLabelClick is replaced by the result of the new check.
                            DFMStatus = strResults
                        End If

                    Case "GetElementCounts"
                        Dim cstrResults As New ObjectModel.Collection(Of String)
                        cstrResults = ReadDFMResultsFile(strReturnedFromVMEZQ)
                        If cstrResults.Count <> 0 Then
                            ' Only the last row counts; its text before ":" has its first
                            ' character dropped and the rest is read as a number, e.g. "L12: ..."
                            ' gives "12", so strEmptyLayerNumber becomes "13".
                            strNext = cstrResults(cstrResults.Count - 1)
                            astrNextParts = strNext.Split(":"c)
                            strLowerEventArgument = astrNextParts(0).Trim.Substring(1) 'get rid of L character.
                            Try
                                ' If the number does not parse, the message is shown and
                                ' strEmptyLayerNumber keeps its previous value.
                                strEmptyLayerNumber = (CInt(strLowerEventArgument) + 1).ToString
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                            End Try
                        End If
                        WF_DFMResults("Yes", "")

                    ' The reply is only acknowledged; nothing is stored.
                    Case "SelectElementsDelimitedBy"
                        'Don't process results of selecting elements delimited by.
                        WF_DFMResults("Yes", "")

                    Case Else
                        'Not supposed to happen!
                End Select
            Case Else
                'Not supposed to happen!
        End Select
    End Sub
    ''' <summary>
    ''' Copies each layer's box from cstrDimensions into the fields for that layer, matching rows by
    ''' layer name; index 1 is LL X, 2 LL Y, 3 UR X and 4 UR Y. If a layer appears in several rows,
    ''' the last row wins.
    ''' </summary>
    Private Sub DetermineCoordinates(ByVal blnProcessBoardOutline As Boolean)
        Dim strLayerNumber As String = ""
        Dim strLayerName As String = ""

        ' Each coordinate is parsed in its own Try, so one bad field or a short row keeps only
        ' that field at its previous value while the rest still parse.
        For Each strNext In cstrDimensions
            Dim astrNextParts() As String = strNext.Split(","c)
            'LayerNumber, LL X, LL Y, UR X, UR Y
            strLayerNumber = astrNextParts(0).Trim
            strLayerName = GetLayerNameOf(strLayerNumber, cstrLayerNames)
            Select Case strLayerName
                Case "BoardOutline"
                    ' The "All" reply may list the outline too, but it is taken only when asked
                    ' for, so the board box comes from the outline-only request.
                    If blnProcessBoardOutline Then
                        Try
                            dblBoard_URx = c2dbl((astrNextParts(3)).Trim, ciUS)
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try
                        Try
                            dblBoard_LLx = c2dbl(astrNextParts(1).Trim, ciUS)
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try
                        Try
                            dblBoard_URy = c2dbl(astrNextParts(4).Trim, ciUS)
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try
                        Try
                            dblBoard_LLy = c2dbl(astrNextParts(2).Trim, ciUS)
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try
                    End If

                Case "TopSilkScreen"
                    Try
                        dblTopSilkScreen_URx = c2dbl((astrNextParts(3)).Trim, ciUS)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                    Try
                        dblTopSilkScreen_LLx = c2dbl(astrNextParts(1).Trim, ciUS)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                    Try
                        dblTopSilkScreen_URy = c2dbl(astrNextParts(4).Trim, ciUS)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                    Try
                        dblTopSilkScreen_LLy = c2dbl(astrNextParts(2).Trim, ciUS)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                Case "TopSolderMask"
                    Try
                        dblTopSolderMask_URx = c2dbl((astrNextParts(3)).Trim, ciUS)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                    Try
                        dblTopSolderMask_LLx = c2dbl(astrNextParts(1).Trim, ciUS)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                    Try
                        dblTopSolderMask_URy = c2dbl(astrNextParts(4).Trim, ciUS)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                    Try
                        dblTopSolderMask_LLy = c2dbl(astrNextParts(2).Trim, ciUS)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try

                Case "BottomSolderMask"
                    Try
                        dblBottomSolderMask_URx = c2dbl((astrNextParts(3)).Trim, ciUS)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                    Try
                        dblBottomSolderMask_LLx = c2dbl(astrNextParts(1).Trim, ciUS)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                    Try
                        dblBottomSolderMask_URy = c2dbl(astrNextParts(4).Trim, ciUS)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                    Try
                        dblBottomSolderMask_LLy = c2dbl(astrNextParts(2).Trim, ciUS)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try

                Case "BottomSilkScreen"
                    Try
                        dblBottomSilkScreen_URx = c2dbl((astrNextParts(3)).Trim, ciUS)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                    Try
                        dblBottomSilkScreen_LLx = c2dbl(astrNextParts(1).Trim, ciUS)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                    Try
                        dblBottomSilkScreen_URy = c2dbl(astrNextParts(4).Trim, ciUS)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                    Try
                        dblBottomSilkScreen_LLy = c2dbl(astrNextParts(2).Trim, ciUS)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try

            End Select

        Next
    End Sub
    ''' <summary>
    ''' For each layer whose status icon is visible, adds four rows in the order Left, Bottom,
    ''' Right, Top. Left and bottom are layer LL minus board LL, right and top are board UR minus
    ''' layer UR, converted into DFMRuleSetUnits_Size before formatting. A negative margin gives an
    ''' "Error" row and changes the layer's status icon.
    ''' </summary>
    Private Function CreateErrorResultsCollection() As ObjectModel.Collection(Of String)
        Dim Results As New ObjectModel.Collection(Of String)
        Dim strFormattedMargin As String = ""
        Dim strSilkScreen_E As String = ""
        Dim strSolderMask_E As String = ""

        Dim iErrorImage As Integer = -1
        Dim iWarningImage As Integer = -1

        strSilkScreen_E = "Error"
        strSolderMask_E = "Error"

        ' Worked example: board LL X 1.000 and silk screen LL X 0.950 give -0.05, formatted
        ' "-0.050", which adds the row "TopSilkScreen| Left| Error| -0.050".
        If lblStatusTopSilkScreen.Visible = True Then
            'Check the margin of the top silkscreen layer
            lblStatusTopSilkScreen.ImageIndex = 0
            dblDeltaLeft = dblTopSilkScreen_LLx - dblBoard_LLx
            ' The dimensions come in the editor's units; margins are converted so they are shown
            ' and judged in the rule set's units, which CheckResults appends to each value.
            If strVMEZUnits <> DFMRuleSetUnits_Size Then
                'convert to DFMRuleSetUnits_Size
                dblDeltaLeft = ConvertNumber(dblDeltaLeft, strVMEZUnits, DFMRuleSetUnits_Size)
            End If
            strFormattedMargin = FormatMargin(dblDeltaLeft)
            If dblDeltaLeft < 0 Then
                Results.Add("TopSilkScreen| Left| " & strSilkScreen_E & "| " & strFormattedMargin)
                lblStatusTopSilkScreen.ImageIndex = iErrorImage
            Else
                Results.Add("TopSilkScreen| Left| OK| " & strFormattedMargin)
            End If
            dblDeltaBottom = dblTopSilkScreen_LLy - dblBoard_LLy
            If strVMEZUnits <> DFMRuleSetUnits_Size Then
                'convert to DFMRuleSetUnits_Size
                dblDeltaBottom = ConvertNumber(dblDeltaBottom, strVMEZUnits, DFMRuleSetUnits_Size)
            End If
            strFormattedMargin = FormatMargin(dblDeltaBottom)
            If dblDeltaBottom < 0 Then
                Results.Add("TopSilkScreen| Bottom| " & strSilkScreen_E & "| " & strFormattedMargin)
                lblStatusTopSilkScreen.ImageIndex = iErrorImage
            Else
                Results.Add("TopSilkScreen| Bottom| OK| " & strFormattedMargin)
            End If
            dblDeltaRight = dblBoard_URx - dblTopSilkScreen_URx
            If strVMEZUnits <> DFMRuleSetUnits_Size Then
                'convert to DFMRuleSetUnits_Size
                dblDeltaRight = ConvertNumber(dblDeltaRight, strVMEZUnits, DFMRuleSetUnits_Size)
            End If
            strFormattedMargin = FormatMargin(dblDeltaRight)
            If dblDeltaRight < 0 Then
                Results.Add("TopSilkScreen| Right| " & strSilkScreen_E & "| " & strFormattedMargin)
                lblStatusTopSilkScreen.ImageIndex = iErrorImage
            Else
                Results.Add("TopSilkScreen| Right| OK| " & strFormattedMargin)
            End If
            dblDeltaTop = dblBoard_URy - dblTopSilkScreen_URy
            If strVMEZUnits <> DFMRuleSetUnits_Size Then
                'convert to DFMRuleSetUnits_Size
                dblDeltaTop = ConvertNumber(dblDeltaTop, strVMEZUnits, DFMRuleSetUnits_Size)
            End If
            strFormattedMargin = FormatMargin(dblDeltaTop)
            If dblDeltaTop < 0 Then
                Results.Add("TopSilkScreen| Top| " & strSilkScreen_E & "| " & strFormattedMargin)
                lblStatusTopSilkScreen.ImageIndex = iErrorImage
            Else
                Results.Add("TopSilkScreen| Top| OK| " & strFormattedMargin)
            End If

        End If
        ' Same four sides and sign rules as the top silk screen, with the solder mask's own error
        ' text and image value.
        If lblStatusTopSolderMask.Visible = True Then
            'Check the margin of the top solder mask layer
            lblStatusTopSolderMask.ImageIndex = 0
            dblDeltaLeft = dblTopSolderMask_LLx - dblBoard_LLx
            If strVMEZUnits <> DFMRuleSetUnits_Size Then
                'convert to DFMRuleSetUnits_Size
                dblDeltaLeft = ConvertNumber(dblDeltaLeft, strVMEZUnits, DFMRuleSetUnits_Size)
            End If
            strFormattedMargin = FormatMargin(dblDeltaLeft)
            If dblDeltaLeft < 0 Then
                Results.Add("TopSolderMask| Left| " & strSolderMask_E & "| " & strFormattedMargin)
                lblStatusTopSolderMask.ImageIndex = iWarningImage
            Else
                Results.Add("TopSolderMask| Left| OK| " & strFormattedMargin)
            End If
            dblDeltaBottom = dblTopSolderMask_LLy - dblBoard_LLy
            If strVMEZUnits <> DFMRuleSetUnits_Size Then
                'convert to DFMRuleSetUnits_Size
                dblDeltaBottom = ConvertNumber(dblDeltaBottom, strVMEZUnits, DFMRuleSetUnits_Size)
            End If
            strFormattedMargin = FormatMargin(dblDeltaBottom)
            If dblDeltaBottom < 0 Then
                Results.Add("TopSolderMask| Bottom| " & strSolderMask_E & "| " & strFormattedMargin)
                lblStatusTopSolderMask.ImageIndex = iWarningImage
            Else
                Results.Add("TopSolderMask| Bottom| OK| " & strFormattedMargin)
            End If
            dblDeltaRight = dblBoard_URx - dblTopSolderMask_URx
            If strVMEZUnits <> DFMRuleSetUnits_Size Then
                'convert to DFMRuleSetUnits_Size
                dblDeltaRight = ConvertNumber(dblDeltaRight, strVMEZUnits, DFMRuleSetUnits_Size)
            End If
            strFormattedMargin = FormatMargin(dblDeltaRight)
            If dblDeltaRight < 0 Then
                Results.Add("TopSolderMask| Right| " & strSolderMask_E & "| " & strFormattedMargin)
                lblStatusTopSolderMask.ImageIndex = iWarningImage
            Else
                Results.Add("TopSolderMask| Right| OK| " & strFormattedMargin)
            End If
            dblDeltaTop = dblBoard_URy - dblTopSolderMask_URy
            If strVMEZUnits <> DFMRuleSetUnits_Size Then
                'convert to DFMRuleSetUnits_Size
                dblDeltaTop = ConvertNumber(dblDeltaTop, strVMEZUnits, DFMRuleSetUnits_Size)
            End If
            strFormattedMargin = FormatMargin(dblDeltaTop)
            If dblDeltaTop < 0 Then
                Results.Add("TopSolderMask| Top| " & strSolderMask_E & "| " & strFormattedMargin)
                lblStatusTopSolderMask.ImageIndex = iWarningImage
            Else
                Results.Add("TopSolderMask| Top| OK| " & strFormattedMargin)
            End If
        End If
        ' Same checks for the bottom solder mask; its rows follow the top layers, so row order
        ' stays top silk, top mask, bottom mask, bottom silk.
        If lblStatusBottomSolderMask.Visible = True Then
            'Check the margin of the bottom solder mask layer
            lblStatusBottomSolderMask.ImageIndex = 0
            dblDeltaLeft = dblBottomSolderMask_LLx - dblBoard_LLx
            If strVMEZUnits <> DFMRuleSetUnits_Size Then
                'convert to DFMRuleSetUnits_Size
                dblDeltaLeft = ConvertNumber(dblDeltaLeft, strVMEZUnits, DFMRuleSetUnits_Size)
            End If
            strFormattedMargin = FormatMargin(dblDeltaLeft)
            If dblDeltaLeft < 0 Then
                Results.Add("BottomSolderMask| Left| " & strSolderMask_E & "| " & strFormattedMargin)
                lblStatusBottomSolderMask.ImageIndex = iWarningImage
            Else
                Results.Add("BottomSolderMask| Left| OK| " & strFormattedMargin)
            End If
            dblDeltaBottom = dblBottomSolderMask_LLy - dblBoard_LLy
            If strVMEZUnits <> DFMRuleSetUnits_Size Then
                'convert to DFMRuleSetUnits_Size
                dblDeltaBottom = ConvertNumber(dblDeltaBottom, strVMEZUnits, DFMRuleSetUnits_Size)
            End If
            strFormattedMargin = FormatMargin(dblDeltaBottom)
            If dblDeltaBottom < 0 Then
                Results.Add("BottomSolderMask| Bottom| " & strSolderMask_E & "| " & strFormattedMargin)
                lblStatusBottomSolderMask.ImageIndex = iWarningImage
            Else
                Results.Add("BottomSolderMask| Bottom| OK| " & strFormattedMargin)
            End If
            dblDeltaRight = dblBoard_URx - dblBottomSolderMask_URx
            If strVMEZUnits <> DFMRuleSetUnits_Size Then
                'convert to DFMRuleSetUnits_Size
                dblDeltaRight = ConvertNumber(dblDeltaRight, strVMEZUnits, DFMRuleSetUnits_Size)
            End If
            strFormattedMargin = FormatMargin(dblDeltaRight)
            If dblDeltaRight < 0 Then
                Results.Add("BottomSolderMask| Right| " & strSolderMask_E & "| " & strFormattedMargin)
                lblStatusBottomSolderMask.ImageIndex = iWarningImage
            Else
                Results.Add("BottomSolderMask| Right| OK| " & strFormattedMargin)
            End If
            dblDeltaTop = dblBoard_URy - dblBottomSolderMask_URy
            If strVMEZUnits <> DFMRuleSetUnits_Size Then
                'convert to DFMRuleSetUnits_Size
                dblDeltaTop = ConvertNumber(dblDeltaTop, strVMEZUnits, DFMRuleSetUnits_Size)
            End If
            strFormattedMargin = FormatMargin(dblDeltaTop)
            If dblDeltaTop < 0 Then
                Results.Add("BottomSolderMask| Top| " & strSolderMask_E & "| " & strFormattedMargin)
                lblStatusBottomSolderMask.ImageIndex = iWarningImage
            Else
                Results.Add("BottomSolderMask| Top| OK| " & strFormattedMargin)
            End If
        End If
        ' Last block; rows from this layer come last, which matters for the "first error layer"
        ' chosen in EvaluateDFMStatus.
        If lblStatusBottomSilkScreen.Visible = True Then
            'Check the bottom silkscreen layer.
            lblStatusBottomSilkScreen.ImageIndex = 0
            dblDeltaLeft = dblBottomSilkScreen_LLx - dblBoard_LLx
            If strVMEZUnits <> DFMRuleSetUnits_Size Then
                'convert to DFMRuleSetUnits_Size
                dblDeltaLeft = ConvertNumber(dblDeltaLeft, strVMEZUnits, DFMRuleSetUnits_Size)
            End If
            strFormattedMargin = FormatMargin(dblDeltaLeft)
            If dblDeltaLeft < 0 Then
                Results.Add("BottomSilkScreen| Left| " & strSilkScreen_E & "| " & strFormattedMargin)
                lblStatusBottomSilkScreen.ImageIndex = iErrorImage
            Else
                Results.Add("BottomSilkScreen| Left| OK| " & strFormattedMargin)
            End If
            dblDeltaBottom = dblBottomSilkScreen_LLy - dblBoard_LLy
            If strVMEZUnits <> DFMRuleSetUnits_Size Then
                'convert to DFMRuleSetUnits_Size
                dblDeltaBottom = ConvertNumber(dblDeltaBottom, strVMEZUnits, DFMRuleSetUnits_Size)
            End If
            strFormattedMargin = FormatMargin(dblDeltaBottom)
            If dblDeltaBottom < 0 Then
                Results.Add("BottomSilkScreen| Bottom| " & strSilkScreen_E & "| " & strFormattedMargin)
                lblStatusBottomSilkScreen.ImageIndex = iErrorImage
            Else
                Results.Add("BottomSilkScreen| Bottom| OK| " & strFormattedMargin)
            End If
            dblDeltaRight = dblBoard_URx - dblBottomSilkScreen_URx
            If strVMEZUnits <> DFMRuleSetUnits_Size Then
                'convert to DFMRuleSetUnits_Size
                dblDeltaRight = ConvertNumber(dblDeltaRight, strVMEZUnits, DFMRuleSetUnits_Size)
            End If
            strFormattedMargin = FormatMargin(dblDeltaRight)
            If dblDeltaRight < 0 Then
                Results.Add("BottomSilkScreen| Right| " & strSilkScreen_E & "| " & strFormattedMargin)
                lblStatusBottomSilkScreen.ImageIndex = iErrorImage
            Else
                Results.Add("BottomSilkScreen| Right| OK| " & strFormattedMargin)
            End If
            dblDeltaTop = dblBoard_URy - dblBottomSilkScreen_URy
            If strVMEZUnits <> DFMRuleSetUnits_Size Then
                'convert to DFMRuleSetUnits_Size
                dblDeltaTop = ConvertNumber(dblDeltaTop, strVMEZUnits, DFMRuleSetUnits_Size)
            End If
            strFormattedMargin = FormatMargin(dblDeltaTop)
            If dblDeltaTop < 0 Then
                Results.Add("BottomSilkScreen| Top| " & strSilkScreen_E & "| " & strFormattedMargin)
                lblStatusBottomSilkScreen.ImageIndex = iErrorImage
            Else
                Results.Add("BottomSilkScreen| Top| OK| " & strFormattedMargin)
            End If
        End If

        Return Results
    End Function
    ''' <summary>
    ''' For one layer, puts each side's margin and icon (0 OK, 1 Error, 2 Warning) into the side
    ''' boxes and returns the worst status among that layer's rows. Sides with no matching row keep
    ''' their earlier text and icon.
    ''' </summary>
    Private Function CheckResults(ByVal strOtherLayer As String) As String
        Dim strResults As String = "OK"
        Dim strMarginResults As String = "OK"
        Dim strEIorEBottom As String = ""
        Dim strLeftOrRight As String = ""
        Dim strMargin As String = ""

        For Each strNext In cstrErrorResults
            astrNextParts = strNext.Split("|"c)
            'e.g., TopSilkScreen| Bottom| Error| -0.0030
            strEIorEBottom = astrNextParts(0).Trim
            strLeftOrRight = astrNextParts(1).Trim
            strMarginResults = astrNextParts(2).Trim
            ' E.g. "-0.050" plus a space and DFMRuleSetUnits_Size; the unit is the one the margins
            ' were converted into.
            strMargin = astrNextParts(3).Trim & " " & DFMRuleSetUnits_Size
            If strEIorEBottom = strOtherLayer Then
                Select Case strLeftOrRight
                    Case "Left"
                        Select Case strMarginResults
                            Case "OK"
                                lblStatusLeft.ImageIndex = 0
                            Case "Warning"
                                If strResults = "OK" Then
                                    strResults = "Warning"
                                End If
                                lblStatusLeft.ImageIndex = 2
                            Case "Error"
                                strResults = "Error"
                                lblStatusLeft.ImageIndex = 1
                        End Select
                        txtLeft.Text = strMargin
                    Case "Right"
                        Select Case strMarginResults
                            Case "OK"
                                lblStatusRight.ImageIndex = 0
                            Case "Warning"
                                If strResults = "OK" Then
                                    strResults = "Warning"
                                End If
                                lblStatusRight.ImageIndex = 2
                            Case "Error"
                                strResults = "Error"
                                lblStatusRight.ImageIndex = 1
                        End Select
                        txtRight.Text = strMargin
                    Case "Top"
                        Select Case strMarginResults
                            Case "OK"
                                lblStatusTop.ImageIndex = 0
                            Case "Warning"
                                If strResults = "OK" Then
                                    strResults = "Warning"
                                End If
                                lblStatusTop.ImageIndex = 2
                            Case "Error"
                                strResults = "Error"
                                lblStatusTop.ImageIndex = 1
                        End Select
                        txtTop.Text = strMargin
                    Case "Bottom"
                        Select Case strMarginResults
                            Case "OK"
                                lblStatusBottom.ImageIndex = 0
                            Case "Warning"
                                If strResults = "OK" Then
                                    strResults = "Warning"
                                End If
                                lblStatusBottom.ImageIndex = 2
                            Case "Error"
                                strResults = "Error"
                                lblStatusBottom.ImageIndex = 1
                        End Select
                        txtBottom.Text = strMargin
                End Select
                ' Runs after every matching row, so the layer's own icon ends at the worst of its
                ' four sides; e.g. Left OK then Bottom Error leaves the icon at 1.
                Select Case strOtherLayer
                    Case "TopSilkScreen"
                        Select Case strResults
                            Case "OK"
                                lblStatusTopSilkScreen.ImageIndex = 0
                            Case "Warning"
                                lblStatusTopSilkScreen.ImageIndex = 2
                            Case "Error"
                                lblStatusTopSilkScreen.ImageIndex = 1
                        End Select
                    Case "TopSolderMask"
                        Select Case strResults
                            Case "OK"
                                lblStatusTopSolderMask.ImageIndex = 0
                            Case "Warning"
                                lblStatusTopSolderMask.ImageIndex = 2
                            Case "Error"
                                lblStatusTopSolderMask.ImageIndex = 1
                        End Select
                    Case "BottomSolderMask"
                        Select Case strResults
                            Case "OK"
                                lblStatusBottomSolderMask.ImageIndex = 0
                            Case "Warning"
                                lblStatusBottomSolderMask.ImageIndex = 2
                            Case "Error"
                                lblStatusBottomSolderMask.ImageIndex = 1
                        End Select
                    Case "BottomSilkScreen"
                        Select Case strResults
                            Case "OK"
                                lblStatusBottomSilkScreen.ImageIndex = 0
                            Case "Warning"
                                lblStatusBottomSilkScreen.ImageIndex = 2
                            Case "Error"
                                lblStatusBottomSilkScreen.ImageIndex = 1
                        End Select
                End Select
            End If

        Next

        Return strResults
    End Function
    ''' <summary>
    ''' Chooses what to show once DFMStatus is known, then lets DisplayErrors count the icons and
    ''' possibly start the clip dialog.
    ''' </summary>
    Private Sub EvaluateDFMStatus()
        Select Case DFMStatus
            ' With no error, the first visible layer is shown, in the same order as the fallback
            ' in PerformLabelClick.
            Case "OK", "Warning"
                If lblTopSilkScreen.Visible = True Then
                    PerformLabelClick(lblTopSilkScreen)
                ElseIf lblTopSolderMask.Visible = True Then
                    PerformLabelClick(lblTopSolderMask)
                ElseIf lblBottomSolderMask.Visible = True Then
                    PerformLabelClick(lblBottomSolderMask)
                ElseIf lblBottomSilkScreen.Visible = True Then
                    PerformLabelClick(lblBottomSilkScreen)
                End If
                DisplayErrors()

                'Need to set DFM Status and if when error count is zero, set next button enable and check if autorun.
                SetEZPCBQuoteProperty("ErrorCount", "0")
                SetEZPCBQuoteProperty("WarningCount", "0")
                Dim strOriginalNetlistFilename As String
                If DFMStatus = "OK" Then
                    strOriginalNetlistFilename = TempDirectory & "\" & "OriginalNetlist.f04"
                    SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
                    If AutoOrManual = "Auto" Then
                        If StopAfter <> DFMTitle Then
                            SetEZPCBQuoteProperty("Advance", "True")
                        End If
                    End If
                End If

            ' Rows come in the order top silk, top mask, bottom mask, bottom silk, so the first
            ' error layer found is the first in that order; every error layer gets a visible icon
            ' with index 1 so DisplayErrors counts it.
            Case "Error"
                'Determine the layer that the user should check.
                Dim strErrorLayerFirst As String = ""
                Dim strErrorLayer As String = ""

                For Each strNext In cstrErrorResults
                    astrNextParts = strNext.Split("|"c)
                    'TopSilkScreen| Bottom| Error| -0.0030
                    If astrNextParts(2).Trim = "Error" Then
                        strErrorLayer = astrNextParts(0).Trim
                        If strErrorLayerFirst = "" Then
                            strErrorLayerFirst = strErrorLayer
                        End If
                        Select Case strErrorLayer
                            Case "TopSilkScreen"
                                lblStatusTopSilkScreen.Visible = True
                                lblStatusTopSilkScreen.ImageIndex = 1
                            Case "BottomSilkScreen"
                                lblStatusBottomSilkScreen.Visible = True
                                lblStatusBottomSilkScreen.ImageIndex = 1
                            Case "TopSolderMask"
                                lblStatusTopSolderMask.Visible = True
                                lblStatusTopSolderMask.ImageIndex = 1
                            Case "BottomSolderMask"
                                lblStatusBottomSolderMask.Visible = True
                                lblStatusBottomSolderMask.ImageIndex = 1
                        End Select
                    End If
                Next

                'Display the first layer with errors.
                Select Case strErrorLayerFirst
                    Case "TopSilkScreen"
                        PerformLabelClick(lblTopSilkScreen)
                    Case "BottomSilkScreen"
                        PerformLabelClick(lblBottomSilkScreen)
                    Case "TopSolderMask"
                        PerformLabelClick(lblTopSolderMask)
                    Case "BottomSolderMask"
                        PerformLabelClick(lblBottomSolderMask)
                End Select
                DisplayErrors()
            Case Else 'Not supposed to happen!
        End Select

    End Sub
    ''' <summary>
    ''' Counts visible status icons whose names start with "lblStatus": index 1 counts as an error
    ''' and 2 as a warning. lblStatus ends as the layer label of the last flagged icon in control
    ''' order. When one is found, the editor clips that layer against the outline and the user may
    ''' delete the offending elements.
    ''' </summary>
    Private Sub DisplayErrors()
        Dim ErrorName As String = ""
        Dim WarningName As String = ""
        Dim lblError As Label
        Dim lblStatus As Label = Nothing
        Dim ErrorCount As Integer = 0
        Dim WarningCount As Integer = 0

        For Each ctrlX As Control In grpRemainingLayers.Controls
            ' The exact type name is compared, so only plain Label controls are examined.
            If ctrlX.GetType.Name = "Label" Then
                lblError = CType(ctrlX, Label)

                'Error visible?
                If lblError.Visible = True Then
                    ' The length check keeps Substring(0, 9) from failing on short names;
                    ' Substring(9) then strips "lblStatus", e.g. "lblStatusTopSilkScreen" gives
                    ' "TopSilkScreen".
                    If lblError.Name.Length >= 9 Then
                        If lblError.Name.Substring(0, 9) = "lblStatus" Then
                            'Error visible but does the error need attention.
                            Select Case lblError.ImageIndex
                                Case 0
                                Case 1
                                    ErrorName = lblError.Name.Substring(9)
                                    Select Case ErrorName
                                        Case "TopSilkScreen"
                                            lblStatus = lblTopSilkScreen
                                        Case "TopSolderMask"
                                            lblStatus = lblTopSolderMask
                                        Case "BottomSolderMask"
                                            lblStatus = lblBottomSolderMask
                                        Case "BottomSilkScreen"
                                            lblStatus = lblBottomSilkScreen
                                    End Select
                                    ErrorCount += 1
                                Case 2
                                    WarningName = lblError.Name.Substring(9)
                                    Select Case WarningName
                                        Case "TopSilkScreen"
                                            lblStatus = lblTopSilkScreen
                                        Case "TopSolderMask"
                                            lblStatus = lblTopSolderMask
                                        Case "BottomSolderMask"
                                            lblStatus = lblBottomSolderMask
                                        Case "BottomSilkScreen"
                                            lblStatus = lblBottomSilkScreen
                                    End Select
                                    WarningCount += 1
                            End Select
                        End If
                    End If
                End If
            End If
        Next

        ' The counts are sent before any clipping; a recheck after deletion sends them again.
        SetEZPCBQuoteProperty("ErrorCount", ErrorCount.ToString)
        SetEZPCBQuoteProperty("WarningCount", WarningCount.ToString)
        ' The clip sequence runs only when some flagged icon matched one of the four layers.
        If lblStatus IsNot Nothing Then
            If lblStatus.Name.Length > 3 Then 'Statuses in this control always longer than 3.
                ' The reply sets strEmptyLayerNumber, which the next commands use, so this reply
                ' must be handled before them.
                WF_DFMResults("", "GetElementCounts, False, False, All")

                Dim strLayerNumber_BO As String = GetLayerNumberOf("BoardOutline", cstrLayerNames)

                ' The two working layers are strEmptyLayerNumber and the number after it; both are
                ' set up here from the board outline and cleared again in either dialog branch.
                WF_DFMResults("", "CopyLayer, " & strEmptyLayerNumber & ", " & strLayerNumber_BO)

                WF_DFMResults("", "SetLayer, 100, " & strEmptyLayerNumber & ", , BOL")

                Dim iOtherLayerNumber As Integer = 0
                Dim iEmptyLayerNumber As Integer = 0
                Dim strOtherLayerNumber As String = ""
                Dim strLayerNumber_E As String

                ' If strEmptyLayerNumber is not a number, the message is shown and
                ' strOtherLayerNumber stays empty.
                Try
                    iEmptyLayerNumber = CInt(strEmptyLayerNumber)
                    iOtherLayerNumber = iEmptyLayerNumber + 1
                    strOtherLayerNumber = iOtherLayerNumber.ToString
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try

                WF_DFMResults("", "SetLayer, 101, " & strOtherLayerNumber & ", , OTH")

                WF_DFMResults("", "SetLayerVisibility, On, " & strEmptyLayerNumber)

                WF_DFMResults("", "TracesToPolygon, " & strEmptyLayerNumber)

                ' Substring(3) strips "lbl", e.g. "lblTopSolderMask" gives "TopSolderMask"; if no
                ' layer number is found, the clip and dialog are skipped.
                strLayerNumber_E = GetLayerNumberOf(lblStatus.Name.Substring(3), cstrLayerNames)
                If strLayerNumber_E <> "" Then
                    'Process Error
                    strLayerName = GetLayerNameOf(strLayerNumber_E, cstrLayerNames)
                    ' PerformLabelClick shows only the outline and the flagged layer, so the
                    ' second working layer is turned on after it, not before.
                    PerformLabelClick(lblStatus)

                    WF_DFMResults("", "SetLayerVisibility, On, " & strOtherLayerNumber)

                    ' Per the message below, this leaves the offending elements clipped and
                    ' selected in the editor; the working layer, flagged layer and second working
                    ' layer are passed in that order.
                    WF_DFMResults("", "ClipToPoly, True, 0.01, " & strEmptyLayerNumber & ", " & strLayerNumber_E & ", " & strOtherLayerNumber)

                    WF_DFMResults("", "SetLayerVisibility, Off, " & strLayerNumber_E)

                    Select Case MessageBox.Show("One or more elements located on the " & strLayerName & " layer" & _
                            ControlChars.CrLf & "either intersect the Board Outline or are located outside of the Board Outline." & _
                            "The offending elements have been clipped and selected in " & EditorName & "." & _
                            ControlChars.CrLf & ControlChars.CrLf & "Do you want to delete the offending elements?", _
                            "Elements Found Outside Board Outline", MessageBoxButtons.YesNo, MessageBoxIcon.Error)

                        ' Yes deletes the selected elements, copies the second working layer back
                        ' into the flagged layer, restores its name, clears both working layers
                        ' and rechecks; the recheck can come back here if errors remain.
                        Case Windows.Forms.DialogResult.Yes
                            WF_DFMResults("", "DeleteSelected")
                            WF_DFMResults("", "DeleteData, " & strLayerNumber_E)
                            WF_DFMResults("", "SetLayerVisibility, On, " & strLayerNumber_E)
                            WF_DFMResults("", "CopyLayer, " & strLayerNumber_E & ", " & strOtherLayerNumber)
                            WF_DFMResults("", "SetLayer, " & strLayerNumber_E & ", 1, " & strLayerName)
                            WF_DFMResults("", "DeleteData, " & strEmptyLayerNumber & ", " & strOtherLayerNumber)
                            PerformCheck()
                        ' No leaves the flagged layer unchanged: the working layers are hidden and
                        ' cleared, and the layer is shown again.
                        Case Windows.Forms.DialogResult.No
                            WF_DFMResults("", "SetLayerVisibility, Off, " & strEmptyLayerNumber & ", " & strOtherLayerNumber)
                            WF_DFMResults("", "SetLayerVisibility, On, " & strLayerNumber_E)
                            WF_DFMResults("", "DeleteData, " & strEmptyLayerNumber & ", " & strOtherLayerNumber)
                    End Select

                End If
            End If
        End If

        ' Runs whether or not a layer was flagged, so the editor always ends at the home view.
        WF_DFMResults("", "ZoomIn, Home")
    End Sub
    ''' <summary>
    ''' Three to four decimals in the rule set's culture, e.g. -0.05 gives "-0.050" and 0.1234 gives
    ''' "0.1234"; on failure the message is shown and "" is returned.
    ''' </summary>
    Private Function FormatMargin(ByVal dblDoubleToFormat As Double) As String
        Dim strFormattedMargin As String = ""

        Try
            strFormattedMargin = dblDoubleToFormat.ToString("##0.000#", m_DFMRuleSetCulture)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        Return strFormattedMargin
    End Function
    ''' <summary>
    ''' Loads the control if needed, runs a full check with a wait cursor, and returns three
    ''' strings: DFMStatus, ErrorQty and WarningQty.
    ''' </summary>
    Public Overrides Function RunDFMReview() As System.Collections.ObjectModel.Collection(Of String)
        If blnMeLoadedAlready = False Then
            LoadDFMControlFromFormReport("")
        End If
        Dim cstrResults As New ObjectModel.Collection(Of String)

        'Always run this DFMControl since repetitive user input is required.

        Me.Cursor = Cursors.WaitCursor
        PerformCheck()
        Me.Cursor = Cursors.Arrow
        cstrResults.Add(DFMStatus)
        cstrResults.Add(ErrorQty.ToString)
        cstrResults.Add(WarningQty.ToString)

        Return cstrResults
    End Function
    ''' <summary>
    ''' Adds edge clearance elements along the board outline to the named layer, using the outer or
    ''' inner minimum clearance and the layer's polarity from the form's XML.
    ''' </summary>
    Private Sub InsertEdgeClearance(ByVal strLayerName As String)
        Dim strLayerFromXML As String = ""
        Dim strLayerPolarity As String = ""
        Dim xmldContent_L As New Xml.XmlDocument
        Dim xmlnodeContent_L As Xml.XmlNode

        xmldContent_L = GetXMLDocument(XMZFormName)

        xmlnodeContent_L = XMLReportFile.GetXMLNode(xmldContent_L, "DFMRules, Identify_Layers")
        If Not xmlnodeContent_L Is xmldContent_L.DocumentElement Then
            ' Each child of Identify_Layers is read in document order; the polarity is taken when
            ' the LayerName seen most recently matches, so LayerName must come before
            ' LayerPolarity. Exit For leaves only the inner loop.
            If xmlnodeContent_L.HasChildNodes Then
                For Each xmlnodeScan As Xml.XmlNode In xmlnodeContent_L.ChildNodes
                    If xmlnodeScan.HasChildNodes Then
                        For Each xmlnodeScan2 As Xml.XmlNode In xmlnodeScan.ChildNodes
                            Select Case xmlnodeScan2.Name
                                Case "LayerName"
                                    strLayerFromXML = xmlnodeScan2.InnerText
                                Case "LayerPolarity"
                                    If strLayerName = strLayerFromXML Then
                                        strLayerPolarity = xmlnodeScan2.InnerText
                                        Exit For
                                    End If
                            End Select
                        Next
                    End If
                Next
            End If
        End If

        'Export the Board Outline geometry to a file.
        Dim strLayerNumber_BO As String = GetLayerNumberOf("BoardOutline", cstrLayerNames)
        Dim strFilename As String = "BoardOutlineGeometryFile.txt"
        ' InsertElements reads this file from TempDirectory, so the export must write it there.
        WF_DFMResults("", "ExportGeometryFile, " & strFilename & ", " & strLayerNumber_BO)

        Dim strEC As String = ""
        ' The clearance text must contain a space after the number; the text before the first
        ' space is kept, e.g. "0.010 in" gives "0.010".
        Dim strECOuter As String = MinimumEdgeClearance_Outer.Substring(0, MinimumEdgeClearance_Outer.IndexOf(" "c))
        Dim strECInner As String = MinimumEdgeClearance_Inner.Substring(0, MinimumEdgeClearance_Inner.IndexOf(" "c))

        Dim dblEC As Double = 0

        ' The listed layers use the outer clearance; any other layer name uses the inner one.
        Select Case strLayerName
            Case "PlatedDrills", "NonPlatedDrills", "ExternalRouts", _
                "TopSilkScreen", "TopSolderMask", "TopCopper", _
                "BottomCopper", "BottomSolderMask", "BottomSilkScreen"
                strEC = strECOuter
            Case Else
                strEC = strECInner
        End Select

        ' The value is parsed with the rule set's culture and converted from rule-set units into
        ' editor units, the opposite way from the margin check; on failure dblEC stays 0.
        Try
            dblEC = c2dbl(strEC, m_DFMRuleSetCulture)
            If strVMEZUnits <> DFMRuleSetUnits_Size Then
                'expect values to be entered in DFMRuleSetUnits_Size
                dblEC = ConvertNumber(dblEC, DFMRuleSetUnits_Size, strVMEZUnits)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)
        ' Elements are inserted at twice the clearance, e.g. 0.010 gives 0.020. "Positive"
        ' polarity uses "Scratch"; any other polarity, including none found, uses "Paint".
        If strLayerPolarity = "Positive" Then
            InsertElements(TempDirectory & "\" & strFilename, strLayerNumber, strVMEZUnits, 2 * dblEC, "Scratch")
        Else
            InsertElements(TempDirectory & "\" & strFilename, strLayerNumber, strVMEZUnits, 2 * dblEC, "Paint")
        End If

        WF_DFMResults("Yes", "")
    End Sub
    ''' <summary>
    ''' This step writes nothing back to the form report.
    ''' </summary>
    Public Overloads Overrides Sub UpdateFormReport(ByVal strFileName As String)
    End Sub
End Class
