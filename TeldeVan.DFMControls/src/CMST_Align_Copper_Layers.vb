' Checks whether each copper layer of a board reaches past the board outline, and lets the user
' review, clip or add edge clearance to a layer that does. PerformCheck redraws one clickable
' label and one status label per copper layer, then sends GetDimensions commands.
' ProcessDFMResults receives each reply; DetermineCoordinates stores the outline's bounding box
' and turns each copper layer's box into four margin records in cstrMarginResults through
' GetMarginResultsForLayer. Those records drive the status crosses, the four margin boxes filled
' by DisplayMargins, and ErrorQty, which is reported as the step's error count. Clicking a layer
' label, or an error found while processing, runs PerformLabelClick, which shows that layer with
' the outline and, on an error, hands it to SelectOffendingElements. The outline's coordinates
' must be stored before copper margins are computed, so its request is sent first.
Imports System.Drawing
Imports System
Imports System.Windows.Forms
Imports TeldeVan.IxbeRa
Imports System.Globalization.CultureInfo
Imports System.Xml
Imports System.Collections.ObjectModel

''' <summary>
''' A DFM step control whose overrides of DFMUserControl (StartDFMStep, RunDFMReview,
''' LoadDFMControlFromFormReport, ProcessDFMResults, UpdateFormReport) are its entry points; the
''' private methods are reached from these or from button and label clicks.
''' </summary>
Public Class CMST_Align_Copper_Layers
    Inherits DFMUserControl

    ''' <summary>
    ''' Layer number taken from the latest GetElementCounts reply, one above the layer named there;
    ''' SelectOffendingElements uses it and the number after it as scratch layers, and it stays
    ''' empty until such a reply has been processed.
    ''' </summary>
    Private strEmptyLayerNumber As String = ""
    ''' <summary>
    ''' Set once handlers are attached, so a repeated load does not attach a second Click handler to
    ''' each button, which would run every button action twice.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' Reset by PerformCheck before the dimension requests; DetermineCoordinates clears
    ''' cstrMarginResults only at the first copper line it meets while this is False, so the records
    ''' of one check accumulate while those of the previous check are dropped.
    ''' </summary>
    Private blnFirstCopperLayerProcessed As Boolean = False

    ''' <summary>
    ''' Selects the branch in ProcessDFMResults; it is never reassigned in this class, so replies
    ''' are handled by the Me branch.
    ''' </summary>
    Private strEventSource As String = "Me"
    ''' <summary>
    ''' Layer names from the GetF10LayerNames reply, replaced on each check and passed to
    ''' GetLayerNumberOf and GetLayerNameOf to map between layer names and layer numbers.
    ''' </summary>
    Private cstrLayerNames As New Collection(Of String)


    ''' <summary>
    ''' The values double as image indexes into imglstAlignCopperLayers: OK is 0 and Cross is 1.
    ''' </summary>
    Public Enum Status
        OK
        Cross
    End Enum

    ''' <summary>
    ''' Set by InsertEdgeClearance to the layer that receives the clearance outline.
    ''' </summary>
    Private strLayerNumber As String = ""
    ''' <summary>
    ''' Name of the layer last clicked in PerformLabelClick, taken from the label name after its lbl
    ''' prefix, e.g. TopCopper; SelectOffendingElements reads it for its message and when renaming
    ''' the repaired layer.
    ''' </summary>
    Private strLayerName As String = ""

    ''' <summary>
    ''' Bounding box of the board outline in VMEZ units: LLx and LLy come from fields 1 and 2 of the
    ''' outline's dimension line, URx and URy from fields 3 and 4.
    ''' </summary>
    Private dblBoard_URx As Double = 0.0#
    Private dblBoard_LLx As Double = 0.0#
    Private dblBoard_URy As Double = 0.0#
    Private dblBoard_LLy As Double = 0.0#

    ''' <summary>
    ''' The same four values for the copper layer being processed; they are overwritten for each
    ''' copper line just before GetMarginResultsForLayer reads them.
    ''' </summary>
    Private dbl_URx As Double = 0.0#
    Private dbl_LLx As Double = 0.0#
    Private dbl_URy As Double = 0.0#
    Private dbl_LLy As Double = 0.0#

    ''' <summary>
    ''' Signed margins of the current copper layer against the outline, in rule set size units; a
    ''' negative value means the layer extends past the outline on that side.
    ''' </summary>
    Private dblDeltaLeft As Double = 0.0#
    Private dblDeltaRight As Double = 0.0#
    Private dblDeltaTop As Double = 0.0#
    Private dblDeltaBottom As Double = 0.0#
    ''' <summary>
    ''' Last margin record read in ProcessDFMResults, in the form Layer| Side | Status | Value.
    ''' </summary>
    Private strMarginResults As String = ""

    ''' <summary>
    ''' All margin records of the current check, four per copper layer in Left, Right, Top, Bottom
    ''' order, e.g. TopCopper| Left | Error | -0.010.
    ''' </summary>
    Private cstrMarginResults As New Collection(Of String)
    ''' <summary>
    ''' Lines of the latest GetDimensions reply, one per layer, comma separated as layer number,
    ''' LLx, LLy, URx, URy.
    ''' </summary>
    Private cstrDimensions As New Collection(Of String)
    ''' <summary>
    ''' Every label DrawControls created, both layer and status labels, kept so the next redraw can
    ''' dispose of them.
    ''' </summary>
    Private lstDrawnLabels As New Collection(Of Label)

    ''' <summary>
    ''' Every button is routed to btnButton_Click, which tells them apart by Name; this must run
    ''' only once per instance, which LoadDFMControlFromFormReport ensures.
    ''' </summary>
    Private Sub AddEventHandlers()

        '
        ' Add event handlers to handle click event of buttons of form.
        '

        AddHandler btnInsertEdgeClearance.Click, AddressOf btnButton_Click
        AddHandler btnReviewLayerAlignment.Click, AddressOf btnButton_Click
        AddHandler btnReCheck.Click, AddressOf btnButton_Click
        AddHandler btnHelpMe.Click, AddressOf btnButton_Click

    End Sub

    ''' <summary>
    ''' Layer labels are created at run time in DrawControls, which attaches this handler; it only
    ''' casts the sender, so PerformLabelClick can also be called directly for a label found in
    ''' code.
    ''' </summary>
    Private Sub lblLabel_Click(ByVal sender As System.Object, ByVal ea As System.EventArgs)

        '
        ' Handles clicking of a Label.
        '

        Dim lblClickedLabel As Label = CType(sender, Label)

        PerformLabelClick(lblClickedLabel)

    End Sub


    ''' <summary>
    ''' Called from a label click or from ProcessDFMResults for the first layer with an error. The
    ''' layer number lookup strips spaces from the label text, so Top Copper is looked up as
    ''' TopCopper, while the margin lookup uses the label name after its lbl prefix; both rely on
    ''' DrawControls naming each label lbl plus its text without spaces.
    ''' </summary>
    Private Sub PerformLabelClick(ByVal lblL As Label)
        '
        ' Handles clicking of a Label.  Clear the background color of the
        ' other layer Labels, highlight the clicked Label, show the selected
        ' layer with the board outline and display its margins.
        '

        If lblL Is Nothing Then
            Exit Sub
        End If

        Dim ctlControl As Control
        Dim lblLabel As Label = Nothing
        Dim strBoardOutlineLayerNumber As String = ""
        Dim strSelectedLayerName As String = ""
        Dim strSelectedLayerNumber As String = ""

        '
        ' Clear all Labels
        '

        For Each ctlControl In Me.pnlCopperLayers.Controls

            ' Only plain Label controls are considered; comparing the runtime type name also
            ' excludes any class derived from Label.
            If ctlControl.GetType.Name = "Label" Then
                lblLabel = ctlControl

                'Don't clear any of the status labels.
                If lblLabel.Name.Length > 8 Then
                    If lblLabel.Name.Substring(0, 9) = "lblStatus" Then
                        Continue For
                    Else
                        ' The same pink DrawControls gives new layer labels, so this restores
                        ' their unselected look.
                        lblLabel.BackColor = Color.FromArgb(255, 192, 192)
                        lblLabel.ForeColor = Color.Black
                    End If
                Else
                    lblLabel.BackColor = Color.FromArgb(255, 192, 192)
                    lblLabel.ForeColor = Color.Black
                End If

            End If
        Next

        ' System highlight colours mark the selected layer until the next click or redraw.
        lblL.BackColor = SystemColors.Highlight
        lblL.ForeColor = SystemColors.HighlightText

        ' txtSelectedLayer is also the input of the Insert Edge Clearance button, which reads this
        ' text after removing spaces.
        Me.txtSelectedLayer.Text = lblL.Text

        strBoardOutlineLayerNumber = GetLayerNumberOf("BoardOutline", cstrLayerNames)
        strSelectedLayerName = Me.txtSelectedLayer.Text
        strSelectedLayerNumber = GetLayerNumberOf(strSelectedLayerName.Replace(" ", ""), cstrLayerNames)
        ' Builds the list for the visibility command, e.g. an outline on layer 12 and a selected
        ' layer 1 give 12, 1.
        strBoardOutlineLayerNumber = strBoardOutlineLayerNumber & ", " & strSelectedLayerNumber

        ' Only the outline and the chosen layer are left visible, the chosen layer is made active
        ' and the zoom command follows, so the layer is seen against the outline.
        WF_DFMResults("", "SetLayerVisibility, Only, " & strBoardOutlineLayerNumber)

        WF_DFMResults("", "SetActiveLayer, " & strSelectedLayerNumber)
        WF_DFMResults("", "ZoomIn, Home")

        '
        ' Get LayerName from label name.
        '

        If Not lblL.Name.Length < 4 Then

            ' Names shorter than four characters have no layer part after lbl and are skipped;
            ' lblTopCopper yields TopCopper, the spelling the margin records use. The value goes
            ' into the class field, not a local, so SelectOffendingElements can name the layer.
            strLayerName = lblL.Name.Substring(3)

            'If there is an error highlight it.
            If DisplayMargins(strLayerName.Replace(" ", "")) = "Error" Then
                ' DisplayMargins fills the four margin boxes as a side effect and returns Error
                ' when any side is negative; only then are the offending elements clipped and
                ' offered for deletion.
                SelectOffendingElements(strLayerName)
            End If

        End If

        ' PerformCheck, this method and InsertEdgeClearance each end their command sequence with
        ' this call.
        WF_DFMResults("Yes", "")

    End Sub

    ''' <summary>
    ''' Buttons are told apart by their Name property, so renaming a button in the designer
    ''' disconnects its action without any error.
    ''' </summary>
    Private Sub btnButton_Click(ByVal sender As System.Object, ByVal ea As System.EventArgs)
        '
        ' A single event handler handles the click event
        '  of all buttons.
        '

        Dim btnButton As Button = CType(sender, Button)

        Select Case btnButton.Name

            Case "btnReviewLayerAlignment"

                'Launch form allowing user to move copper layer independent of the other layers.
                SetEZPCBQuoteProperty("LaunchLayerReviewForm", "")

            ' Uses the layer shown in txtSelectedLayer, so a layer label has to be clicked first;
            ' with nothing selected an empty name is passed. Exceptions are shown in a message box
            ' rather than propagated, so a failed insertion leaves the step running.
            Case "btnInsertEdgeClearance"

                Try
                    InsertEdgeClearance(txtSelectedLayer.Text.Replace(" ", ""))
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try

            ' Runs the whole check again, redrawing the labels and recomputing all margins from
            ' fresh dimensions.
            Case "btnReCheck"
                PerformCheck()

            ' No action is attached to this button here.
            Case "btnHelpMe"
        End Select

    End Sub

    ''' <summary>
    ''' Setup is done in LoadDFMControlFromFormReport; this Load handler does nothing.
    ''' </summary>
    Private Sub SCQT_Align_Copper_Layers_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' The guard lets RunDFMReview call this again without adding handlers a second time; Back is
    ''' enabled and Float disabled on every call.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)

        'Add event handlers
        If Not blnMeLoadedAlready Then
            AddEventHandlers()
            blnMeLoadedAlready = True
        End If

        SetEZPCBQuoteProperty("BackButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")

    End Sub

    ''' <summary>
    ''' Stores the run mode and stop point that ProcessDFMResults reads later: in Auto mode, when
    ''' this step is not the StopAfter step, a clean result sets Advance.
    ''' </summary>
    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)

        '
        ' copy values and add to my global (Module level) variables
        '

        AutoOrManual = strAutoOrManual
        StopAfter = strStopAfter
        DFMTitle = strDFMTitle

        PerformCheck()

    End Sub

    ''' <summary>
    ''' The order matters: layer names and units must be read before any lookup or conversion,
    ''' labels must exist before status images are set, blnFirstCopperLayerProcessed and ErrorQty
    ''' must be reset before the dimension requests, and the outline's dimensions are requested
    ''' before those of all layers so its coordinates are known when copper margins are computed.
    ''' </summary>
    Private Sub PerformCheck()

        '
        ' Perform checks here.
        '

        Dim strSelectedSpec As String

        '
        ' Create a list of layers on the board.
        '
        WF_DFMResults("No", "GetF10LayerNames")

        'Layer Units
        WF_DFMResults("", "GetUnits")

        ' The selected spec and the layer count decide which copper labels DrawControls builds.
        strSelectedSpec = GetSelectedSpec()

        ' The board spec in EZPCB may have changed and, in fact, the
        ' number of layers for this board may have changed.
        ' So, get all the layers for this board.

        intNumberOfBoardLayers = GetNumberOfBoardLayers()

        '
        ' Draw the controls on the screen.
        '

        DrawControls(strSelectedSpec, intNumberOfBoardLayers)


        '
        ' Clear all status labels
        '
        InitializeStatusLabels()

        '
        ' Copy board outline to all negative layers
        '
        ' This is to ensure if an error is encountered in which
        ' elements on the negative side of the layer are outside
        ' of the board outline, then you don't want to flag them.
        '

        CopyBoardOutlineToNegativeCopperLayers()

        SetEZPCBQuoteProperty("SaveVMEZData", "")

        '
        ' Get the layer number of the BoardOutline layer.
        '

        Dim strBoardOutlineLayerNumber As String = GetLayerNumberOf("BoardOutline", cstrLayerNames)

        '
        ' Initialize global variable
        '
        blnFirstCopperLayerProcessed = False

        '
        ' Initialize ErrorQty
        '
        ErrorQty = 0

        '
        ' Get dimensions of board outline.
        '
        WF_DFMResults("", "GetDimensions, " & strBoardOutlineLayerNumber & ", All, Centerline, False")

        '
        ' Get dimensions of copper layers.
        '
        WF_DFMResults("", "GetDimensions, All, All, Full, True")

        ' Update the vb.net error count.  VMEZ Quote software will use this
        ' count to show the appropriate error message.
        '
        SetEZPCBQuoteProperty("ErrorCount", ErrorQty.ToString)

        WF_DFMResults("Yes", "")

    End Sub

    ''' <summary>
    ''' Rebuilds the column of layer labels. For a one-layer board the spec name picks Top Copper or
    ''' Bottom Copper, and any other spec leaves the list empty; otherwise layer 1 is Top Copper,
    ''' the last layer is Bottom Copper and those between are named by number, e.g. four layers give
    ''' Top Copper, 2, 3, Bottom Copper.
    ''' </summary>
    Private Sub DrawControls(ByVal strSelectedSpec As String, ByVal intNumberOfBoardLayers As Integer)
        '
        ' Draw the labels and status labels on the screen
        '

        ' Construct a list of copper layers.
        Dim cstrCopperLayers As New Collection(Of String)

        Select Case intNumberOfBoardLayers

            Case 1

                '
                ' 1 Layer Board.
                '
                '
                ' Which copper layer?
                '
                Select Case strSelectedSpec

                    Case "1LayerCopperOnTopWithoutMask", _
                        "1LayerCopperOnTopWithMask"

                        '
                        ' Only layer is the top copper layer.
                        '
                        cstrCopperLayers.Add("Top Copper")

                    Case "1LayerCopperOnBottomWithoutMask", _
                        "1LayerCopperOnBottomWithMask"
                        '
                        ' Only layer is the bottom copper layer.
                        '
                        cstrCopperLayers.Add("Bottom Copper")

                End Select

            ' A count of zero or less makes the loop run no times, so no labels are drawn.
            Case Else

                '
                ' Check all layers.
                '
                For intLoop = 1 To intNumberOfBoardLayers

                    Select Case intLoop
                        Case 1
                            cstrCopperLayers.Add("Top Copper")

                        ' Case 1 is tested first, so two layers give Top Copper then Bottom Copper
                        ' with no inner layers.
                        Case intNumberOfBoardLayers
                            cstrCopperLayers.Add("Bottom Copper")

                        Case Else
                            cstrCopperLayers.Add(intLoop.ToString)

                    End Select

                Next

        End Select

        ' Layout in pixels: row n, counting from 0, sits at top 3 + 24n, so the fourth row is at
        ' 75; each status label starts 3 pixels to the right of its 105-pixel layer label, at left
        ' 109.
        Dim intTop As Integer = 3
        Dim intLeft As Integer = 1
        Dim intWidth As Integer = 105
        Dim intHeight As Integer = 20
        Dim intRowHeight As Integer = 24
        Dim intStatusWidth As Integer = 20

        ' Layout is suspended while the old labels are disposed of and new ones added, so the
        ' panel lays out once at ResumeLayout.
        pnlCopperLayers.SuspendLayout()

        ' Disposing of a control removes it from the panel's Controls, so labels of an earlier
        ' check, possibly for a different layer count, do not remain.
        For Each lblOld As Label In lstDrawnLabels
            lblOld.Dispose()
        Next
        lstDrawnLabels.Clear()

        '
        ' Add labels (e.g., Top Copper, 2, ...)  Use this to select 
        ' which layer to edit or view.
        '

        For intLoop = 0 To cstrCopperLayers.Count - 1
            Dim lblA As New Label
            Dim lblStatus As New Label

            With lblA
                ' The name is lbl plus the text without spaces, e.g. lblTopCopper or lbl2;
                ' PerformLabelClick and ProcessDFMResults find layers by this name.
                .Name = "lbl" & cstrCopperLayers(intLoop).Replace(" ", "")
                .Text = cstrCopperLayers(intLoop)
                .TextAlign = ContentAlignment.MiddleCenter

                .BackColor = Color.FromArgb(255, 192, 192)
                .AutoSize = False
                .Left = intLeft
                .Width = intWidth
                .Height = intHeight
                .Top = intTop + (intLoop * intRowHeight)
                ' Setting Parent adds the label to pnlCopperLayers.Controls, the collection that
                ' the label loops in this class walk.
                .Parent = Me.pnlCopperLayers

                'Add event handler for click event of all labels
                AddHandler lblA.Click, AddressOf lblLabel_Click
            End With

            With lblStatus
        
                ' lblStatus plus the same text without spaces, e.g. lblStatusTopCopper;
                ' SetStatusLabelImage matches layers on the part after this nine-character prefix.
                .Name = "lblStatus" & cstrCopperLayers(intLoop).Replace(" ", "")
                .Text = ""
                .TextAlign = ContentAlignment.MiddleCenter

                .AutoSize = False
                .BackColor = SystemColors.ControlDark
                .ImageList = Me.imglstAlignCopperLayers
                .BorderStyle = BorderStyle.None
                .ImageAlign = ContentAlignment.MiddleCenter
                ' Every layer starts with the OK image until a check marks it.
                .ImageIndex = Status.OK
                .Left = intLeft + intWidth + 3
                .Width = intStatusWidth
                .Top = intTop + (intLoop * intRowHeight)
                .Parent = Me.pnlCopperLayers

            End With
            lstDrawnLabels.Add(lblA)
            lstDrawnLabels.Add(lblStatus)
        Next

        pnlCopperLayers.ResumeLayout()

        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Puts every status label in the panel back to the OK image so crosses from an earlier check
    ''' do not carry over; labels whose names do not start with lblStatus are left as they are.
    ''' </summary>
    Private Sub InitializeStatusLabels()
        '
        ' Clear all status labels
        '
        Dim lblLabel As Label = Nothing

        For Each ctlControl As Control In Me.pnlCopperLayers.Controls

            If ctlControl.GetType.Name = "Label" Then
                lblLabel = ctlControl

                If lblLabel.Name.Length > 8 Then
                    If lblLabel.Name.Substring(0, 9) = "lblStatus" Then
                        lblLabel.ImageIndex = Status.OK
                    End If
                End If

            End If

        Next
    End Sub

    ''' <summary>
    ''' Receives the reply to each command string sent through WF_DFMResults: DoDFM_EventArgument is
    ''' that command, and strReturnedFromVMEZQ is read by ReadDFMResultsFile into a list of lines.
    ''' Inside this method the name Status refers to the String parameter, not to the enum.
    ''' </summary>
    Public Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)
        '
        ' Process the results returned for each DFM command sent.
        '
        ' If strEventSource is Me then
        '   GetDimensions - determine the margins of each copper layer.
        '

        Select Case strEventSource

            Case "AlignmentWizard"

                '
                ' DFMStep started from Alignment Wizard.  Nothing happens here.
                '

            Case "Me"

                '
                ' DFMStep started from this step.
                '

                Dim strDFMStep As String = ""
                Dim strParameter1 As String = ""
                Dim strLayerName As String = ""

                ' Only the command name and its first argument are kept, e.g. GetDimensions, 12,
                ' All, Centerline, False gives GetDimensions and 12; a command without commas has
                ' no argument.
                If DoDFM_EventArgument.IndexOf(","c) = -1 Then
                    strDFMStep = DoDFM_EventArgument
                Else
                    Dim astrTemp() As String = DoDFM_EventArgument.Split(CChar(","))
                    strDFMStep = astrTemp(0).Trim
                    strParameter1 = astrTemp(1).Trim
                End If

                Select Case strDFMStep

                    Case "GetF10LayerNames"

                        If cstrLayerNames.Count <> 0 Then
                            cstrLayerNames.Clear()
                        End If

                        cstrLayerNames = ReadDFMResultsFile(strReturnedFromVMEZQ)

                    Case "GetUnits"

                        Dim cstrUnits As New Collection(Of String)
                        cstrUnits = ReadDFMResultsFile(strReturnedFromVMEZQ)
                        ' The first reply line holds the unit name; inch is shortened to in so the
                        ' same spelling is used in the unit comparisons and ConvertNumber calls.
                        strVMEZUnits = cstrUnits(0).Trim

                        'Use consistent conventions in units for strings
                        Select Case strVMEZUnits
                            Case "inch"
                                strVMEZUnits = "in"
                        End Select

                    ' PerformCheck sends two GetDimensions requests: the outline request, whose
                    ' first argument is the outline's layer number, and the request for All
                    ' layers.
                    Case "GetDimensions"
                        '
                        ' Clear cstrDimensions.
                        '
                        If cstrDimensions.Count <> 0 Then
                            cstrDimensions.Clear()
                        End If

                        '
                        ' Fill cstrDimensions with data returned from VMEZQ
                        '
                        cstrDimensions = ReadDFMResultsFile(strReturnedFromVMEZQ)

                        'Do not re-analyze the board outline... margins not applicable.
                        strLayerName = GetLayerNameOf(strParameter1, cstrLayerNames)

                        ' For the outline reply only the bounding box is stored and margin
                        ' processing is skipped; any other reply computes margins against the box
                        ' stored earlier, so the outline reply has to come first.
                        If strLayerName = "BoardOutline" Then
                            DetermineCoordinates(True)
                            Exit Sub
                        Else
                            DetermineCoordinates(False)
                        End If

                        '
                        ' Process results.
                        '
                        Dim strStatus As String = "OK"
                        'Set the DFMStatus.  Next status will overwrite this one if needed.
                        DFMStatus = "OK"

                        Dim strLayerNameWithError As String = ""

                        ' Walking the records backwards marks every failing layer and leaves
                        ' strLayerNameWithError holding the earliest failing layer in the list,
                        ' e.g. with errors on TopCopper and on a later layer, TopCopper is
                        ' reviewed.
                        For i = cstrMarginResults.Count - 1 To 0 Step -1

                            strMarginResults = cstrMarginResults(i)
                            astrNextParts = strMarginResults.Split(CChar("|"))

                            strStatus = astrNextParts(2).Trim

                            If strStatus = "Error" Then
                                strLayerNameWithError = astrNextParts(0).Trim
                                DFMStatus = "Error"
                                SetStatusLabelImage(strLayerNameWithError, "Error")
                            End If

                        Next

                        ' With no error the step reports zero errors and enables Next; otherwise
                        ' the count sent by PerformCheck stands and the first failing layer is
                        ' opened for review.
                        If DFMStatus = "OK" Then

                            SetEZPCBQuoteProperty("ErrorCount", "0")

                            'Ensure that the next/back buttons are enabled.
                            'The user should be able to go back to review layer alignment.
                            SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")

                            If AutoOrManual = "Auto" Then
                                'Confirm that next command file to be sent is not the final command file.
                                'Else, the VMEZ Quote software will advance twice.
                                If StopAfter <> DFMTitle Then
                                    SetEZPCBQuoteProperty("Advance", "True")
                                End If
                            End If

                            '
                            ' Display margins for top layer.
                            '

                            astrNextParts = cstrMarginResults(0).Split(CChar("|"))
                            strLayerName = astrNextParts(0).Trim
                            DisplayMargins(strLayerName)

                            Dim strSelectedLayerNumber As String = GetLayerNumberOf(strLayerName, cstrLayerNames)
                            Dim strBoardOutlineLayerNumber As String = GetLayerNumberOf("BoardOutline", cstrLayerNames)

                            WF_DFMResults("", "SetLayerVisibility, Only, " & strSelectedLayerNumber & ", " & strBoardOutlineLayerNumber)
                            WF_DFMResults("", "ZoomIn, Home")

                        Else

                            'There was an error... select the next layer with error for review.

                            Dim lblLabel As Label = Nothing

                            ' Looks for the layer label named lbl plus the failing layer name;
                            ' lblLabel is reset to Nothing on each mismatch, so without a match no
                            ' layer is opened.
                            For Each ctlControl As Control In Me.pnlCopperLayers.Controls

                                If ctlControl.GetType.Name = "Label" Then
                                    lblLabel = ctlControl

                                    If "lbl" & strLayerNameWithError = lblLabel.Name Then
                                        Exit For
                                    Else
                                        lblLabel = Nothing
                                    End If
                                End If

                            Next

                            If lblLabel IsNot Nothing Then
                                ' PerformLabelClick shows the layer's margins and, because they
                                ' contain an error, starts SelectOffendingElements.
                                PerformLabelClick(lblLabel)
                            End If

                        End If

                    ' Sent by SelectOffendingElements to find a free layer: only the last reply
                    ' line is used, the text before its first colon loses its first character and
                    ' is parsed, and one is added, so a value of 5 gives an empty layer number of
                    ' 6. An empty reply leaves strEmptyLayerNumber unchanged.
                    Case "GetElementCounts"

                        '
                        ' Get the layer number used for temp purposes.
                        '

                        Dim cstrElementCounts As New Collection(Of String)
                        cstrElementCounts = ReadDFMResultsFile(strReturnedFromVMEZQ)

                        If cstrElementCounts.Count = 0 Then
                            'Layer is empty...continue.
                        Else

                            '
                            ' Get last line.
                            '
                            strNext = cstrElementCounts(cstrElementCounts.Count - 1)

                            'The next layer to be used is the most blank one + 1.
                            '   get most blank layer number
                            astrNextParts = strNext.Split(CChar(":"))
                            strParameter1 = astrNextParts(0).Trim.Substring(1)

                            ' A non-numeric value shows the parse error and leaves
                            ' strEmptyLayerNumber as it was.
                            Try
                                'if parameter1 = 5,  then an empty layer is #6.
                                strEmptyLayerNumber = (CInt(strParameter1) + 1).ToString
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                            End Try

                        End If

                    Case "SelectElementsDelimitedBy", "DeleteSelected"
                        '
                        ' Nothing happens here.
                        '

                    Case Else

                End Select

        End Select

    End Sub

    ''' <summary>
    ''' Each dimension line is split on commas: field 0 is the layer number, fields 1 to 4 go to
    ''' LLx, LLy, URx and URy, parsed with the US culture whatever the rule set culture is. With
    ''' blnProcessBoardOutline True only the outline line is used; with False the outline and the
    ''' listed drill, rout, silk screen and solder mask layers are skipped, and every other layer is
    ''' treated as copper and gets four margin records.
    ''' </summary>
    Private Sub DetermineCoordinates(ByVal blnProcessBoardOutline As Boolean)

        '
        ' Determine coordinates from dimensions of layer read in.
        '
        Dim strMarginFactors() As String
        Dim strLayerName As String = ""
        Dim strLayerNumberMargin As String = ""
        Dim strLine As String = ""

        For Each strLine In cstrDimensions

            strMarginFactors = strLine.Split(CChar(","))

            strLayerNumberMargin = strMarginFactors(0).Trim

            'Get the Layer Name of the Margin;
            strLayerName = GetLayerNameOf(strLayerNumberMargin, cstrLayerNames)

            Select Case strLayerName

                Case "BoardOutline"
                    '
                    ' Capture URx, LLx, URy, LLy data
                    '
                    If blnProcessBoardOutline Then

                        ' Each coordinate is parsed in its own Try, so one bad field shows a
                        ' message without stopping the others; a field that fails keeps its
                        ' previous value.
                        Try
                            dblBoard_URx = c2dbl(strMarginFactors(3).Trim, ciUS)

                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try

                        Try
                            dblBoard_LLx = c2dbl(strMarginFactors(1).Trim, ciUS)

                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try

                        Try
                            dblBoard_URy = c2dbl(strMarginFactors(4).Trim, ciUS)

                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try

                        Try
                            dblBoard_LLy = c2dbl(strMarginFactors(2).Trim, ciUS)

                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try

                    End If

                ' These layers are not copper, so their extent is not checked; any name not in
                ' this list, including one that is not recognised, is treated as copper.
                Case "PlatedDrills", "NonPlatedDrills", "PlatedInternalRouts", "NonPlatedInternalRouts", "TopSilkScreen", "TopSolderMask", "BottomSilkScreen", "BottomSolderMask"
                    'Do not process these layers.

                Case Else

                    'First time, ensure cstrMarginResults is empty.
                    If Not blnFirstCopperLayerProcessed Then
                        '
                        ' Clear cstrMarginResults.
                        '
                        If cstrMarginResults.Count <> 0 Then
                            cstrMarginResults.Clear()
                        End If

                        ' Set after the first clear, so the later copper lines of this check
                        ' append instead of clearing.
                        blnFirstCopperLayerProcessed = True

                    End If

                    ' Same field mapping as for the outline; GetMarginResultsForLayer reads these
                    ' values right after, so they must be set before that call.
                    Try
                        dbl_URx = c2dbl(strMarginFactors(3).Trim, ciUS)

                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try

                    Try
                        dbl_LLx = c2dbl(strMarginFactors(1).Trim, ciUS)

                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try

                    Try
                        dbl_URy = c2dbl(strMarginFactors(4).Trim, ciUS)

                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try

                    Try
                        dbl_LLy = c2dbl(strMarginFactors(2).Trim, ciUS)

                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try

                    '
                    ' Determine margins for this copper layer.
                    '

                    'Process layer margins
                    Dim cstrLayerMarginSettings As New Collection(Of String)

                    ' Appends the four records for this layer in Left, Right, Top, Bottom order.
                    cstrLayerMarginSettings = GetMarginResultsForLayer(strLayerName)

                    If cstrLayerMarginSettings.Count <> 0 Then
                        For Each varMarginSetting As String In cstrLayerMarginSettings
                            Me.cstrMarginResults.Add(varMarginSetting)
                        Next
                    End If

            End Select

        Next

    End Sub

    ''' <summary>
    ''' Each margin is the inward distance from the outline edge to the copper edge: left is copper
    ''' LLx minus outline LLx, right is outline URx minus copper URx, top is outline URy minus
    ''' copper URy, bottom is copper LLy minus outline LLy. Example: an outline LLx of 0.000 and a
    ''' copper LLx of -0.012 give a left margin of -0.012, an Error record and one more ErrorQty; a
    ''' margin of exactly zero is OK.
    ''' </summary>
    Private Function GetMarginResultsForLayer(ByVal strLayerNameToCheck As String) As Collection(Of String)
        '
        ' Determine whether each margin of the layer is negative (error).
        '

        '
        ' Check left margin.
        '
        Dim cstrMargin As New Collection(Of String)
        Dim strCheckResult As String = ""

        dblDeltaLeft = dbl_LLx - dblBoard_LLx

        ' Differences are taken in VMEZ units and converted to rule set size units when the two
        ' differ, so the margins shown are in rule set units.
        If strVMEZUnits <> DFMRuleSetUnits_Size Then
            dblDeltaLeft = ConvertNumber(dblDeltaLeft, strVMEZUnits, DFMRuleSetUnits_Size)
        End If

        ' Formatting comes after conversion, so the text carries the rule set value.
        strCheckResult = FormatMargin(dblDeltaLeft)

        If dblDeltaLeft < 0.0# Then

            cstrMargin.Add(strLayerNameToCheck & "| Left | Error | " & strCheckResult)
            ' ErrorQty counts failing sides, not layers, so a layer past the outline on two sides
            ' adds two.
            ErrorQty = ErrorQty + 1

        Else

            cstrMargin.Add(strLayerNameToCheck & "| Left | OK | " & strCheckResult)

        End If

        '
        ' Check right margin.
        '

        dblDeltaRight = dblBoard_URx - dbl_URx

        If strVMEZUnits <> DFMRuleSetUnits_Size Then
            dblDeltaRight = ConvertNumber(dblDeltaRight, strVMEZUnits, DFMRuleSetUnits_Size)
        End If

        strCheckResult = FormatMargin(dblDeltaRight)

        If dblDeltaRight < 0.0# Then

            cstrMargin.Add(strLayerNameToCheck & "| Right | Error | " & strCheckResult)
            ErrorQty = ErrorQty + 1
        Else

            cstrMargin.Add(strLayerNameToCheck & "| Right | OK | " & strCheckResult)

        End If

        '
        ' Check top margin.
        '

        dblDeltaTop = dblBoard_URy - dbl_URy

        If strVMEZUnits <> DFMRuleSetUnits_Size Then
            dblDeltaTop = ConvertNumber(dblDeltaTop, strVMEZUnits, DFMRuleSetUnits_Size)
        End If

        strCheckResult = FormatMargin(dblDeltaTop)

        If dblDeltaTop < 0.0# Then

            cstrMargin.Add(strLayerNameToCheck & "| Top | Error | " & strCheckResult)
            ErrorQty = ErrorQty + 1

        Else

            cstrMargin.Add(strLayerNameToCheck & "| Top | OK | " & strCheckResult)

        End If

        '
        ' Check bottom margin.
        '

        dblDeltaBottom = dbl_LLy - dblBoard_LLy

        If strVMEZUnits <> DFMRuleSetUnits_Size Then
            dblDeltaBottom = ConvertNumber(dblDeltaBottom, strVMEZUnits, DFMRuleSetUnits_Size)
        End If

        strCheckResult = FormatMargin(dblDeltaBottom)

        If dblDeltaBottom < 0.0# Then

            cstrMargin.Add(strLayerNameToCheck & "| Bottom | Error | " & strCheckResult)
            ErrorQty = ErrorQty + 1
        Else

            cstrMargin.Add(strLayerNameToCheck & "| Bottom | OK | " & strCheckResult)

        End If

        Return cstrMargin

    End Function

    ''' <summary>
    ''' Reads this layer's four records from cstrMarginResults, puts the formatted value in field 3
    ''' into the matching margin box and sets that side's status image. Returns Error if any side
    ''' failed, else OK; with no matching record the boxes keep their previous text and OK is
    ''' returned.
    ''' </summary>
    Private Function DisplayMargins(ByVal strLayerName As String) As String
        '
        ' Place margins Top, Left, Bottom, and Right in respective textboxes
        '
        Dim strStatus As String = "OK"
        Dim strFieldName As String = ""
        Dim strMarginStatus As String = "OK"

        Dim cstrLayerMarginSettings As New Collection(Of String)

        cstrLayerMarginSettings = GetMarginDetailsForLayer(strLayerName)

        For Each strNext In cstrLayerMarginSettings

            astrNextParts = strNext.Split(CChar("|"))
            strFieldName = astrNextParts(1).Trim
            strMarginStatus = astrNextParts(2).Trim

            Select Case strFieldName

                Case "Left"

                    Me.txtLeft.Text = astrNextParts(3).Trim

                    If strMarginStatus = "Error" Then
                        strStatus = "Error"
                        Me.lblStatusLeft.ImageIndex = Status.Cross
                    Else
                        Me.lblStatusLeft.ImageIndex = Status.OK
                    End If

                Case "Right"

                    Me.txtRight.Text = astrNextParts(3).Trim

                    If strMarginStatus = "Error" Then
                        strStatus = "Error"
                        Me.lblStatusRight.ImageIndex = Status.Cross
                    Else
                        Me.lblStatusRight.ImageIndex = Status.OK
                    End If

                Case "Top"

                    Me.txtTop.Text = astrNextParts(3).Trim

                    If strMarginStatus = "Error" Then
                        strStatus = "Error"
                        Me.lblStatusTop.ImageIndex = Status.Cross
                    Else
                        Me.lblStatusTop.ImageIndex = Status.OK
                    End If

                Case "Bottom"

                    Me.txtBottom.Text = astrNextParts(3).Trim

                    If strMarginStatus = "Error" Then
                        strStatus = "Error"
                        Me.lblStatusBottom.ImageIndex = Status.Cross
                    Else
                        Me.lblStatusBottom.ImageIndex = Status.OK
                    End If
            End Select

        Next

        Return strStatus

    End Function
    ''' <summary>
    ''' Finds the status label named lblStatus plus strLayerName and sets the OK or cross image; any
    ''' other strOKorError value, or a layer name with no matching label, changes nothing.
    ''' </summary>
    Private Sub SetStatusLabelImage(ByVal strLayerName As String, ByVal strOKorError As String)

        Dim lblLabel As Label = Nothing

        For Each ctlControl As Control In Me.pnlCopperLayers.Controls

            If ctlControl.GetType.Name = "Label" Then
                lblLabel = ctlControl

                If lblLabel.Name.Length > 8 Then
                    If lblLabel.Name.Substring(0, 9) = "lblStatus" Then

                        ' Substring(9) drops the lblStatus prefix, e.g. lblStatusBottomCopper
                        ' gives BottomCopper.
                        If lblLabel.Name.Substring(9) = strLayerName Then

                            Select Case strOKorError

                                Case "OK"
                                    lblLabel.ImageIndex = Status.OK
                                Case "Error"
                                    lblLabel.ImageIndex = Status.Cross

                            End Select

                        End If

                    End If
                End If

            End If

        Next

    End Sub

    ''' <summary>
    ''' Filters the margin records by their first field. Each copper layer yields one record per
    ''' side, so a count other than 4, for example 0 for a layer that was never processed or 8 for a
    ''' layer listed twice in the reply, shows an error box; the records found are still returned.
    ''' </summary>
    Private Function GetMarginDetailsForLayer(ByVal strLayerName As String) As Collection(Of String)

        Dim cstrReturn As New Collection(Of String)
        Dim strLine As String = ""
        Dim astr() As String

        For Each strLine In cstrMarginResults

            astr = strLine.Split(CChar("|"))

            If astr(0).Trim = strLayerName Then

                cstrReturn.Add(strLine)

            End If

        Next

        If cstrReturn.Count <> 4 Then

            MessageBox.Show("An error was encountered when attempting to retrieve a margin result for " _
            & strLayerName & ".  " & _
            "Please contact TeldeVan Technical Support", "Error Encountered", _
            MessageBoxButtons.OK, MessageBoxIcon.Error)

        End If

        Return cstrReturn

    End Function

    ''' <summary>
    ''' Gives at least three and at most six decimals with the rule set culture's decimal separator:
    ''' 0.0125 becomes 0.0125, 1.5 becomes 1.500 and -0.01 becomes -0.010. An exception shows a
    ''' message and returns an empty string.
    ''' </summary>
    Private Function FormatMargin(ByVal dblDoubleToFormat As Double) As String

        'Will return a blank margin if error.
        Dim strMarginToFormat As String = ""

        Try
            'Format with at least 3 and at most 6 digits after the decimal point.
            strMarginToFormat = dblDoubleToFormat.ToString("##0.000###", m_DFMRuleSetCulture)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        Return strMarginToFormat

    End Function

    ''' <summary>
    ''' Runs the check without user interaction and returns three strings in this order: DFMStatus,
    ''' ErrorQty and WarningQty. WarningQty is not changed in this class, so it carries whatever
    ''' value it already had.
    ''' </summary>
    Public Overrides Function RunDFMReview() As Collection(Of String)

        ' Called by Quote Processor during Auto Correct cycle to run this DFM Control. It does not involve
        ' user interaction.

        ' Ensure everything is initialized.
        If Not blnMeLoadedAlready Then
            LoadDFMControlFromFormReport("")
        End If

        Dim cstrStatus As New Collection(Of String)

        '
        ' Set mousepointer to hourglass
        ' Do check...
        '
        Me.Cursor = Cursors.WaitCursor

        PerformCheck()

        '
        ' Reset mousepointer.
        '
        Me.Cursor = Cursors.Arrow

        cstrStatus.Add(DFMStatus)
        cstrStatus.Add(ErrorQty.ToString)
        cstrStatus.Add(WarningQty.ToString)

        Return cstrStatus

    End Function

    ''' <summary>
    ''' Collects the layer numbers of copper layers marked Negative under DFMRules, Identify_Layers
    ''' in the form's XML as a comma list such as 3, 5. When any exist, it exports the outline's
    ''' geometry to BoardOutlineGeometryFile.txt and reads the outer and inner minimum edge
    ''' clearances, converted from rule set units into VMEZ units.
    ''' </summary>
    Private Sub CopyBoardOutlineToNegativeCopperLayers()

        Dim strLayerNumber As String = ""
        Dim strBoardOutlineLayerNumber As String = ""

        Dim xmdBoardSpecs As New XmlDocument

        'Determine if Identify_Layers node is available.

        xmdBoardSpecs = GetXMLDocument(XMZFormName)
        Dim xmnBoardSpecs As XmlNode = XMLReportFile.GetXMLNode(xmdBoardSpecs, "DFMRules, Identify_Layers")

        ' The result of GetXMLNode is compared with the document element; when they are the same,
        ' the method does nothing.
        If xmnBoardSpecs IsNot xmdBoardSpecs.DocumentElement Then

            '
            'Get Layer Names and Layer Polarities
            '

            If xmnBoardSpecs.HasChildNodes Then

                ' Each child describes one layer, and within it a LayerName child is expected
                ' before its LayerPolarity child.
                For Each xmnLayerSettings As XmlNode In xmnBoardSpecs.ChildNodes

                    If xmnLayerSettings.HasChildNodes Then
                        For Each xmnLayerDetails As XmlNode In xmnLayerSettings.ChildNodes

                            'Append layer numbers of layers with negative polarity into a comma delimited string.
                            Select Case xmnLayerDetails.Name

                                Case "LayerName"

                                    ' 0 marks a layer that is not to be collected; it is reset at
                                    ' each LayerName so that a skipped layer does not reuse the
                                    ' previous layer's number.
                                    strLayerNumber = "0"

                                    Select Case xmnLayerDetails.InnerText
                                        ' A non-copper layer leaves the inner loop at once, so its
                                        ' polarity is never read, and the outer loop moves on to
                                        ' the next layer.
                                        Case "PlatedDrills", "NonPlatedDrills", "PlatedInternalRouts", "NonPlatedInternalRouts", _
                                            "TopSilkScreen", "TopSolderMask", "BottomSilkScreen", "BottomSolderMask", "BoardOutline"
                                            'If layer is one of these, then do not process it.
                                            Exit For

                                        Case Else

                                            'If layer is copper, then get the layer number.
                                            strLayerNumber = GetLayerNumberOf(xmnLayerDetails.InnerText, cstrLayerNames)

                                    End Select

                                Case "LayerPolarity"

                                    ' Only Negative appends; Positive and any other value add
                                    ' nothing. Numbers 3 and then 5 give the list 3, 5.
                                    If strLayerNumber <> "0" Then

                                        Select Case xmnLayerDetails.InnerText
                                            Case "Positive"
                                            Case "Negative"

                                                'Append layer numbers.

                                                If strBoardOutlineLayerNumber = "" Then
                                                    strBoardOutlineLayerNumber = strLayerNumber
                                                Else
                                                    strBoardOutlineLayerNumber = strBoardOutlineLayerNumber & ", " & strLayerNumber
                                                End If

                                        End Select

                                    End If

                                    ' Polarity is the last detail used, so the inner loop ends
                                    ' here for every layer that reaches it.
                                    Exit For

                            End Select

                        Next
                    End If
                Next
            End If

            'Only process copper layers if there are some with negative polarity.
            If strBoardOutlineLayerNumber <> "" Then

                '
                ' Get the layer number of the BoardOutline layer.
                '

                Dim strBoardOutlineLayerNumberToExport As String = GetLayerNumberOf("BoardOutline", cstrLayerNames)
                ' InsertEdgeClearance exports under the same name and then reads TempDirectory
                ' plus this name.
                Dim strBoardOutlineGeometryFile As String = "BoardOutlineGeometryFile.txt"

                WF_DFMResults("", "ExportGeometryFile, " & _
                    strBoardOutlineGeometryFile & ", " & _
                    strBoardOutlineLayerNumberToExport)

                ' The clearance properties hold a number followed by a space and a unit, e.g. 0.25
                ' mm, and only the text before the first space is kept.
                Dim strMinimumEdgeClearanceOuter As String = Me.MinimumEdgeClearance_Outer.Substring(0, Me.MinimumEdgeClearance_Outer.IndexOf(" "c))
                Dim dblMinimumEdgeClearanceOuter As Double = 0.0#
                Dim strMinimumEdgeClearanceInner As String = Me.MinimumEdgeClearance_Inner.Substring(0, Me.MinimumEdgeClearance_Inner.IndexOf(" "c))
                Dim dblMinimumEdgeClearanceInner As Double = 0.0#

                Try

                    ' Parsed with the rule set culture, so its decimal separator applies, then
                    ' converted from rule set units to VMEZ units, the opposite direction to the
                    ' margin conversion.
                    dblMinimumEdgeClearanceOuter = c2dbl(strMinimumEdgeClearanceOuter, m_DFMRuleSetCulture)
                    dblMinimumEdgeClearanceInner = c2dbl(strMinimumEdgeClearanceInner, m_DFMRuleSetCulture)

                    If strVMEZUnits <> DFMRuleSetUnits_Size Then
                        dblMinimumEdgeClearanceOuter = ConvertNumber(dblMinimumEdgeClearanceOuter, DFMRuleSetUnits_Size, strVMEZUnits)
                        dblMinimumEdgeClearanceInner = ConvertNumber(dblMinimumEdgeClearanceInner, DFMRuleSetUnits_Size, strVMEZUnits)
                    End If

                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try

            End If

        End If

    End Sub

    ''' <summary>
    ''' The layer's polarity is looked up in Identify_Layers, the outline is exported to a geometry
    ''' file, and InsertElements draws that geometry on the layer with a width of twice the minimum
    ''' clearance, e.g. a clearance of 0.010 gives 0.020.
    ''' </summary>
    Private Sub InsertEdgeClearance(ByVal strLayerName As String)

        '
        ' Add an edge clearance outline to the layer, based on the BoardOutline
        ' geometry file and the minimum edge clearance value for the layer.
        '

        'Get Layer Names and Layer Polarities

        Dim strStartsWith As String = ""


        Dim strLayerPolarity As String = ""
        Dim xmdBoardSpecs As New XmlDocument
        xmdBoardSpecs = GetXMLDocument(XMZFormName)
        Dim xmnBoardSpecs As XmlNode = XMLReportFile.GetXMLNode(xmdBoardSpecs, "DFMRules, Identify_Layers")

        ' The polarity stays empty if the node is missing or the layer is not listed, which
        ' selects the Paint branch below.
        If xmnBoardSpecs IsNot xmdBoardSpecs.DocumentElement Then
            If xmnBoardSpecs.HasChildNodes Then

                For Each xmnLayerSettings As XmlNode In xmnBoardSpecs.ChildNodes

                    If xmnLayerSettings.HasChildNodes Then
                        For Each xmnLayerDetails As XmlNode In xmnLayerSettings.ChildNodes

                            Select Case xmnLayerDetails.Name
                                Case "LayerName"
                                    ' Remembers the latest layer name so the following
                                    ' LayerPolarity child can be matched to it; Exit For leaves
                                    ' only the inner loop, and later layers are still scanned but
                                    ' match only if the name is listed again.
                                    strStartsWith = xmnLayerDetails.InnerText
                                Case "LayerPolarity"
                                    If strLayerName = strStartsWith Then
                                        strLayerPolarity = xmnLayerDetails.InnerText
                                        Exit For
                                    End If

                            End Select

                        Next
                    End If
                Next
            End If
        End If

        '
        ' Get the layer number of the BoardOutline layer.
        '

        Dim strBoardOutlineLayerNumberToExport As String = GetLayerNumberOf("BoardOutline", cstrLayerNames)
        Dim strBoardOutlineGeometryFile As String = "BoardOutlineGeometryFile.txt"

        WF_DFMResults("", "ExportGeometryFile, " & _
                    strBoardOutlineGeometryFile & ", " & _
                    strBoardOutlineLayerNumberToExport)

        Dim strMinimumEdgeClearance As String = ""

        Dim strMinimumEdgeClearanceOuter As String = Me.MinimumEdgeClearance_Outer.Substring(0, Me.MinimumEdgeClearance_Outer.IndexOf(" "c))
        Dim strMinimumEdgeClearanceInner As String = Me.MinimumEdgeClearance_Inner.Substring(0, Me.MinimumEdgeClearance_Inner.IndexOf(" "c))

        Dim dblMinimumEdgeClearance As Double = 0.0#


        ' Outer layers use MinimumEdgeClearance_Outer, and all other names, such as inner layer 2,
        ' use MinimumEdgeClearance_Inner. The name comes from txtSelectedLayer without spaces, so
        ' Top Copper arrives as TopCopper.
        Select Case strLayerName

            Case "TopCopper", "BottomCopper", "PlatedDrills", "NonPlatedDrills", "ExternalRouts", _
                "PlatedInternalRouts", "NonPlatedInternalRouts", "TopSilkScreen", "TopSolderMask", _
                "BottomSolderMask", "BottomSilkScreen"

                strMinimumEdgeClearance = strMinimumEdgeClearanceOuter

            Case Else

                strMinimumEdgeClearance = strMinimumEdgeClearanceInner

        End Select

        Try

            ' If parsing fails, a message is shown and the clearance stays 0, so the band is drawn
            ' with width 0.
            dblMinimumEdgeClearance = c2dbl(strMinimumEdgeClearance, m_DFMRuleSetCulture)

            If strVMEZUnits <> DFMRuleSetUnits_Size Then
                dblMinimumEdgeClearance = ConvertNumber(dblMinimumEdgeClearance, DFMRuleSetUnits_Size, strVMEZUnits)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        ' Written to the class field strLayerNumber, then passed to InsertElements.
        strLayerNumber = GetLayerNumberOf(strLayerName, cstrLayerNames)

        ' Positive layers get the band in Scratch mode; every other polarity, including an empty
        ' one, gets it in Paint mode.
        If strLayerPolarity = "Positive" Then

            InsertElements(TempDirectory & "\" & strBoardOutlineGeometryFile, strLayerNumber, _
                        strVMEZUnits, 2.0# * dblMinimumEdgeClearance, "Scratch")

        Else

            InsertElements(TempDirectory & "\" & strBoardOutlineGeometryFile, strLayerNumber, _
                        strVMEZUnits, 2.0# * dblMinimumEdgeClearance, "Paint")

        End If

        WF_DFMResults("Yes", "")

    End Sub

    ''' <summary>
    ''' The command strings below are built from strEmptyLayerNumber, which the GetElementCounts
    ''' reply sets in ProcessDFMResults. The outline is copied to that free layer, which is set up
    ''' with the BOL arguments, the next layer is set up with the OTH arguments, the outline copy is
    ''' turned into a polygon, and ClipToPoly receives the clearance, the outline copy, the faulty
    ''' layer and that next layer.
    ''' </summary>
    Private Sub SelectOffendingElements(ByVal strLayerNameWithErrors As String)

        WF_DFMResults("", "GetElementCounts, False, False, All")

        '
        ' Get the layer number of the BoardOutline layer.
        '

        Dim strBoardOutlineLayerNumberToExport As String = GetLayerNumberOf("BoardOutline", cstrLayerNames)

        ' Copy the board outline to the empty temp layer
        WF_DFMResults("", "CopyLayer, " & strEmptyLayerNumber & ", " & _
                    strBoardOutlineLayerNumberToExport)

        'Rename the layer.
        WF_DFMResults("", "SetLayer, 100, " & strEmptyLayerNumber & ", , BOL")

        ' Create a temp layer just for the box
        Dim intTempLayer As Integer = 0
        Dim intEmptyLayerNumber As Integer = 0
        Dim strTempLayer As String = ""

        Try
            ' If strEmptyLayerNumber is empty or not numeric, the message is shown and
            ' strTempLayer stays empty, so the commands below carry an empty layer number.
            intEmptyLayerNumber = CInt(strEmptyLayerNumber)
            intTempLayer = intEmptyLayerNumber + 1
            strTempLayer = intTempLayer.ToString

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        WF_DFMResults("", "SetLayer, 101, " & strTempLayer & ", , OTH")

        WF_DFMResults("", "SetLayerVisibility, On, " & strEmptyLayerNumber)

        WF_DFMResults("", "TracesToPolygon, " & strEmptyLayerNumber)

        ' An empty number means the layer name is not in cstrLayerNames; in that case the clip and
        ' the prompt are skipped.
        Dim strLayerNumberWithErrors As String = GetLayerNumberOf(strLayerNameWithErrors, cstrLayerNames)

        If strLayerNumberWithErrors <> "" Then

            WF_DFMResults("", "SetLayerVisibility, On, " & strTempLayer)

            Dim strLayerNameOfErrors As String = GetLayerNameOf(strLayerNumberWithErrors, cstrLayerNames)

            Dim strMinimumEdgeClearance As String = ""
            Dim astrTemp() As String

            ' Only TopCopper and BottomCopper use the outer clearance here; the value is the text
            ' before the first space, passed in rule set units without conversion.
            Select Case strLayerNameOfErrors

                Case "TopCopper", "BottomCopper"
                    'Reset to original user set value.
                    astrTemp = Me.MinimumEdgeClearance_Outer.Split(CChar(" "))
                    strMinimumEdgeClearance = astrTemp(0).Trim

                Case Else
                    'Reset to original user set value.
                    astrTemp = Me.MinimumEdgeClearance_Inner.Split(CChar(" "))
                    strMinimumEdgeClearance = astrTemp(0).Trim

            End Select

            WF_DFMResults("", "ClipToPoly, True, " & strMinimumEdgeClearance & ", " _
                        & strEmptyLayerNumber & ", " & strLayerNumberWithErrors & ", " & strTempLayer)

            WF_DFMResults("", "SetLayerVisibility, Off, " & strLayerNumberWithErrors)

            ' The message names the layer from the class field strLayerName, which
            ' PerformLabelClick set to the clicked label's layer.
            Dim vntResults As DialogResult = MessageBox.Show("One or more elements located on the " & strLayerName & " layer" & vbCrLf & _
                            "either intersect the Board Outline or are located outside of the Board Outline." & _
                            "The offending elements have been clipped and selected in " & _
                            EditorName & "." & vbCrLf & vbCrLf & "Do you want to delete the offending elements?", _
                            "Elements Found Outside Board Outline", _
                            MessageBoxButtons.YesNo, MessageBoxIcon.Error)

            Select Case vntResults

                ' Yes deletes the selection, clears the faulty layer, runs CopyLayer between the
                ' faulty layer and the second scratch layer, restores the layer's name, empties
                ' both scratch layers and reruns PerformCheck, which redraws everything and
                ' recomputes the margins.
                Case DialogResult.Yes

                    'Delete the offending elements.
                    WF_DFMResults("", "DeleteSelected")
                    WF_DFMResults("", "DeleteData, " & strLayerNumberWithErrors)
                    WF_DFMResults("", "SetLayerVisibility, On, " & strLayerNumberWithErrors)

                    WF_DFMResults("", "CopyLayer, " & strLayerNumberWithErrors & ", " & strTempLayer)
                    WF_DFMResults("", "SetLayer, " & strLayerNumberWithErrors & ", 1, " & strLayerName)

                    WF_DFMResults("", "DeleteData, " & strEmptyLayerNumber & ", " & strTempLayer)

                    'Start again...as artwork layer now has changed.
                    PerformCheck()

                ' No hides and empties both scratch layers and shows the faulty layer again,
                ' leaving its elements unchanged.
                Case DialogResult.No
                    'Delete the selection set on the temp layers.
                    WF_DFMResults("", "SetLayerVisibility, Off, " & strEmptyLayerNumber & ", " & strTempLayer)
                    WF_DFMResults("", "SetLayerVisibility, On, " & strLayerNumberWithErrors)
                    WF_DFMResults("", "DeleteData, " & strEmptyLayerNumber & ", " & strTempLayer)

            End Select

        End If

    End Sub

    ''' <summary>
    ''' Nothing is written to the form report by this step.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)

    End Sub

End Class
