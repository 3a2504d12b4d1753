' Checks whether the elements on the plated and non-plated internal rout layers lie inside the
' board outline, as one step of a DFM sequence driven through an external layout service. A run
' starts from StartDFMStep, RunDFMReview or the ReCheck button and enters PerformCheck, which
' issues requests through WF_DFMResults. The replies are handled in ProcessDFMResults, which
' stores layer names, units and per-layer bounding boxes in shared fields and uses the current
' strLayerType to decide where a dimension reply goes. CheckResults then measures each rout box
' inward from the board box, flags any negative side, and EvaluateResults sets the status, the
' navigation buttons and the layer shown. Labels built by DrawControls let the user switch between
' the two rout layers, and for a failing layer the offending elements are selected in the viewer
' using a temporary copy of the outline.
Option Strict On
Option Explicit On
Option Infer On

Imports System.Collections.ObjectModel
Imports WebComm.FileTransfer

''' <summary>
''' Keeps all working state in fields, because each request issued through WF_DFMResults has its
''' reply handled separately in ProcessDFMResults, which stores what it reads for later steps.
''' </summary>
Public Class CMST_Rout_Data_To_Board_Outline   '3-14-13

    Dim strSelectedSpec As String = ""
    ''' <summary>
    ''' Set once the button handlers have been attached, so a repeated load of the control does not
    ''' attach them again and run each click twice.
    ''' </summary>
    Dim blnMeLoadedAlready As Boolean = False

    ''' <summary>
    ''' Layer names from the GetF10LayerNames reply. GetLayerNumberOf looks up the board-outline and
    ''' rout layer numbers in this list, so it must be filled before any dimension or layer request
    ''' is built.
    ''' </summary>
    Private cstrLayerNames As New Collection(Of String)
    ''' <summary>
    ''' Layer number one past the number parsed from the GetElementCounts reply, used as a scratch
    ''' layer for the copied board outline in SelectElementsOutsideOutline.
    ''' </summary>
    Private strEmptyLayerNumber As String = ""

    ''' <summary>
    ''' Bounding box of the board outline, parsed by DetermineCoordinates from the single
    ''' GetDimensions line for that layer. LL is the lower-left corner and UR the upper-right.
    ''' </summary>
    Private dblBoard_URx As Double = 0.0
    Private dblBoard_LLx As Double = 0.0
    Private dblBoard_URy As Double = 0.0
    Private dblBoard_LLy As Double = 0.0

    ''' <summary>
    ''' Bounding box of the rout layer parsed most recently; CheckResults reloads it from each row
    ''' of cstrDimensionResults before computing that row's margins.
    ''' </summary>
    Private dblRout_URx As Double = 0.0
    Private dblRout_LLx As Double = 0.0
    Private dblRout_URy As Double = 0.0
    Private dblRout_LLy As Double = 0.0

    ''' <summary>
    ''' Distance from each side of the rout box in to the matching board side, in the rule-set size
    ''' units. A negative value means the routs reach past that side of the board.
    ''' </summary>
    Private dblDeltaLeft As Double = 0.0
    Private dblDeltaRight As Double = 0.0
    Private dblDeltaTop As Double = 0.0
    Private dblDeltaBottom As Double = 0.0

    Private strRoutLayerNumber As String = ""
    Private strRoutLayerName As String = ""
    ''' <summary>
    ''' Names the layer that the pending GetDimensions reply belongs to. ProcessDFMResults reads it
    ''' to choose board or rout coordinates, so it must be set before each request.
    ''' </summary>
    Private strLayerType As String = ""

    ''' <summary>
    ''' Per-side result for the plated rout layer: 0 when the margin is zero or positive and 1 when
    ''' it is negative. The value is used directly as the status image index.
    ''' </summary>
    Private intPlatedRouts_MarginLeft As Integer = 0
    Private intPlatedRouts_MarginRight As Integer = 0
    Private intPlatedRouts_MarginTop As Integer = 0
    Private intPlatedRouts_MarginBottom As Integer = 0

    ''' <summary>
    ''' The same 0/1 per-side results for the non-plated rout layer.
    ''' </summary>
    Private intNonPlatedRouts_MarginLeft As Integer = 0
    Private intNonPlatedRouts_MarginRight As Integer = 0
    Private intNonPlatedRouts_MarginTop As Integer = 0
    Private intNonPlatedRouts_MarginBottom As Integer = 0

    ''' <summary>
    ''' One row per rout layer measured, in the form 'type | URx | URy | LLx | LLy'.
    ''' DetermineCoordinates adds the rows and CheckResults reads them.
    ''' </summary>
    Private cstrDimensionResults As New Collection(Of String)
    ''' <summary>
    ''' One row per rout layer, in the form 'type | left | right | top | bottom | units'.
    ''' CheckResults builds the rows and DisplayValuesAssociatedWithLabel shows them.
    ''' </summary>
    Private cstrMarginValues As New Collection(Of String)
    ''' <summary>
    ''' Drill and rout spec lines in the form 'Key=Value', such as
    ''' 'ContainsPlatedInternalRouts=True'.
    ''' </summary>
    Private cstrDrillRoutSpecs As New Collection(Of String)

    Private blnContainsPlatedThroughHoles As Boolean = True
    Private blnContainsNonPlatedThroughHoles As Boolean = False
    ''' <summary>
    ''' Whether the spec list reports each kind of internal rout layer. ControlShouldBeSkipped sets
    ''' these and PerformCheck reads them to choose which layers to measure.
    ''' </summary>
    Private blnContainsPlatedInternalRouts As Boolean = False
    Private blnContainsNonPlatedInternalRouts As Boolean = False

    ''' <summary>
    ''' Raw lines from the most recent GetDimensions reply; DetermineCoordinates expects exactly
    ''' one.
    ''' </summary>
    Private cstrDimensions As New Collection(Of String)


    ''' <summary>
    ''' This function adds the various event handlers for buttons, comboboxes, etc., on the user control.
    ''' </summary>
    '''
    ''' <history>
    ''' 03/14/2013    Add header.
    ''' </history>

    Private Sub AddEventHandlers()
        ' Both buttons share one handler that dispatches on the button's Name, so a button renamed
        ' in the designer would no longer reach its case.
        AddHandler btnReCheck.Click, AddressOf btnButton_Click
        AddHandler btnHelpMe.Click, AddressOf btnButton_Click
    End Sub

    ''' <summary>
    ''' This function serves as the redirector for the
    ''' common button related events.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="ea"></param>
    '''
    ''' <history>
    ''' 03/14/2013    Add header.
    ''' </history>

    Private Sub btnButton_Click(ByVal sender As Object, ea As EventArgs)
        ' The cast assumes that only Button controls are wired to this handler, which is how
        ' AddEventHandlers attaches it.
        Dim btn As Button = DirectCast(sender, Button)
        Dim strName As String = btn.Name
        ' Only ReCheck has an action; Help and any other name fall through with nothing done.
        Select Case strName
			Case "btnReCheck"
                PerformCheck()
			Case "btnHelpMe"
            Case Else
				Exit Sub  'Simply leave if event is unknown.
        End Select
    End Sub

    ''' <summary>
    ''' This method returns a boolean value to
    ''' indicate whether or not the control
    ''' should be skipped.
    ''' </summary>
    ''' <returns></returns>
    '''
    ''' <history>
    ''' 03/14/2013    Add header.
    ''' </history>
    '''

    Public Overrides Function ControlShouldBeSkipped() As Boolean

        ' The list is fetched again on every call, so a changed spec is picked up each time the
        ' step is considered.
        If cstrDrillRoutSpecs.Count <> 0 Then cstrDrillRoutSpecs.Clear()

        'Retrieve these for use throughout the code for this step.

        cstrDrillRoutSpecs = GetDrillRoutSpecs()

        ' Each line is split at '=' into key and value. Keys other than the two internal-rout keys
        ' are ignored, and a key that is absent leaves its flag at the value from the previous
        ' call.
        For Each strNext In cstrDrillRoutSpecs
            astrNextParts = strNext.Split(New Char() {CChar("=")})
            Select Case astrNextParts(0).Trim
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
            End Select
        Next

        ' The step applies only when at least one internal rout layer exists. For example,
        ' 'ContainsPlatedInternalRouts=False' with 'ContainsNonPlatedInternalRouts=True' gives
        ' False, so the step runs.
        If blnContainsPlatedInternalRouts = False And blnContainsNonPlatedInternalRouts = False Then
            blnControlShouldBeSkipped = True
        Else
            blnControlShouldBeSkipped = False
        End If

        Return blnControlShouldBeSkipped
    End Function
   
    ''' <summary>
    ''' Standard place holder that is used for those controls that do not yet
    ''' have their full development cycle completed.
    ''' </summary>
    '''
    ''' <history>
    ''' 03/14/2013    Add header.
    ''' </history>

    Private Sub CMST_Rout_Data_To_Board_Outline_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

	End Sub

    ''' <summary>
    ''' This routine must be called so that the user control loads properly into the form panel.
    ''' </summary>
    ''' <param name="strControlText"></param>
    '''
    ''' <history>
    ''' 03/14/2013    Add header.
    ''' </history>

    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        ' Handlers are attached only on the first call, because this routine may run more than
        ' once as the control is placed in the form panel.
        If blnMeLoadedAlready = False Then
            AddEventHandlers()
            blnMeLoadedAlready = True
        End If

        ' While this step is shown, the host's Back button is enabled and its Float button
        ' disabled.
        SetEZPCBQuoteProperty("BackButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")
    End Sub

    ''' <summary>
    ''' Starts the DFM process, including setting a few common properties,
    ''' as well as actually calling this step from the auto or manual modes.
    ''' </summary>
    ''' <param name="strAutoOrManual"></param>
    ''' <param name="strStopAfter"></param>
    ''' <param name="strDFMTitle"></param>
    '''
    ''' <history>
    ''' 03/14/2013    Add header.
    ''' </history>

    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)
        ' EvaluateResults reads these shared settings to decide whether to advance automatically
        ' after a passing check.
        AutoOrManual = strAutoOrManual
        StopAfter = strStopAfter
        DFMTitle = strDFMTitle

        PerformCheck()
    End Sub

    ''' <summary>
    ''' This method performs the actual check itself.
    ''' </summary>
    '''
    ''' <history>
    ''' 03/14/2013    Add header.
    ''' </history>

    Private Sub PerformCheck()

        ' Layer names and units are requested first. The later GetLayerNumberOf lookups and the
        ' unit conversion in CheckResults depend on the values ProcessDFMResults stores from these
        ' replies.
        WF_DFMResults("", "GetF10LayerNames")
        WF_DFMResults("", "GetUnits")

        ' Rebuilds the layer-type and status labels so that the names CheckResults and the display
        ' code search for exist.
        DrawControls()

        'Get the (default) dimensions on the Board Outline layer to compute the margins for
        'PlatedInternalRouts and NonPlatedInternalRouts later on in this method

        strLayerType = "BoardOutline"

        ' The outline's layer number is looked up in the list filled from the GetF10LayerNames
        ' reply.
        Dim strBoardOutlineLayerNumber As String = GetLayerNumberOf("BoardOutline", cstrLayerNames)

        ' The reply is stored as the board box because strLayerType was set to BoardOutline just
        ' before the request.
        WF_DFMResults("", "GetDimensions, " & strBoardOutlineLayerNumber & ", All, Centerline, False")

        'Get the dimensions on the internal rout layers.  Note that you can only have one Pth type and one Npth type internal rout layer.  Therefore
        'the two cases are treated separately below.

        If cstrDimensionResults.Count <> 0 Then cstrDimensionResults.Clear()
        ' Both result lists are emptied before the rout layers are measured, so a ReCheck does not
        ' keep rows from the previous run.
        If cstrMarginValues.Count <> 0 Then cstrMarginValues.Clear()

        Dim strLayerNumber As String = ""

        ' Each rout layer that is present is measured in turn, with strLayerType set first so its
        ' reply is stored as a row of that type. With both layers present, the plated row comes
        ' first in cstrDimensionResults.
        If blnContainsPlatedInternalRouts = True Then
            strLayerType = "PlatedInternalRouts"
            strLayerNumber = GetLayerNumberOf("PlatedInternalRouts", cstrLayerNames)
            WF_DFMResults("", "GetDimensions, " & strLayerNumber & " , All, Full, False")
        End If

        If blnContainsNonPlatedInternalRouts = True Then
            strLayerType = "NonPlatedInternalRouts"
            strLayerNumber = GetLayerNumberOf("NonPlatedInternalRouts", cstrLayerNames)
            WF_DFMResults("", "GetDimensions, " & strLayerNumber & " , All, Full, False")
        End If

        ' Runs only after all dimension replies have been stored, since CheckResults reads the
        ' board box together with every rout row.
        EvaluateResults()

        WF_DFMResults("Yes", "")
    End Sub

    ''' <summary>
    ''' This method serves as the centerpoint of the step for handling the results
    ''' returned by the VisualMasterEZQuote service.  It is responsible for
    ''' redirecting to the appropriate location for any given result returned,
    ''' in order to process the returned information.
    ''' </summary>
    ''' <param name="Status"></param>
    ''' <param name="DoDFM_EventArgument"></param>
    ''' <param name="strReturnedFromVMEZQ"></param>
    '''
    ''' <history>
    ''' 03/14/2013    Add header.
    ''' </history>

    Public Overrides Sub ProcessDFMResults(ByVal Status As String,
                                           ByVal DoDFM_EventArgument As String,
                                           ByVal strReturnedFromVMEZQ As String)

        Dim strFunction As String = ""
        Dim strParameters As String = ""

        ' The request string is split at commas and only the first token chooses the handler. For
        ' 'GetDimensions, 5 , All, Full, False', strFunction is 'GetDimensions' and strParameters
        ' is '5'.
        If DoDFM_EventArgument.IndexOf(",") <> -1 Then
            Dim astrParts() As String

            astrParts = DoDFM_EventArgument.Split(New Char() {CChar(",")})
            strFunction = astrParts(0).Trim
            strParameters = astrParts(1).Trim
        Else
            strFunction = DoDFM_EventArgument
        End If

        Select Case strFunction
            Case "GetF10LayerNames"
                If cstrLayerNames.Count <> 0 Then cstrLayerNames.Clear()
                ' The layer-name list is replaced wholesale by the reply's lines.
                cstrLayerNames = ReadDFMResultsFile(strReturnedFromVMEZQ)

			Case "GetUnits"
                Dim cstrSystemUnits As New Collection(Of String)
                cstrSystemUnits = ReadDFMResultsFile(strReturnedFromVMEZQ)
                ' Only the first reply line is used. 'inch' is shortened to 'in' and other unit
                ' names are kept as given, which is what CheckResults compares with the rule-set
                ' size units.
                strVMEZUnits = cstrSystemUnits(0).Trim

                Select Case strVMEZUnits
                    Case "inch"
                        strVMEZUnits = "in"
                    Case Else
                        'No other action needed.
                End Select

			Case "GetDimensions"

                If cstrDimensions.Count <> 0 Then cstrDimensions.Clear()

                cstrDimensions = ReadDFMResultsFile(strReturnedFromVMEZQ)

                ' The layer type chosen in PerformCheck decides whether the single reply line
                ' fills the board or the rout coordinates. Any other value leaves both untouched.
                Select Case strLayerType
                    Case "PlatedInternalRouts", "NonPlatedInternalRouts"
                        DetermineCoordinates("Rout")
                    Case "BoardOutline"
                        DetermineCoordinates("Board")
                End Select

			' SelectElementsOutsideOutline requests this reply to find a free layer number.
			Case "GetElementCounts"
                Dim cstrElementCounts As New Collection(Of String)
                cstrElementCounts = ReadDFMResultsFile(strReturnedFromVMEZQ)

                If cstrElementCounts.Count <> 0 Then
                    ' Only the last line is read. The text before its first colon is trimmed, its
                    ' first character is dropped, and the rest is parsed and increased by one. For
                    ' a last line starting 'L12:' this gives 12, so strEmptyLayerNumber becomes
                    ' '13'.
                    strNext = cstrElementCounts(cstrElementCounts.Count - 1)
                    astrNextParts = strNext.Split(New Char() {CChar(":")})

                    strParameters = astrNextParts(0).Trim.Substring(1)

                    Try
                        ' A non-numeric remainder shows the parse error and leaves
                        ' strEmptyLayerNumber at its previous value.
                        strEmptyLayerNumber = (CInt(strParameters) + 1).ToString

                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try

                End If
                WF_DFMResults("Yes", "")
		End Select
    End Sub

    ''' <summary>
    ''' This method evaluates the results within this user control, and then displays
    ''' the appropriate results in the step, also populating data for the rest of
    ''' the application as needed by this control.
    ''' </summary>
    '''
    ''' <history>
    ''' 03/14/2013    Add header.
    ''' </history>
    '''
    Private Sub EvaluateResults()
        ' CheckResults also fills the margin flags and cstrMarginValues that the display below
        ' reads, so it must run first.
        DFMStatus = CheckResults()
        ' On a pass, the plated-routs view is shown and Next is enabled. In Auto mode the host
        ' advances unless this step is the one named to stop after.
        If DFMStatus = "OK" Then
            DisplayValuesAssociatedWithLabel("lblPlatedRouts")
            SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")

            If AutoOrManual = "Auto" Then
                If StopAfter <> DFMTitle Then
                    SetEZPCBQuoteProperty("Advance", "True")
                End If
            End If
        Else
            SetEZPCBQuoteProperty("NextButtonStatus", "Disabled")
            SetEZPCBQuoteProperty("Advance", "False")

            ' On a failure, the first layer type with any failed side is shown: plated if any
            ' plated flag is set, otherwise non-plated. If neither layer has a flag set, nothing
            ' is displayed.
            If intPlatedRouts_MarginLeft = 0 And intPlatedRouts_MarginRight = 0 And intPlatedRouts_MarginTop = 0 And intPlatedRouts_MarginBottom = 0 Then
                If intNonPlatedRouts_MarginLeft = 0 And intNonPlatedRouts_MarginRight = 0 And intNonPlatedRouts_MarginTop = 0 And intNonPlatedRouts_MarginBottom = 0 Then
                Else
                    DisplayValuesAssociatedWithLabel("lblNonPlatedRouts")
                End If
            Else
                DisplayValuesAssociatedWithLabel("lblPlatedRouts")
            End If
        End If
    End Sub

    ''' <summary>
    ''' This method displays the appropriate values associated
    ''' with the selected program type.
    ''' </summary>
    ''' <param name="strLabelNameWeWant"></param>
    '''
    ''' <history>
    ''' 03/14/2013    Add header.
    ''' </history>
    '''
    ''' <hint>
    ''' This method is called for three scenarios:
    ''' 
    '''        1. As each label is created when the Program Type area is drawn.
    '''        2. When a user clicks on one of the presented programs in the Program Type area.
    '''        3. When the step is rechecked and an error was generated for a program that is not shown
    '''           when the step loads and therefore must be set.
    ''' 
    ''' It does three things in each scenario:
    ''' 
    '''     1. Show the proper box in the user control as selected.
    '''     2. Show the proper information associated with the box that is selected.
    '''     3. Construct and save any additional information that is needed later in the DFM process, such as
    '''        drawing and displaying layers and elements.
    ''' </hint>

    Private Sub DisplayValuesAssociatedWithLabel(ByVal strLabelNameWeWant As String)

        Dim ctlAny As Control = Nothing
        Dim lbl As Label = Nothing
        ' Every label in the group is checked, so only the requested layer-type label gets the
        ' highlight colors and the other one returns to its own color. Status labels match neither
        ' case and keep their colors.
        For Each ctlAny In grpLayerType.Controls
            If ctlAny.GetType.Name = "Label" Then
                lbl = DirectCast(ctlAny, Label)
                Select Case lbl.Name
                    Case "lblPlatedRouts"
                        If lbl.Name = strLabelNameWeWant Then
                            lbl.BackColor = SystemColors.Highlight       'Color used when it is selected.
                            lbl.ForeColor = SystemColors.HighlightText   'Color used when it is selected.
                        Else
                            lbl.BackColor = System.Drawing.Color.PaleTurquoise
                            lbl.ForeColor = System.Drawing.Color.Black
                        End If

                    Case "lblNonPlatedRouts"
                        If lbl.Name = strLabelNameWeWant Then
                            lbl.BackColor = SystemColors.Highlight       'Color used when it is selected.
                            lbl.ForeColor = SystemColors.HighlightText   'Color used when it is selected.
                        Else
                            lbl.BackColor = System.Drawing.Color.PaleGoldenrod
                            lbl.ForeColor = System.Drawing.Color.Black
                        End If
                End Select
            End If
        Next

        Dim strThicknessSmall As String = ""
        Dim strBoardOutlineLayerNumber As String = ""

        Select Case strLabelNameWeWant
            Case "lblPlatedRouts"
                txtSelectedLayer.Text = "Plated Routs"

                ' Only the cstrMarginValues row for the chosen type is shown: fields 1 to 4 are
                ' the left, right, top and bottom margins and field 5 is the units. A row
                ' 'PlatedInternalRouts | 0.135 | 0.143 | 0.323 | 0.126 | in' gives txtLeft '0.135
                ' in'.
                If cstrMarginValues.Count <> 0 Then
                    For Each strNext In cstrMarginValues
                        astrNextParts = strNext.Split(New Char() {CChar("|")})
                        If astrNextParts(0).Trim = "PlatedInternalRouts" Then
                            strThicknessSmall = astrNextParts(5).Trim

                            txtLeft.Text = astrNextParts(1).Trim & " " & strThicknessSmall
                            txtRight.Text = astrNextParts(2).Trim & " " & strThicknessSmall
                            txtTop.Text = astrNextParts(3).Trim & " " & strThicknessSmall
                            txtBottom.Text = astrNextParts(4).Trim & " " & strThicknessSmall

                            ' The 0/1 margin flags from CheckResults pick the per-side status
                            ' image.
                            lblStatusLeft.ImageIndex = intPlatedRouts_MarginLeft
                            lblStatusRight.ImageIndex = intPlatedRouts_MarginRight
                            lblStatusTop.ImageIndex = intPlatedRouts_MarginTop
                            lblStatusBottom.ImageIndex = intPlatedRouts_MarginBottom

                            strBoardOutlineLayerNumber = GetLayerNumberOf("BoardOutline", cstrLayerNames)
                            strRoutLayerNumber = GetLayerNumberOf("PlatedInternalRouts", cstrLayerNames)
                            ' Only the board outline and this rout layer stay visible, and the
                            ' rout layer becomes active, so the selection made next is seen on
                            ' that layer.
                            WF_DFMResults("", "SetLayerVisibility, Only, " & strBoardOutlineLayerNumber & ", " & strRoutLayerNumber)
                            WF_DFMResults("", "SetActiveLayer, " & strRoutLayerNumber)
                            ' Offending elements are selected only when at least one side failed;
                            ' a passing layer is displayed without the extra requests.
                            If intPlatedRouts_MarginLeft <> 0 OrElse
                                intPlatedRouts_MarginRight <> 0 OrElse
                                intPlatedRouts_MarginTop <> 0 OrElse
                                intPlatedRouts_MarginBottom <> 0 Then
                                SelectElementsOutsideOutline("PlatedInternalRouts")
                            End If
                        End If
                    Next
                End If

				Exit Sub

			Case "lblNonPlatedRouts"
                ' Same as the plated case, using the non-plated row, flags and layer.
                txtSelectedLayer.Text = "NonPlated Routs"

                If cstrMarginValues.Count <> 0 Then
                    For Each strNext In cstrMarginValues
                        astrNextParts = strNext.Split(New Char() {CChar("|")})

                        If astrNextParts(0).Trim = "NonPlatedInternalRouts" Then
                            strThicknessSmall = astrNextParts(5).Trim

                            txtLeft.Text = astrNextParts(1).Trim & " " & strThicknessSmall
                            txtRight.Text = astrNextParts(2).Trim & " " & strThicknessSmall
                            txtTop.Text = astrNextParts(3).Trim & " " & strThicknessSmall
                            txtBottom.Text = astrNextParts(4).Trim & " " & strThicknessSmall

                            lblStatusLeft.ImageIndex = intNonPlatedRouts_MarginLeft
                            lblStatusRight.ImageIndex = intNonPlatedRouts_MarginRight
                            lblStatusTop.ImageIndex = intNonPlatedRouts_MarginTop
                            lblStatusBottom.ImageIndex = intNonPlatedRouts_MarginBottom

                            strBoardOutlineLayerNumber = GetLayerNumberOf("BoardOutline", cstrLayerNames)
                            strRoutLayerNumber = GetLayerNumberOf("NonPlatedInternalRouts", cstrLayerNames)
                            WF_DFMResults("", "SetLayerVisibility, Only, " & strBoardOutlineLayerNumber & ", " & strRoutLayerNumber)
                            WF_DFMResults("", "SetActiveLayer, " & strRoutLayerNumber)
                            If intNonPlatedRouts_MarginLeft <> 0 OrElse
                                intNonPlatedRouts_MarginRight <> 0 OrElse
                                intNonPlatedRouts_MarginTop <> 0 OrElse
                                intNonPlatedRouts_MarginBottom <> 0 Then
                                SelectElementsOutsideOutline("NonPlatedInternalRouts")
                            End If
                        End If
                    Next
                End If
		End Select
    End Sub

    ''' <summary>
    ''' This method draws the controls used to display the program type buttons
    ''' on the UI, based on the drill and rout specifications.
    ''' </summary>
    '''
    ''' <history>
    ''' 03/14/2013    Add header.
    '''</history>
    ''' 
    Public Sub DrawControls()

        ' Reads the same spec list as ControlShouldBeSkipped and adds one display label for each
        ' internal rout type reported True, in spec order.
        Dim cstrProgramTypes As New Collection(Of String)
        cstrProgramTypes = GetDrillRoutSpecs()

        If cstrProgramTypes.Count <> 0 Then

            Dim cstrTypes As New Collection(Of String)

            For Each strNext In cstrProgramTypes
                astrNextParts = strNext.Split(New Char() {CChar("=")})
                Select Case astrNextParts(0).Trim
                    Case "ContainsPlatedInternalRouts"
                        If astrNextParts(1).Trim = "True" Then
                            cstrTypes.Add("Plated Routs")
                            blnContainsPlatedThroughHoles = True
                        Else
                            blnContainsPlatedThroughHoles = False
                        End If

                    Case "ContainsNonPlatedInternalRouts"
                        If astrNextParts(1).Trim = "True" Then
                            cstrTypes.Add("Non Plated Routs")
                            blnContainsNonPlatedThroughHoles = True
                        Else
                            blnContainsNonPlatedThroughHoles = False
                        End If

                    Case "ContainsPlatedThroughHoles", "ContainsNonPlatedThroughHoles"
                        'These are ignored by this User Control.

                    Case Else
                        ' Any key outside the four known ones shows an error dialog for that line,
                        ' and drawing continues with the remaining lines.
                        MessageBox.Show("Additional cases need to be handled in " & _
                                        "CMST_Only_NC_Tools; DrawControls;", "Alert to programmer!", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Error)
                End Select
            Next

            ' Existing labels are removed first, so a redraw on ReCheck does not stack duplicate
            ' controls.
            If grpLayerType.Controls.Count <> 0 Then grpLayerType.Controls.Clear()

            ' The type list is empty when the spec list has entries but none reports an internal
            ' rout layer as True.
            If cstrTypes.Count <> 0 Then

                For intLoop = 0 To cstrTypes.Count - 1
                    strNext = cstrTypes(intLoop)

                    Dim lblheight As Integer = 22
                    Dim lblwidth As Integer = 110
                    Dim lblleft As Integer = 7
                    Dim lbltopbase As Integer = 23
                    Dim lbltopoffset As Integer = 25

                    Dim lbl As New System.Windows.Forms.Label()
                    ' The label name is 'lbl' plus the text with its spaces removed, so 'Non
                    ' Plated Routs' becomes 'lblNonPlatedRouts'. DisplayValuesAssociatedWithLabel
                    ' and the click handler rely on these exact names.
                    lbl.Name = "l" & "b" & "l" & strNext.Replace(" ", "")
                    lbl.Parent = Me.grpLayerType
                    lbl.Left = lblleft
                    lbl.Height = lblheight
                    lbl.Width = lblwidth
                    ' Rows are stacked 25 pixels apart from a top of 23, so the second label sits
                    ' at 48.
                    lbl.Top = lbltopbase + intLoop * lbltopoffset
                    lbl.ForeColor = SystemColors.ControlText
                    Select Case lbl.Name
                        Case "lblPlatedRouts"
                            lbl.BackColor = System.Drawing.Color.PaleGoldenrod

                        Case "lblNonPlatedRouts"
                            lbl.BackColor = System.Drawing.Color.PaleTurquoise

                        Case Else
                            MessageBox.Show("Additional cases need to be handled in " & _
                                            "CMST_Dirll_Data_To_Board_Outline; DrawControls;", "Alert to programmer!", _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Error)
                    End Select
                    lbl.Text = strNext
                    lbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
                    ' Clicking a layer-type label shows that layer's margins through
                    ' lblLabel_Click.
                    AddHandler lbl.Click, AddressOf lblLabel_Click

                    Dim lblStatus As New System.Windows.Forms.Label()
                    ' The companion status label is named 'lblStatus' plus the same suffix, such
                    ' as 'lblStatusPlatedRouts'; CheckResults searches for that name to set its
                    ' image.
                    lblStatus.Name = "l" & "b" & "l" & "S" & "t" & "a" & "t" & "u" & "s" & strNext.Replace(" ", "")
                    lblStatus.Parent = Me.grpLayerType
                    ' The status label sits 5 pixels to the right of its label, at 7 + 110 + 5 =
                    ' 122.
                    lblStatus.Left = lbl.Left + lbl.Width + 5
                    lblStatus.Width = 22
                    lblStatus.Height = 22
                    lblStatus.Top = lbl.Top

                    lblStatus.BackColor = SystemColors.ControlDark
                    lblStatus.ImageList = imglstDrillDataToBoardOutline
                    ' Image 0 is the starting state; CheckResults switches it to 1 when the layer
                    ' fails.
                    lblStatus.ImageIndex = 0
                    lblStatus.Text = ""

                Next
            Else
                MessageBox.Show("Could not retrieve the drill and rout details.  This is a fatal error.  Please contact TeldeVan Technical Support.", "Fatal Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
    End Sub
    Private Sub lblLabel_Click(ByVal sender As Object, ByVal ea As EventArgs)
        ' Passes the clicked label's name on, so the click handler works only for labels whose
        ' names DrawControls built.
        Dim lbl As Label = DirectCast(sender, Label)
        DisplayValuesAssociatedWithLabel(lbl.Name)
    End Sub

    ''' <summary>
    ''' Parses the single reply line by comma: field 1 is LLx, 2 is LLy, 3 is URx and 4 is URy. For
    ''' the sample line 'BoardOutline,3.165,2.574,6.543,10.323,...' the board box runs from LL
    ''' (3.165, 2.574) to UR (6.543, 10.323).
    ''' </summary>
    Private Sub DetermineCoordinates(ByVal strBoardOrRout As String)

        'A line looks like this: BoardOutline,3.165,2.574,6.543,10.323,0.000,All,Centerline
        'Example - Rout - 8.699, 1.969, 14.48, 10.315


        'The primary layers and the elements on them should exist, so we'll
        'use them to determine location.

        If cstrDimensions.Count <> 1 Then

            ' Any count other than one shows a message and leaves all coordinates and result rows
            ' unchanged, so the later check uses whatever values were stored before.
            MessageBox.Show(cstrDimensions.Count.ToString & " line(s) found in response to ""GetDimensions""." & vbCrLf & vbCrLf & "Only one line expected.", "Unexpected Line Count", MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)

		Else    'Exactly one line is found.

            Dim astrNextParts() As String = cstrDimensions(0).Split(New Char() {CChar(",")})

            If strBoardOrRout = "Board" Then

                ' Each field is parsed with US culture in its own Try, so a bad value is reported
                ' and only that coordinate keeps its previous value.
                Try
                    dblBoard_URx = c2dbl(astrNextParts(3).Trim, ciUS)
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

            Else
                Try
                    dblRout_URx = c2dbl(astrNextParts(3).Trim, ciUS)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try

                Try
                    dblRout_LLx = c2dbl(astrNextParts(1).Trim, ciUS)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try

                Try
                    dblRout_URy = c2dbl(astrNextParts(4).Trim, ciUS)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try

                Try
                    dblRout_LLy = c2dbl(astrNextParts(2).Trim, ciUS)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            End If

            ' The rout box is written back as text with three to six decimals, so 14.48 becomes
            ' '14.480' and 8.699 stays '8.699'. For a board reply, the layer type matches neither
            ' case below and no row is added.
            Dim strRoutURx As String = dblRout_URx.ToString("#####0.000###", ciUS)
            Dim strRoutURy As String = dblRout_URy.ToString("#####0.000###", ciUS)
            Dim strRoutLLx As String = dblRout_LLx.ToString("#####0.000###", ciUS)
            Dim strRoutLLy As String = dblRout_LLy.ToString("#####0.000###", ciUS)

            Select Case strLayerType
                Case "PlatedInternalRouts"
                    ' The row order is URx, URy, LLx, LLy, unlike the reply's LLx, LLy, URx, URy;
                    ' CheckResults reads the fields in this row order.
                    cstrDimensionResults.Add("PlatedInternalRouts | " & strRoutURx & " | " & strRoutURy & " | " & strRoutLLx & " | " & strRoutLLy)

                Case "NonPlatedInternalRouts"
                    cstrDimensionResults.Add("NonPlatedInternalRouts | " & strRoutURx & " | " & strRoutURy & " | " & strRoutLLx & " | " & strRoutLLy)

            End Select
        End If
    End Sub

    ''' <summary>
    ''' Returns 'OK' unless some rout side extends past the board. A stored row that cannot be
    ''' parsed returns 'Error' at once.
    ''' </summary>
    Private Function CheckResults() As String
        'Check Results
        Dim strCheckResults As String = "OK"

        ' All flags are cleared first, so sides that failed on an earlier run do not stay marked.
        intPlatedRouts_MarginLeft = 0
        intPlatedRouts_MarginRight = 0
        intPlatedRouts_MarginTop = 0
        intPlatedRouts_MarginBottom = 0

        intNonPlatedRouts_MarginLeft = 0
        intNonPlatedRouts_MarginRight = 0
        intNonPlatedRouts_MarginTop = 0
        intNonPlatedRouts_MarginBottom = 0

        'cstrDimensionResults contains for each rout type, from left to right: layer type, URx, URy, LLx, LLy.

        'cstrMarginValues contains, for each rout type, from left to right: layer type, left margin, right margin, top margin, bottom margin, units.

        For Each strNext In cstrDimensionResults
            Try
                ' Splitting at '|' yields the type and the four coordinates; Trim removes the
                ' spaces around each separator.
                astrNextParts = strNext.Split(New Char() {CChar("|")})
                strLayerType = astrNextParts(0).Trim

                dblRout_URx = c2dbl(astrNextParts(1).Trim, ciUS)     '3-5-13
                dblRout_URy = c2dbl(astrNextParts(2).Trim, ciUS)     '3-5-13
                dblRout_LLx = c2dbl(astrNextParts(3).Trim, ciUS)     '3-5-13
                dblRout_LLy = c2dbl(astrNextParts(4).Trim, ciUS)     '3-5-13
            Catch ex As Exception
                MessageBox.Show(ex.Message)
                Return "Error"
            End Try


            'The delta computation take into account the orientation of positive and negative values in ViewMasterEffects, and so
            'is not a straightforward subtraction of board coordinates from rout coordinates.
            dblDeltaLeft = dblRout_LLx - dblBoard_LLx
            ' Each margin is measured inward from the board side. Left and bottom subtract board
            ' LL from rout LL, and right and top subtract rout UR from board UR. With board LL
            ' (3.165, 2.574) and UR (6.543, 10.323), and rout LL (3.300, 2.700) and UR (6.400,
            ' 10.000), the margins are left 0.135, bottom 0.126, right 0.143 and top 0.323. A rout
            ' LLx of 3.100 would give left -0.065.
            If strVMEZUnits <> DFMRuleSetUnits_Size Then
                ' The difference is converted only when the service units differ from the rule-set
                ' size units, and the conversion is applied to the margin rather than to each
                ' coordinate.
                dblDeltaLeft = ConvertNumber(dblDeltaLeft, strVMEZUnits, DFMRuleSetUnits_Size)
            End If

            dblDeltaRight = dblBoard_URx - dblRout_URx
            If strVMEZUnits <> DFMRuleSetUnits_Size Then
                dblDeltaRight = ConvertNumber(dblDeltaRight, strVMEZUnits, DFMRuleSetUnits_Size)
            End If

            dblDeltaTop = dblBoard_URy - dblRout_URy
            If strVMEZUnits <> DFMRuleSetUnits_Size Then
                dblDeltaTop = ConvertNumber(dblDeltaTop, strVMEZUnits, DFMRuleSetUnits_Size)
            End If

            dblDeltaBottom = dblRout_LLy - dblBoard_LLy
            If strVMEZUnits <> DFMRuleSetUnits_Size Then
                dblDeltaBottom = ConvertNumber(dblDeltaBottom, strVMEZUnits, DFMRuleSetUnits_Size)
            End If

            Dim strDeltaLeft As String = ""
            Dim strDeltaRight As String = ""
            Dim strDeltaTop As String = ""
            Dim strDeltaBottom As String = ""

            ' Margins are formatted in the rule-set culture with three or four decimals, so 0.1234
            ' stays '0.1234' and 0.135 becomes '0.135'.
            strDeltaLeft = dblDeltaLeft.ToString("#####0.000#", m_DFMRuleSetCulture)
            strDeltaRight = dblDeltaRight.ToString("#####0.000#", m_DFMRuleSetCulture)
            strDeltaTop = dblDeltaTop.ToString("#####0.000#", m_DFMRuleSetCulture)
            strDeltaBottom = dblDeltaBottom.ToString("#####0.000#", m_DFMRuleSetCulture)

            ' The row is appended before the sign tests, so every parsed layer has display values
            ' whether it passes or fails.
            cstrMarginValues.Add(strLayerType & " | " & strDeltaLeft & " | " & strDeltaRight & " | " & strDeltaTop & " | " & strDeltaBottom & " | " & DFMRuleSetUnits_Size)

            Select Case strLayerType

                Case "PlatedInternalRouts"
                    ' Any negative side marks the whole result as 'Error' and sets that side's
                    ' flag to 1; a margin of exactly zero passes.
                    If dblDeltaLeft < 0 Then
                        strCheckResults = "Error"
                        intPlatedRouts_MarginLeft = 1
                    End If

                    If dblDeltaRight < 0 Then
                        strCheckResults = "Error"
                        intPlatedRouts_MarginRight = 1
                    End If

                    If dblDeltaTop < 0 Then
                        strCheckResults = "Error"
                        intPlatedRouts_MarginTop = 1
                    End If

                    If dblDeltaBottom < 0 Then
                        strCheckResults = "Error"
                        intPlatedRouts_MarginBottom = 1
                    End If

                    ' strCheckResults carries over from earlier rows, so this icon shows image 1
                    ' if this layer or any layer checked before it failed.
                    Dim lblStatus As Label = Nothing
                    Dim ctlAny As Control
                    For Each ctlAny In grpLayerType.Controls
                        If ctlAny.GetType.Name = "Label" Then
                            lblStatus = DirectCast(ctlAny, Label)
                            If lblStatus.Name = "lblStatusPlatedRouts" Then
                                If strCheckResults = "Error" Then
                                    lblStatus.ImageIndex = 1
                                Else
                                    lblStatus.ImageIndex = 0
                                End If
                            End If
                        End If
                    Next

                Case "NonPlatedInternalRouts"

                    ' The same tests and icon update as the plated case, for the non-plated layer.
                    If dblDeltaLeft < 0 Then
                        strCheckResults = "Error"
                        intNonPlatedRouts_MarginLeft = 1
                    End If

                    If dblDeltaRight < 0 Then
                        strCheckResults = "Error"
                        intNonPlatedRouts_MarginRight = 1
                    End If

                    If dblDeltaTop < 0 Then
                        strCheckResults = "Error"
                        intNonPlatedRouts_MarginTop = 1
                    End If

                    If dblDeltaBottom < 0 Then
                        strCheckResults = "Error"
                        intNonPlatedRouts_MarginBottom = 1
                    End If

                    Dim ctlAny As Control
                    Dim lblStatus As Label = Nothing
                    For Each ctlAny In grpLayerType.Controls
                        If ctlAny.GetType.Name = "Label" Then
                            lblStatus = DirectCast(ctlAny, Label)
                            If lblStatus.Name = "lblStatusNonPlatedRouts" Then
                                If strCheckResults = "Error" Then
                                    lblStatus.ImageIndex = 1
                                Else
                                    lblStatus.ImageIndex = 0
                                End If
                            End If
                        End If
                    Next
            End Select

        Next
        Return strCheckResults
    End Function

    Private Sub PopulateMargins()
        ' Formats the current margins with three decimals and the rule-set geometry units. It
        ' reads only the last computed deltas, so it reflects whichever layer CheckResults handled
        ' last.
        Dim strDeltaLeft As String = Format(dblDeltaLeft, "##0.000")
        Dim strDeltaRight As String = Format(dblDeltaRight, "##0.000")
        Dim strDeltaTop As String = Format(dblDeltaTop, "##0.000")
        Dim strDeltaBottom As String = Format(dblDeltaBottom, "##0.000")

        txtLeft.Text = strDeltaLeft & " " & DFMRuleSetUnits_Geometry
        txtRight.Text = strDeltaRight & " " & DFMRuleSetUnits_Geometry
        txtTop.Text = strDeltaTop & " " & DFMRuleSetUnits_Geometry
        txtBottom.Text = strDeltaBottom & " " & DFMRuleSetUnits_Geometry

    End Sub
    ''' <summary>
    ''' Works in order: GetElementCounts yields a free layer number, the board outline is saved to a
    ''' temporary binary file and loaded into that layer, and the traces there are turned into
    ''' polygons. Elements on the rout layer are then selected against that polygon, the scratch
    ''' layer's data is deleted, and the user is told what was selected.
    ''' </summary>
    Private Sub SelectElementsOutsideOutline(ByVal strLayerType As String)

        WF_DFMResults("No", "GetElementCounts, False, False, All")

        Dim strBoardOutlineLayerNumber As String = GetLayerNumberOf("BoardOutline", cstrLayerNames)

        Dim strBinFileName As String = TempDirectory & "\TempBoardOutline.bin"
        ' The outline is written to the temp directory and read back into the scratch layer, so
        ' the copy is kept on a layer of its own.
        WF_DFMResults("No", "SaveBinFile, " & strBinFileName & ", All, True, " & strBoardOutlineLayerNumber)

        ' strEmptyLayerNumber must already hold the value set from the GetElementCounts reply.
        WF_DFMResults("No", "LoadBinFile, " & strBinFileName & ",100, " & strEmptyLayerNumber & ", BOL")
        WF_DFMResults("No", "SetLayerVisibility, On, " & strEmptyLayerNumber)
        WF_DFMResults("No", "TracesToPolygon, " & strEmptyLayerNumber)

        Dim strLayer1Number As String = GetLayerNumberOf(strLayerType, cstrLayerNames)

        ' When no layer number is found for the rout type, nothing is selected and no message is
        ' shown.
        If strLayer1Number <> "" Then
            WF_DFMResults("No", "SelectElementsDelimitedBy, " & strEmptyLayerNumber & ", False, Any, False, " & strLayer1Number)
            WF_DFMResults("No", "DeleteData, " & strEmptyLayerNumber)

            ' Only the local parameter is renamed for the message; the field strLayerType is not
            ' affected.
            Select Case strLayerType
                Case "PlatedInternalRouts"
                    strLayerType = "Plated Internal Routs"

                Case "NonPlatedInternalRouts"
                    strLayerType = "NonPlated Internal Routs"

                Case Else
            End Select

            MessageBox.Show("One or more elements on the " & strLayerType & " layer either intersect the board outline or are located outside of the board outline." & vbCrLf & _
                                    vbCrLf & _
                                    "The offending elements have been selected in ViewMasterEZ." & vbCrLf & _
                                    "You can press the ""Delete"" key to remove the elements, or you can move them so they are located inside the board outline." & vbCrLf & _
                                    vbCrLf & _
                                    "Click on the ""ReCheck"" button after you have made corrections.", _
                                    "Elements Outside Board Outline", _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Error)
        End If

    End Sub

    ''' <summary>
    ''' This method provides basic control events invokes needed methods to
    ''' run the particular check associated with this step. It is called from the
    ''' module level function RunDFMStep, given its unique location in the DFM Integration
    ''' 
    ''' </summary>
    '''
    ''' <history>
    ''' 03/14/2013    Original header.
    ''' 04/08/2013    Add ByVal to unused arguments.
    ''' </history>

    Public Overrides Function RunDFMReview() As Collection(Of String)

        ' The result is a list of three strings: status, error count and warning count.
        Dim cstrResultsBack As New Collection(Of String)

        ' A skipped step reports 'OK' with zero errors and warnings without sending any requests.
        If ControlShouldBeSkipped() = True Then
            DFMStatus = "OK"
            cstrResultsBack.Add(DFMStatus)
            cstrResultsBack.Add("0")
            cstrResultsBack.Add("0")
            Return cstrResultsBack
        End If

        ' The wait cursor covers the whole check, and the arrow cursor is set again after
        ' PerformCheck.
        Me.Cursor = Cursors.WaitCursor

        PerformCheck()

        Me.Cursor = Cursors.Arrow

        ' DFMStatus comes from CheckResults through EvaluateResults; ErrorQty and WarningQty are
        ' reported as they stand.
        cstrResultsBack.Add(DFMStatus)
        cstrResultsBack.Add(ErrorQty.ToString)
        cstrResultsBack.Add(WarningQty.ToString)

        Return cstrResultsBack
    End Function
End Class
