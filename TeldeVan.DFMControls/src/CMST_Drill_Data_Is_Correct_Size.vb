' Checks that the extents of the plated and non-plated drill layers fit within the board width and
' height stored in the form report, as one step of a DFM sequence. PerformCheck drives the flow:
' it requests layer names and units, builds a clickable label and a status label for each drill
' layer present, loads the board size into txtBx and txtBy, requests each drill layer's
' dimensions, and compares them in CalculateResults. ProcessDFMResults handles the replies to
' those commands and stores layer names, units, dimension lines and a free layer number in fields
' that later steps read. When a layer is too large, DisplayValuesAssociatedWithLabel shows its
' values, and SelectElementsOutsideOutline offers to delete the drill elements that cross or lie
' outside the board outline and then reruns the check. UpdateFormReport writes status image
' indexes and textbox values back to the report.
Option Explicit On
Option Infer Off
Imports System.Collections.ObjectModel
Imports System.Xml
Imports TeldeVan.CommonToolsNET40
Imports TeldeVan.DFMRuleSet

Public Class CMST_Drill_Data_Is_Correct_Size
    Inherits DFMUserControl

    ''' <summary>
    ''' Read only by RunDFMReview, which loads the control from the form report first while this is
    ''' False.
    ''' </summary>
    Dim blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' Layer names returned by the GetF10LayerNames command; GetLayerNumberOf looks up the plated,
    ''' non-plated and board outline layer numbers in this list.
    ''' </summary>
    Dim cstrLayerNames As New Collection(Of String)
    ''' <summary>
    ''' Layer number one above the last layer reported by GetElementCounts;
    ''' SelectElementsOutsideOutline copies the board outline into this layer.
    ''' </summary>
    Dim strEmptyLayerNumber As String = ""
    ''' <summary>
    ''' Set only by DrawControls from the drill/rout specs; PerformCheck requests plated drill
    ''' dimensions only when this is True.
    ''' </summary>
    Dim blnContainsPlatedThroughHoles As Boolean = False
    Dim blnContainsNonPlatedThroughHoles As Boolean = False
    ''' <summary>
    ''' One line per measured drill layer, in the form "PlatedDrills | 10 mm | 8 mm"; PerformCheck
    ''' rebuilds it on every run, and CalculateResults and DisplayValuesAssociatedWithLabel split it
    ''' on the pipe character.
    ''' </summary>
    Dim cstrDimensionResults As New Collection(Of String)
    ''' <summary>
    ''' These four statuses are 0 for pass and 1 for fail, and they are used directly as image
    ''' indexes into the status image list.
    ''' </summary>
    Dim intPlatedDrillStatus_Width As Integer = 0
    Dim intPlatedDrillStatus_Height As Integer = 0
    Dim intNonPlatedDrillStatus_Width As Integer = 0
    Dim intNonPlatedDrillStatus_Height As Integer = 0
    ''' <summary>
    ''' Names the drill type whose GetDimensions reply is being handled, so it must still hold that
    ''' type when ProcessDFMResults passes it to GetDrillDimensions; CalculateResults also
    ''' overwrites it while looping.
    ''' </summary>
    Dim strLayerType As String = ""
    ''' <summary>
    ''' Raw reply lines from GetDimensions; GetDrillDimensions expects exactly one line.
    ''' </summary>
    Dim cstrDimensions As New Collection(Of String)

    Private Sub btnReCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReCheck.Click
        PerformCheck()
    End Sub

    Private Sub SCQT_Drill_Data_Is_Correct_Size_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


    End Sub

    ''' <summary>
    ''' The report node is looked up, but the only lasting effects are the button states and
    ''' clearing the skip flag.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        Dim xmlReportDOM As New XmlDocument

        'Get the XML Report DOM from the XML report file
        xmlReportDOM = GetXMLDocument(XMZFormName)
        Dim nodeForm As XmlNode = XMLReportFile.GetXMLNode(xmlReportDOM, "DFMForms, Drill_Data_Is_Correct_Size")
        ' The code treats a returned DocumentElement as meaning the requested node was not found.
        If nodeForm IsNot xmlReportDOM.DocumentElement Then
            If nodeForm.HasChildNodes Then
            End If
        End If

        ' The Back button stays enabled; Next is enabled or disabled later by PerformCheck
        ' according to the result.
        SetEZPCBQuoteProperty("BackButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")

        blnControlShouldBeSkipped = False

    End Sub

    ''' <summary>
    ''' The mode, stop-after title and own title saved here decide in PerformCheck whether the
    ''' sequence auto-advances.
    ''' </summary>
    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)
        AutoOrManual = strAutoOrManual
        StopAfter = strStopAfter
        DFMTitle = strDFMTitle
        PerformCheck()
    End Sub

    ''' <summary>
    ''' The order matters: layer names and units must be known before dimensions are requested,
    ''' DrawControls sets the plated and non-plated flags that choose which layers to measure, and
    ''' SetBoardDimensions fills txtBx and txtBy before CalculateResults reads them as the limits.
    ''' </summary>
    Private Sub PerformCheck()
        WF_DFMResults("No", "GetF10LayerNames")
        WF_DFMResults("No", "GetUnits")

        DrawControls()
        SetBoardDimensions()
        ' Clearing here stops results from an earlier run, such as a rerun after elements were
        ' deleted, from being compared again.
        If cstrDimensionResults.Count <> 0 Then
            cstrDimensionResults.Clear()
        End If
        Dim strLayerNumber As String = ""
        If blnContainsPlatedThroughHoles = True Then
            ' strLayerType is set before each request so that the GetDimensions reply is recorded
            ' under the right drill type.
            strLayerType = "PlatedDrills"
            strLayerNumber = GetLayerNumberOf("PlatedDrills", cstrLayerNames)
            WF_DFMResults("No", "GetDimensions, " & strLayerNumber & " , All, Full, False")
        End If
        If blnContainsNonPlatedThroughHoles = True Then
            strLayerType = "NonPlatedDrills"
            strLayerNumber = GetLayerNumberOf("NonPlatedDrills", cstrLayerNames)
            WF_DFMResults("No", "GetDimensions, " & strLayerNumber & " , All, Full, False")
        End If
        DFMStatus = CalculateResults()
        ' During a DFM review only the status is computed; the UI, the buttons and the advance are
        ' left alone.
        If blnRunningDFMReview = True Then
            Exit Sub
        End If
        If DFMStatus = "OK" Then
            DisplayValuesAssociatedWithLabel("lblPlatedDrills")
            SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
            ' Auto-advance happens only in Auto mode and only when this step is not the one the
            ' run should stop after.
            If AutoOrManual = "Auto" Then
                If StopAfter <> DFMTitle Then
                    SetEZPCBQuoteProperty("Advance", "True")
                End If
            End If
        Else
            SetEZPCBQuoteProperty("NextButtonStatus", "Disabled")
            SetEZPCBQuoteProperty("Advance", "False")
            ' Plated failures are shown first; the non-plated layer is shown only when the plated
            ' layer passed in both directions.
            If intPlatedDrillStatus_Width + intPlatedDrillStatus_Height <> 0 Then
                DisplayValuesAssociatedWithLabel("lblPlatedDrills")
            Else
                If intNonPlatedDrillStatus_Width + intNonPlatedDrillStatus_Height <> 0 Then
                    DisplayValuesAssociatedWithLabel("lblNonPlatedDrills")
                Else
                    'Sanity Check
                    'This should not happen
                    'Both plated and nonplated drill layers present but no errors detected?????
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Selects one drill layer in the UI: it highlights that label, fills the measured size and
    ''' status images, shows only the board outline and that layer in the viewer, and, when the
    ''' layer fails, goes on to select the elements outside the outline.
    ''' </summary>
    Private Sub DisplayValuesAssociatedWithLabel(ByVal strLabelNameWeWant As String)

        'Reset all labels to unselected state
        Dim ctrlControl As Control = Nothing
        Dim lblControl As Label = Nothing
        ' Only labels in grpLayerType are recoloured; the status labels, whose names start with
        ' lblStatus, match neither case and are left unchanged.
        For Each ctrlControl In grpLayerType.Controls
            If ctrlControl.GetType.Name = "Label" Then
                lblControl = ctrlControl
                Select Case lblControl.Name
                    Case "lblPlatedDrills"
                        If lblControl.Name = strLabelNameWeWant Then
                            'This is the label that was selected
                            lblControl.BackColor = SystemColors.Highlight
                            lblControl.ForeColor = SystemColors.HighlightText
                        Else
                            'This is the label that was NOT selected
                            lblControl.BackColor = Color.PaleTurquoise
                            lblControl.ForeColor = Color.Black
                        End If
                    Case "lblNonPlatedDrills"
                        If lblControl.Name = strLabelNameWeWant Then
                            'This is the label that was selected
                            lblControl.BackColor = SystemColors.Highlight
                            lblControl.ForeColor = SystemColors.HighlightText
                        Else
                            'This is the label that was NOT selected
                            lblControl.BackColor = Color.PaleGoldenrod
                            lblControl.ForeColor = Color.Black
                        End If
                End Select
            End If
        Next

        'Set the values in the textboxes associated with the selected layer
        Select Case strLabelNameWeWant
            Case "lblPlatedDrills"
                txtSelectedLayer.Text = "Plated Drills"
                If cstrDimensionResults.Count <> 0 Then
                    ' Each matching result line has three fields, for example "PlatedDrills | 10
                    ' mm | 8 mm" becomes txtDx "10 mm" and txtDy "8 mm"; the unit text is shown as
                    ' well as the number.
                    For Each strNext In cstrDimensionResults
                        astrNextParts = strNext.Split("|"c)
                        If astrNextParts(0).Trim = "PlatedDrills" Then
                            txtDx.Text = astrNextParts(1).Trim
                            txtDy.Text = astrNextParts(2).Trim
                            lblStatusXDimension.ImageIndex = intPlatedDrillStatus_Width
                            lblStatusYDimension.ImageIndex = intPlatedDrillStatus_Height
                        End If
                    Next
                End If
            Case "lblNonPlatedDrills"
                txtSelectedLayer.Text = "NonPlated Drills"
                If cstrDimensionResults.Count <> 0 Then
                    For Each strNext In cstrDimensionResults
                        astrNextParts = strNext.Split("|"c)
                        If astrNextParts(0).Trim = "NonPlatedDrills" Then
                            txtDx.Text = astrNextParts(1).Trim
                            txtDy.Text = astrNextParts(2).Trim
                            lblStatusXDimension.ImageIndex = intNonPlatedDrillStatus_Width
                            lblStatusYDimension.ImageIndex = intNonPlatedDrillStatus_Height
                        End If
                    Next
                End If
        End Select

        Dim strActiveLayerNumber As String = ""
        Dim strHideVisibleLayerNumber As String = ""
        ' The board outline layer stays visible together with the selected drill layer, so
        ' elements can be seen against the outline.
        strHideVisibleLayerNumber = GetLayerNumberOf("BoardOutline", cstrLayerNames)
        Select Case strLabelNameWeWant
            Case "lblPlatedDrills"
                strActiveLayerNumber = GetLayerNumberOf("PlatedDrills", cstrLayerNames)
                WF_DFMResults("", "SetLayerVisibility, Only, " & strHideVisibleLayerNumber & ", " & strActiveLayerNumber)
                WF_DFMResults("", "SetActiveLayer, " & strActiveLayerNumber)
                ' A sum of 0 means that both width and height passed, which gives status image 0;
                ' any failure gives image 1 and starts the outline check.
                If intPlatedDrillStatus_Height + intPlatedDrillStatus_Width = 0 Then
                    SetLabelStatus("lblStatusPlatedDrills", 0)
                Else
                    SetLabelStatus("lblStatusPlatedDrills", 1)
                    SelectElementsOutsideOutline("PlatedDrills")
                End If
            Case "lblNonPlatedDrills"
                strActiveLayerNumber = GetLayerNumberOf("NonPlatedDrills", cstrLayerNames)
                WF_DFMResults("", "SetLayerVisibility, Only, " & strHideVisibleLayerNumber & ", " & strActiveLayerNumber)
                WF_DFMResults("", "SetActiveLayer, " & strActiveLayerNumber)
                If intNonPlatedDrillStatus_Height + intNonPlatedDrillStatus_Width = 0 Then
                    SetLabelStatus("lblStatusNonPlatedDrills", 0)
                Else
                    SetLabelStatus("lblStatusNonPlatedDrills", 1)
                    SelectElementsOutsideOutline("NonPlatedDrills")
                End If
        End Select
        WF_DFMResults("", "ZoomIn, Home")
        WF_DFMResults("Yes", "")
    End Sub

    ''' <summary>
    ''' Reads the drill/rout specs as "Key=Value" lines, sets the plated and non-plated flags, and
    ''' rebuilds the layer labels in grpLayerType; if the specs are empty it returns at once and the
    ''' flags keep their previous values.
    ''' </summary>
    Sub DrawControls()

        Dim cstrDrillRoutSpecs As New Collection(Of String)
        cstrDrillRoutSpecs = GetDrillRoutSpecs()
        If cstrDrillRoutSpecs.Count = 0 Then
            Exit Sub
        End If
        Dim cstrLayerLabels As New Collection(Of String)

        For Each strNext In cstrDrillRoutSpecs
            astrNextParts = strNext.Split("="c)
            ' Keys other than the four listed raise a programmer alert but do not stop the loop.
            Select Case astrNextParts(0).Trim
                Case "ContainsPlatedThroughHoles"
                    If astrNextParts(1).Trim = "True" Then
                        blnContainsPlatedThroughHoles = True
                        cstrLayerLabels.Add("Plated Drills")
                    Else
                        blnContainsPlatedThroughHoles = False
                    End If
                Case "ContainsNonPlatedThroughHoles"
                    If astrNextParts(1).Trim = "True" Then
                        blnContainsNonPlatedThroughHoles = True
                        cstrLayerLabels.Add("NonPlated Drills")
                    Else
                        blnContainsNonPlatedThroughHoles = False
                    End If

                Case "ContainsPlatedInternalRouts", "ContainsNonPlatedInternalRouts"
                    'Nothing to do
                Case Else
                    'This is a sanity check
                    'This should never happen but it the custom code has been changed and this routine has NOT been updated
                    MessageBox.Show("Additional cases need to be handled in CMST_Only_NC_Tools; DrawControls;", _
                                    "Alert to programmer!", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Stop)
            End Select
        Next

        'Sanity Check
        If grpLayerType.Controls.Count <> 0 Then
            ' Clearing removes the labels from any earlier run, because PerformCheck calls this
            ' every time and would otherwise stack duplicates.
            grpLayerType.Controls.Clear()
        End If

        'Show an error if the drill data cannot be found
        If cstrLayerLabels.Count = 0 Then
            'This should NOT happen.  
            'Usually happens if there is no drill data.
            'no drill data is usually bad DFM
            MessageBox.Show("Could not retrieve the drill and rout details.  This is a fatal error.  Please contact TeldeVan Technical Support.", _
                            "Fatal Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            ' With no drill layers there are no labels, so no label can be selected later.
            Exit Sub
        End If

        'Dynamically create labels to list the drill layers
        Dim intLabelHeight As Integer = 22
        Dim intLabelWidth As Integer = 120
        Dim intLabelLeft As Integer = 7
        Dim intLabelTopOffset As Integer = 23
        Dim intLabelTopMargin As Integer = 25
        ' Labels are stacked 25 pixels apart starting at 23, so the second label's top is 23 + 1 ×
        ' 25 = 48.
        For intLoop = 0 To cstrLayerLabels.Count - 1
            strNext = cstrLayerLabels(intLoop)
            'Layer Labels
            Dim lblCustomLayers As New Label
            ' Removing the spaces gives names such as "lblPlatedDrills", which
            ' DisplayValuesAssociatedWithLabel and its Select Case branches depend on.
            lblCustomLayers.Name = "lbl" & strNext.Replace(" ", "")
            lblCustomLayers.Parent = grpLayerType
            lblCustomLayers.Left = intLabelLeft
            lblCustomLayers.Height = intLabelHeight
            lblCustomLayers.Width = intLabelWidth
            lblCustomLayers.Top = intLabelTopOffset + intLoop * intLabelTopMargin
            lblCustomLayers.ForeColor = SystemColors.ControlText

            ' These initial colours are the reverse of the unselected colours that
            ' DisplayValuesAssociatedWithLabel applies.
            Select Case lblCustomLayers.Name
                Case "lblPlatedDrills"
                    lblCustomLayers.BackColor = Color.PaleGoldenrod
                Case "lblNonPlatedDrills"
                    lblCustomLayers.BackColor = Color.PaleTurquoise
                Case Else
                    'This is a sanity check
                    'This should never happen but it the custom code has been changed and this routine has NOT been updated
                    MessageBox.Show("Additional cases need to be handled in CMST_Dirll_Data_To_Board_Outline; DrawControls;", _
                                    "Alert to programmer!", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Stop)
            End Select

            lblCustomLayers.Text = strNext
            lblCustomLayers.TextAlign = ContentAlignment.MiddleCenter
            ' Clicking a layer label selects that layer through lblLabel_Click.
            AddHandler lblCustomLayers.Click, AddressOf lblLabel_Click

            Dim lblLeadsStatus As New Label
            ' The status label is named "lblStatus" plus the label text without spaces, for
            ' example "lblStatusPlatedDrills", which is the name SetLabelStatus looks for.
            lblLeadsStatus.Name = "lblStatus" & strNext.Replace(" ", "")
            lblLeadsStatus.Parent = grpLayerType
            ' Placed 5 pixels to the right of the layer label: 7 + 120 + 5 = 132.
            lblLeadsStatus.Left = lblCustomLayers.Left + lblCustomLayers.Width + 5
            lblLeadsStatus.Width = 22
            lblLeadsStatus.Height = 22
            lblLeadsStatus.Top = lblCustomLayers.Top
            lblLeadsStatus.BackColor = SystemColors.ControlDark
            lblLeadsStatus.ImageList = imglstDrillDataIsCorrectSize
            ' Every layer starts at image 0 until a status is set.
            lblLeadsStatus.ImageIndex = 0
            lblLeadsStatus.Text = ""

        Next

    End Sub

    ''' <summary>
    ''' Sets the image of the grpLayerType label with the given name; if no label has that name,
    ''' nothing changes.
    ''' </summary>
    Private Sub SetLabelStatus(ByVal strLabelName As String, ByVal intStatus As Integer)
        Dim ctrlControl As Control = Nothing
        Dim lblControl As Label = Nothing
        For Each ctrlControl In grpLayerType.Controls
            If ctrlControl.GetType.Name = "Label" Then
                lblControl = ctrlControl
                If lblControl.Name = strLabelName Then
                    lblControl.ImageIndex = intStatus
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' The label name passed on must be one of the two names handled by
    ''' DisplayValuesAssociatedWithLabel; any other name only changes the viewer calls.
    ''' </summary>
    Private Sub lblLabel_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        Dim lblLabel As Label = sender
        DisplayValuesAssociatedWithLabel(lblLabel.Name)
    End Sub

    ''' <summary>
    ''' Dispatches on the command name, which is the text before the first comma, so "GetDimensions,
    ''' 5 , All, Full, False" is handled as "GetDimensions"; an argument without a comma is used
    ''' whole.
    ''' </summary>
    Public Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)
        Dim strDFMCommand As String = ""

        If DoDFM_EventArgument.IndexOf(","c) <> -1 Then
            Dim strParts As String() = DoDFM_EventArgument.Split(","c)
            strDFMCommand = strParts(0).Trim
        Else
            strDFMCommand = DoDFM_EventArgument
        End If
        Select Case strDFMCommand
            Case "GetF10LayerNames"
                If cstrLayerNames.Count <> 0 Then
                    cstrLayerNames.Clear()
                End If
                cstrLayerNames = ReadDFMResultsFile(strReturnedFromVMEZQ)
            Case "GetUnits"
                Dim cstrUnits As New Collection(Of String)
                cstrUnits = ReadDFMResultsFile(strReturnedFromVMEZQ)
                ' Only the first reply line is used; "inch" is shortened to "in", and any other
                ' unit text is kept as returned.
                strVMEZUnits = cstrUnits(0).Trim
                Select Case strVMEZUnits
                    Case "inch"
                        strVMEZUnits = "in"
                    Case Else
                        'Units are MM so they are already correct
                        'No need to correct them here
                End Select
            Case "GetDimensions"
                If cstrDimensions.Count <> 0 Then
                    cstrDimensions.Clear()
                End If
                cstrDimensions = ReadDFMResultsFile(strReturnedFromVMEZQ)
                ' The reply is converted and stored under the drill type currently held in
                ' strLayerType.
                GetDrillDimensions(strLayerType)
            Case "GetElementCounts"
                Dim cstrCounts As New Collection(Of String)
                Dim strLayerNumber As String = ""
                cstrCounts = ReadDFMResultsFile(strReturnedFromVMEZQ)
                If cstrCounts.Count <> 0 Then
                    ' Only the last reply line is used: the text before its colon loses its first
                    ' character and is parsed as an integer, so a single-character prefix followed
                    ' by 12 gives a free layer of 13.
                    strNext = cstrCounts.Item(cstrCounts.Count - 1)
                    astrNextParts = strNext.Split(":"c)
                    strLayerNumber = astrNextParts(0).Trim.Substring(1)
                    Try
                        ' If parsing fails, the error is shown and strEmptyLayerNumber keeps its
                        ' previous value.
                        strEmptyLayerNumber = (CInt(strLayerNumber) + 1).ToString
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                End If
            Case "SelectElementsDelimitedBy"
                WF_DFMResults("Yes", "")
            Case "ZoomIn"
                'Nothing to do
        End Select
    End Sub

    ''' <summary>
    ''' Turns the single GetDimensions line into width and height as maximum minus minimum, converts
    ''' them to the rule-set size unit, and adds a result line for the given drill type.
    ''' </summary>
    Private Sub GetDrillDimensions(ByVal strDrillType As String)
        ' Any count other than one, including zero, stops the method here, so that layer gets no
        ' result line and therefore cannot fail in CalculateResults.
        If cstrDimensions.Count <> 1 Then
            'Sanity Check
            'This should never happen but if it does then the following is generated
            MessageBox.Show(cstrDimensions.Count.ToString & " line(s) found in response to ""GetDimensions""." _
                                & vbCrLf & vbCrLf & _
                                    "Only one line expected.", _
                            "Unexpected Line Count", _
                            MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Exit Sub
        End If
        Dim dblMaxY As Double = 0
        Dim dblMinY As Double = 0
        Dim dblMaxX As Double = 0
        Dim dblMinX As Double = 0
        Dim dblSizeX As Double = 0
        Dim dblSizeY As Double = 0
        ' Fields 1 to 4 are min X, min Y, max X and max Y; field 0 is not read. For example, 0.5,
        ' 0.25, 10.5 and 8.25 give a size of 10 by 8.
        Dim astrParts As String() = cstrDimensions(0).Split(","c)
        Try
            ' Each value is parsed separately, so a field that fails to parse shows a message and
            ' stays 0 while the others are still used.
            dblMaxX = c2dbl(astrParts(3).Trim, ciUS)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Try
            dblMinX = c2dbl(astrParts(1).Trim, ciUS)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Try
            dblMaxY = c2dbl(astrParts(4).Trim, ciUS)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Try
            dblMinY = c2dbl(astrParts(2).Trim, ciUS)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        dblSizeX = dblMaxX - dblMinX
        dblSizeY = dblMaxY - dblMinY

        ' Conversion happens only when the viewer units differ from the rule-set units, for
        ' example "in" against "mm".
        If strVMEZUnits <> DFMRuleSetUnits_Size Then
            dblSizeX = ConvertNumber(dblSizeX, strVMEZUnits, DFMRuleSetUnits_Size)
            dblSizeY = ConvertNumber(dblSizeY, strVMEZUnits, DFMRuleSetUnits_Size)
        End If

        ' The format keeps up to three decimals and drops trailing zeros, so 10.12345 becomes
        ' "10.123" and 10.0 becomes "10".
        Dim strSizeX As String = dblSizeX.ToString("###0.###", m_DFMRuleSetCulture)
        Dim strSizeY As String = dblSizeY.ToString("###0.###", m_DFMRuleSetCulture)

        ' Any other drill type adds no result line.
        Select Case strDrillType
            Case "PlatedDrills"
                'Add to the Collection to save this result
                cstrDimensionResults.Add("PlatedDrills | " & strSizeX & " " & DFMRuleSetUnits_Size & " | " & strSizeY & " " & DFMRuleSetUnits_Size)
            Case "NonPlatedDrills"
                'Add to the Collection to save this result
                cstrDimensionResults.Add("NonPlatedDrills | " & strSizeX & " " & DFMRuleSetUnits_Size & " | " & strSizeY & " " & DFMRuleSetUnits_Size)
        End Select

    End Sub

    ''' <summary>
    ''' Copies BoardWidth and BoardHeight from the report's Board_Dimensions node into txtBx and
    ''' txtBy, which CalculateResults then reads as the upper limits.
    ''' </summary>
    Private Sub SetBoardDimensions()
        Dim strBoardHeight As String = ""
        Dim strBoardWidth As String = ""

        Dim xmlReportDOM As New XmlDocument()
        'Get the XML Report DOM from the XML report file
        xmlReportDOM = GetXMLDocument(XMZFormName)
        'Get the node "Board_Dimensions"
        Dim nodeBoards As XmlNode = XMLReportFile.GetXMLNode(xmlReportDOM, "DFMRules, Board_Dimensions")
        If nodeBoards IsNot xmlReportDOM.DocumentElement Then
            If nodeBoards.HasChildNodes Then
                'Populate the report controls with the data from the XML Report
                For Each nodeSection As XmlNode In nodeBoards.ChildNodes
                    ' BoardArea is ignored; any other child name raises a programmer alert.
                    Select Case nodeSection.Name
                        Case "BoardWidth"
                            strBoardWidth = nodeSection.InnerText
                            txtBx.Text = strBoardWidth
                        Case "BoardHeight"
                            strBoardHeight = nodeSection.InnerText
                            txtBy.Text = strBoardHeight
                        Case "BoardArea"
                            'We do NOT use this
                        Case Else
                            'Sanity Check: Should never happen
                            MessageBox.Show("Additional cases need to be handled in SCQT_Drill_Data_Is_Correct_Size; SetBoardDimensions;", _
                                            "Alert to programmer!", _
                                            MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    End Select
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Compares each stored drill size with the board size in txtBx and txtBy and returns "OK" or
    ''' "Error", setting the four pass/fail fields as it goes.
    ''' </summary>
    Private Function CalculateResults() As String
        Dim dblMaxPermissibleX As Double = 0
        Dim dblMaxPermissibleY As Double = 0
        Dim dblValueInRecordX As Double = 0
        Dim dblValueInRecordY As Double = 0
        Dim strValueToEvaluate As String = ""
        strValueToEvaluate = txtBx.Text
        dblMaxPermissibleX = ReturnDoubleValue(strValueToEvaluate)
        strValueToEvaluate = txtBy.Text
        dblMaxPermissibleY = ReturnDoubleValue(strValueToEvaluate)

        'Initialize Results
        intPlatedDrillStatus_Width = 0
        intPlatedDrillStatus_Height = 0
        intNonPlatedDrillStatus_Width = 0
        intNonPlatedDrillStatus_Height = 0

        'Compare
        Dim strResults As String = "OK"
        For Each strNext In cstrDimensionResults
            astrNextParts = strNext.Split("|"c)
            strLayerType = astrNextParts(0).Trim
            strValueToEvaluate = astrNextParts(1).Trim
            dblValueInRecordX = ReturnDoubleValue(strValueToEvaluate)
            strValueToEvaluate = astrNextParts(2).Trim
            dblValueInRecordY = ReturnDoubleValue(strValueToEvaluate)
            ' The comparison is strictly greater than, so a drill extent equal to the board size
            ' passes; for example, with a 100 by 80 board, a size of 100.5 by 79 fails on width
            ' only.
            If dblValueInRecordX > dblMaxPermissibleX Then
                strResults = "Error"
                ' A result line of an unknown type still turns the result into "Error", but it
                ' sets none of the status fields.
                Select Case strLayerType
                    Case "PlatedDrills"
                        intPlatedDrillStatus_Width = 1
                    Case "NonPlatedDrills"
                        intNonPlatedDrillStatus_Width = 1
                End Select
            End If
            If dblValueInRecordY > dblMaxPermissibleY Then
                strResults = "Error"
                Select Case strLayerType
                    Case "PlatedDrills"
                        intPlatedDrillStatus_Height = 1
                    Case "NonPlatedDrills"
                        intNonPlatedDrillStatus_Height = 1
                End Select
            End If
        Next
        Return strResults
    End Function

    ''' <summary>
    ''' Takes the text before the first space as the number, so "10.123 mm" gives 10.123; if parsing
    ''' fails the message is shown and the function ends without a Return, giving 0.
    ''' </summary>
    Private Function ReturnDoubleValue(ByVal strDimension As String) As Double
        'Break apart the strValueToEvaluate string into two components x value and units
        Dim astrParts() As String = strDimension.Split(" "c)
        Try
            Return CDbl(astrParts(0).Trim)    'The first element of astrParts is the value
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Function
   
    ''' <summary>
    ''' Copies the board outline into the free layer, turns it into a polygon, selects the drill
    ''' elements on the given layer that it delimits, clears the copied outline, and then asks
    ''' whether the selected elements should be deleted.
    ''' </summary>
    Private Sub SelectElementsOutsideOutline(ByVal strLayerType As String)
        'The logic here is that any element on the PlatedDrills or NonPlatedDrills layer
        'That falls outside the board outline should be deleted

        'Extract the board outline to the highest free layer
        WF_DFMResults("", "GetElementCounts, False, False, All")
        Dim strLayerNumber As String = GetLayerNumberOf("BoardOutline", cstrLayerNames)
        Dim strBinFileName As String = TempDirectory & "\TempBoardOutline.bin"
        WF_DFMResults("", "SaveBinFile, " & strBinFileName & ", All, True, " & strLayerNumber)
        WF_DFMResults("", "LoadBinFile, " & strBinFileName & ",100, " & strEmptyLayerNumber & ", BOL")
        WF_DFMResults("", "SetLayerVisibility, On, " & strEmptyLayerNumber)

        'Change the board outline from a trace to a polygon
        WF_DFMResults("", "TracesToPolygon, " & strEmptyLayerNumber)

        'Collect all items outside the board outline area
        strLayerNumber = GetLayerNumberOf(strLayerType, cstrLayerNames)
        ' When the drill layer name is not found, nothing is selected and no question is asked.
        If strLayerNumber <> "" Then
            'There is a layer with this name
            WF_DFMResults("", "SelectElementsDelimitedBy, " & strEmptyLayerNumber & ", False, Any, False, " & strLayerNumber)
            ' The temporary outline copy is cleared right after the selection, so it is not left
            ' in the data.
            WF_DFMResults("", "DeleteData, " & strEmptyLayerNumber)
            ' The parameter is reused here as the display text for the message.
            Select Case strLayerType
                Case "PlatedDrills"
                    strLayerType = "Plated Drills"
                Case "NonPlatedDrills"
                    strLayerType = "NonPlated Drills"
            End Select
            Select Case MessageBox.Show("One or more elements on the " & strLayerType & " layer either intersect the Board Outline or are located outside of the Board Outline." & _
                                        "The offending elements have been selected in ViewMasterEZ." & _
                                        vbCrLf & vbCrLf & _
                                        "Do you want to delete the offending elements?", _
                                        "Elements Found Outside Board Outline", _
                                        MessageBoxButtons.YesNo, MessageBoxIcon.Stop)
                Case DialogResult.Yes
                    WF_DFMResults("", "DeleteSelected")
                    ' Deleting the elements changes the drill extents, so the whole check is
                    ' rerun; if the layer still fails it can ask again, and this repeats until the
                    ' layer passes or the user answers No.
                    PerformCheck()
                Case DialogResult.No
                    'Do nothing
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Rewrites the Drill_Data_Is_Correct_Size report node from the controls in pnlBottom and saves
    ''' it through the SaveXMZFile property as "form name|xml".
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)

        Dim xmlReportDOM As New XmlDocument()
        'Get the XML Report DOM from the XML report file
        xmlReportDOM = GetXMLDocument(XMZFormName)

        'Get the node "Drill_Data_Is_Correct_Size"
        Dim nodeControls As XmlNode = XMLReportFile.GetXMLNode(xmlReportDOM, "DFMForms, Drill_Data_Is_Correct_Size")
        If nodeControls IsNot xmlReportDOM.DocumentElement Then
            If nodeControls.HasChildNodes Then
                'Sanity check
                nodeControls.RemoveAll()
            End If

            'Write the status of the graphic labels to the report
            Dim ctrlNext As Control = Nothing
            Dim lblNext As Label = Nothing
            Dim tbxNext As TextBox = Nothing
            For Each ctrlNext In pnlBottom.Controls
                If ctrlNext.GetType.Name = "Label" Then
                    lblNext = ctrlNext
                    ' A name must be longer than "lblStatus", which has 9 characters, so that
                    ' Substring cannot fail and only real status labels are written.
                    If lblNext.Name.Length > 9 Then
                        If lblNext.Name.Substring(0, 9) = "lblStatus" Then
                            'Status Labels
                            Dim lblControl As XmlElement = xmlReportDOM.CreateElement("Label")
                            Dim lblName As XmlElement = xmlReportDOM.CreateElement("Name")
                            lblName.InnerText = lblNext.Name
                            lblControl.AppendChild(lblName)
                            Dim lblImageIndex As XmlElement = xmlReportDOM.CreateElement("ImageIndex")
                            lblImageIndex.InnerText = lblNext.ImageIndex.ToString
                            lblControl.AppendChild(lblImageIndex)
                            'Append this element to the parent node
                            nodeControls.AppendChild(lblControl)
                        End If
                    End If
                Else
                    ' Every textbox in pnlBottom is written with its name and text, which include
                    ' any unit text shown.
                    If ctrlNext.GetType.Name = "TextBox" Then
                        tbxNext = ctrlNext
                        Dim tbxControl As XmlElement = xmlReportDOM.CreateElement("TextBox")
                        Dim tbxName As XmlElement = xmlReportDOM.CreateElement("Name")
                        tbxName.InnerText = tbxNext.Name
                        tbxControl.AppendChild(tbxName)
                        Dim tbxText As XmlElement = xmlReportDOM.CreateElement("Text")
                        tbxText.InnerText = tbxNext.Text
                        tbxControl.AppendChild(tbxText)
                        'Append this element to the parent node
                        nodeControls.AppendChild(tbxControl)
                    End If
                End If
            Next
            SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & xmlReportDOM.InnerXml)
        End If

    End Sub

    ''' <summary>
    ''' Returns three strings in a fixed order: DFMStatus, ErrorQty and WarningQty.
    ''' </summary>
    Public Overrides Function RunDFMReview() As Collection(Of String)

        If blnMeLoadedAlready = False Then
            LoadDFMControlFromFormReport("")
        End If
        Dim cstrDFMOutputReportStrings As New Collection(Of String)


        'Set all parameters back to the initial state
        PerformCheck()

        'Update the report
        UpdateFormReport(XMZFormName)


        Me.Cursor = Cursors.WaitCursor
        cstrDFMOutputReportStrings.Add(DFMStatus)
        cstrDFMOutputReportStrings.Add(ErrorQty.ToString)
        cstrDFMOutputReportStrings.Add(WarningQty.ToString)
        Me.Cursor = Cursors.Arrow

        Return cstrDFMOutputReportStrings
    End Function

End Class
