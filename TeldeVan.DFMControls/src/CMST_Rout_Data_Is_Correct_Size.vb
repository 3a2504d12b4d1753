''' <summary>
''' DFM step that compares the width and height of plated and non-plated internal rout data with the
''' board dimensions from the form report.
''' </summary>
Public Class CMST_Rout_Data_Is_Correct_Size
    Inherits DFMUserControl

    Private blnMeLoadedAlready As Boolean = False
    Private cstrLayerNames As New Collections.ObjectModel.Collection(Of String)
    Private strEmptyLayerNumber As String = ""
    Private blnContainsPlatedInternalRouts As Boolean = False
    Private blnContainsNonPlatedInternalRouts As Boolean = False
    Private cstrDrillRoutSpecs As New Collections.ObjectModel.Collection(Of String)
    Private cstrDimensionResults As New Collections.ObjectModel.Collection(Of String)
    Private intPlatedRoutStatus_Width As Integer = 0
    Private intPlatedRoutStatus_Height As Integer = 0
    Private intNonPlatedRoutStatus_Width As Integer = 0
    Private intNonPlatedRoutStatus_Height As Integer = 0
    Private cstrDimensions As New Collections.ObjectModel.Collection(Of String)
    Private strLayerType As String = ""

    Private Sub btnReCheck_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReCheck.Click
        PerformCheck()
    End Sub

    ''' <summary>
    ''' Parses "Key=Value" lines. Only the exact text "True" counts as true. A key missing from the
    ''' list leaves its flag at the value from the previous run. The control is skipped only when
    ''' neither plated nor non-plated internal routs are present.
    ''' </summary>
    Public Overrides Function ControlShouldBeSkipped() As Boolean

        If cstrDrillRoutSpecs.Count <> 0 Then cstrDrillRoutSpecs.Clear()
        cstrDrillRoutSpecs = GetDrillRoutSpecs()

        If cstrDrillRoutSpecs.Count <> 0 Then
            For Each strNext In cstrDrillRoutSpecs
                astrNextParts = strNext.Split("=")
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
        End If

        If blnContainsPlatedInternalRouts = False And _
            blnContainsNonPlatedInternalRouts = False Then
            blnControlShouldBeSkipped = True
        Else
            blnControlShouldBeSkipped = False
        End If

        Return blnControlShouldBeSkipped

    End Function

    Private Sub CMST_Rout_Data_Is_Correct_Size_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)

        ' When reviewing results, Back stays enabled while Cancel is disabled.
        SetEZPCBQuoteProperty("BackButtonStatus", "Enabled")

        'If we are displaying a DFM Review results, we do not want to allow the user to press the Cancel button.  We must return to the "DFM Review Result" form
        SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")

    End Sub

    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)

        AutoOrManual = strAutoOrManual
        StopAfter = strStopAfter
        DFMTitle = strDFMTitle

        PerformCheck()

    End Sub

    Private Sub PerformCheck()

        ' Order matters here. Layer names must be loaded before any GetLayerNumberOf call, and
        ' units before GetDimensions, because GetRoutDimensions converts from strVMEZUnits.
        ' DrawControls sets the two Contains flags read below, and SetBoardDimensions fills
        ' txtBx/txtBy, which CalculateResults parses.
        WF_DFMResults("", "GetF10LayerNames")

        WF_DFMResults("", "GetUnits")

        DrawControls()

        SetBoardDimensions()

        'Clear any previous details about rout dimensions
        If cstrDimensionResults.Count <> 0 Then cstrDimensionResults.Clear()

        'Get the layer number of the PlatedInternalRouts or NonPlatedInternalRouts layer
        Dim strLayerNumber As String = ""
        If blnContainsPlatedInternalRouts = True Then
            ' strLayerType is set before each GetDimensions request because the GetDimensions case
            ' in ProcessDFMResults passes it to GetRoutDimensions to tag the result row. Setting
            ' it after the request would file plated dimensions under the wrong type.
            strLayerType = "PlatedInternalRouts"
            strLayerNumber = GetLayerNumberOf("PlatedInternalRouts", cstrLayerNames)
            WF_DFMResults("", "GetDimensions, " & strLayerNumber & " , All, Full, False")
        End If
        If blnContainsNonPlatedInternalRouts = True Then
            strLayerType = "NonPlatedInternalRouts"
            strLayerNumber = GetLayerNumberOf("NonPlatedInternalRouts", cstrLayerNames)
            WF_DFMResults("", "GetDimensions, " & strLayerNumber & " , All, Full, False")
        End If

        DFMStatus = CalculateResults()

        'If we are running this control in DFM Review, then stop here.  
        'We do not need to update the UI or Form Report to presnet the results of this test to the user.
        If blnRunningDFMReview = True Then Exit Sub

        If DFMStatus = "OK" Then


            ' When both rout types exist, the plated layer is shown by default.
            If blnContainsPlatedInternalRouts Then
                DisplayValuesAssociatedWithLabel("lblPlatedInternalRouts")
            Else
                DisplayValuesAssociatedWithLabel("lblNonPlatedInternalRouts")
            End If

            SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")

            If AutoOrManual = "Auto" Then
                'Process stops if DFMTitle = StopAfter
                If StopAfter <> DFMTitle Then SetEZPCBQuoteProperty("Advance", "True")
            End If

        Else 'At least one layer failed a test; disable the Next Button
            SetEZPCBQuoteProperty("NextButtonStatus", "Disabled")
            SetEZPCBQuoteProperty("Advance", "False")

            'Display the Rout dimensions for one of the rout layers (PlatedInternalRouts | NonPlatedInternalRouts) that contains one or more rout lines 
            If intPlatedRoutStatus_Width <> 0 Or intPlatedRoutStatus_Height <> 0 Then
                DisplayValuesAssociatedWithLabel("lblPlatedInternalRouts")
            ElseIf intNonPlatedRoutStatus_Width <> 0 Or intNonPlatedRoutStatus_Height <> 0 Then
                DisplayValuesAssociatedWithLabel("lblNonPlatedInternalRouts")
            End If

        End If

    End Sub

    ''' <summary>
    ''' Highlights the chosen layer label, fills txtDx/txtDy and the two dimension status icons from
    ''' the matching result row, then shows only the board outline and that rout layer in the
    ''' viewer.
    ''' </summary>
    Private Sub DisplayValuesAssociatedWithLabel(ByVal strLabelNameWeWant As String)

        'Now, change the look of the button that was clicked to InkWorks style
        Dim ctlCurrent As Control = Nothing
        Dim labNext As Label = Nothing
        For Each ctlCurrent In grpLayerType.Controls
            If ctlCurrent.GetType.Name = "Label" Then
                labNext = ctlCurrent
                Select Case labNext.Name
                    Case "lblPlatedInternalRouts"
                        If labNext.Name = strLabelNameWeWant Then
                            labNext.BackColor = SystemColors.Highlight
                            labNext.ForeColor = SystemColors.HighlightText
                        Else
                            labNext.BackColor = Color.PaleTurquoise
                            labNext.ForeColor = Color.Black
                        End If
                    Case "lblNonPlatedInternalRouts"
                        If labNext.Name = strLabelNameWeWant Then
                            labNext.BackColor = SystemColors.Highlight
                            labNext.ForeColor = SystemColors.HighlightText
                        Else
                            labNext.BackColor = Color.PaleGoldenrod
                            labNext.ForeColor = Color.Black
                        End If
                End Select
            End If
        Next

        'display rout dimensions
        Select Case strLabelNameWeWant
            Case "lblPlatedInternalRouts"
                txtSelectedLayer.Text = "Plated Internal Routs"
                If cstrDimensionResults.Count <> 0 Then
                    For Each strNext In cstrDimensionResults
                        astrNextParts = strNext.Split("|")
                        If astrNextParts(0).Trim = "PlatedInternalRouts" Then
                            txtDx.Text = astrNextParts(1).Trim
                            txtDy.Text = astrNextParts(2).Trim
                            lblStatusXDimension.ImageIndex = intPlatedRoutStatus_Width
                            lblStatusYDimension.ImageIndex = intPlatedRoutStatus_Height
                        End If
                    Next
                End If
            Case "lblNonPlatedInternalRouts"
                txtSelectedLayer.Text = "NonPlated Internal Routs"
                If cstrDimensionResults.Count <> 0 Then
                    For Each strNext In cstrDimensionResults
                        astrNextParts = strNext.Split("|")
                        If astrNextParts(0).Trim = "NonPlatedInternalRouts" Then
                            txtDx.Text = astrNextParts(1).Trim
                            txtDy.Text = astrNextParts(2).Trim
                            lblStatusXDimension.ImageIndex = intNonPlatedRoutStatus_Width
                            lblStatusYDimension.ImageIndex = intNonPlatedRoutStatus_Height
                        End If
                    Next
                End If
        End Select

        Dim strRoutLayerNumber As String = ""
        Dim strBoardOutlineLayerNumber As String = ""

        strBoardOutlineLayerNumber = GetLayerNumberOf("BoardOutline", cstrLayerNames)

        'Set which layer will be displayed on the screen
        Select Case strLabelNameWeWant

            Case "lblPlatedInternalRouts"
                strRoutLayerNumber = GetLayerNumberOf("PlatedInternalRouts", cstrLayerNames)
                WF_DFMResults("", "SetLayerVisibility, Only, " + strBoardOutlineLayerNumber + ", " + strRoutLayerNumber)
                WF_DFMResults("", "SetActiveLayer, " & strRoutLayerNumber)

                'if there are no rout data, there is nothing to select and the status image properties should be set to "Warning", not "Error".  Select-statement fixes this situation
                If intPlatedRoutStatus_Width = 0 And intPlatedRoutStatus_Height = 0 Then
                    SetLabelStatus("lblStatusPlatedInternalRouts", 0)
                Else
                    SelectElementsOutsideOutline("PlatedInternalRouts")
                    SetLabelStatus("lblStatusPlatedInternalRouts", 1)
                End If

            Case "lblNonPlatedInternalRouts"
                strRoutLayerNumber = GetLayerNumberOf("NonPlatedInternalRouts", cstrLayerNames)
                WF_DFMResults("", "SetLayerVisibility, Only, " + strBoardOutlineLayerNumber + ", " + strRoutLayerNumber)
                WF_DFMResults("", "SetActiveLayer, " & strRoutLayerNumber)

                'if there are no rout data, there is nothing to select and the status image properties should be set to "Warning", not "Error".  Select-statement fixes this situation
                If intNonPlatedRoutStatus_Width = 0 And intNonPlatedRoutStatus_Height = 0 Then
                    SetLabelStatus("lblStatusNonPlatedInternalRouts", 0)
                Else
                    SelectElementsOutsideOutline("NonPlatedInternalRouts")
                    SetLabelStatus("lblStatusNonPlatedInternalRouts", 1)
                End If

        End Select

        WF_DFMResults("", "ZoomIn, Home")

        WF_DFMResults("Yes", "")
    End Sub


    ''' <summary>
    ''' Re-reads the specs and sets the same two Contains flags as ControlShouldBeSkipped. It then
    ''' rebuilds one name label and one status image label per rout type inside grpLayerType.
    ''' </summary>
    Public Sub DrawControls()

        Dim cstrDrillRoutSpecs As New Collections.ObjectModel.Collection(Of String)
        'Get a list of the layer types that should be displayed in grpLayerType groupbox.
        cstrDrillRoutSpecs = GetDrillRoutSpecs()

        If cstrDrillRoutSpecs.Count <> 0 Then
            Dim cstrDrillRoutTypes As New Collections.ObjectModel.Collection(Of String)
            'Loop through the layer types and create a label for each
            For Each strNext In cstrDrillRoutSpecs
                astrNextParts = strNext.Split("=")
                Select Case astrNextParts(0).Trim
                    Case "ContainsPlatedInternalRouts"
                        If astrNextParts(1).Trim = "True" Then
                            blnContainsPlatedInternalRouts = True
                            cstrDrillRoutTypes.Add("Plated Internal Routs")
                        Else
                            blnContainsPlatedInternalRouts = False
                        End If
                    Case "ContainsNonPlatedInternalRouts"
                        If astrNextParts(1).Trim = "True" Then
                            blnContainsNonPlatedInternalRouts = True
                            cstrDrillRoutTypes.Add("NonPlated Internal Routs")
                        Else
                            blnContainsNonPlatedInternalRouts = False
                        End If
                    ' Through-hole keys belong to the shared spec list and are accepted here
                    ' without creating a label. Any other key shows the alert.
                    Case "ContainsPlatedThroughHoles"
                    Case "ContainsNonPlatedThroughHoles"
                    Case Else
                        MessageBox.Show("Additional cases need to be handled in CMST_Only_NC_Tools; DrawControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Select
            Next

            'Remove any prior label and status images
            If grpLayerType.Controls.Count <> 0 Then grpLayerType.Controls.Clear()

            'Dynamically create label and next to each labelone status image
            If cstrDrillRoutTypes.Count <> 0 Then

                Dim intLabelHeight As Integer = 25
                Dim intLabelWidth As Integer = 137
                Dim intLabelLeft As Integer = 5
                ' Label i is placed at top 23 + 28*i, so the second label (i = 1) sits at 51. Its
                ' status image goes at left 5 + 137 + 3 = 145 and 2 pixels lower.
                Dim intLabelTop As Integer = 18 + 5
                Dim intVerticalDisplacement As Integer = 23 + 5

                For intLoop = 0 To cstrDrillRoutTypes.Count - 1
                    strNext = cstrDrillRoutTypes(intLoop)

                    'Create a label
                    Dim labNext As New Label
                    ' Spaces are removed, so "Plated Internal Routs" becomes
                    ' "lblPlatedInternalRouts" and its status label
                    ' "lblStatusPlatedInternalRouts". The Select Case strings elsewhere and the
                    ' SetLabelStatus calls depend on these exact names.
                    labNext.Name = "lbl" & strNext.Replace(" ", "")
                    labNext.Parent = grpLayerType '(make it so the label has a parent of the "Number of drill Tools" groupbox)
                    labNext.Left = intLabelLeft
                    labNext.Height = intLabelHeight
                    labNext.Width = intLabelWidth
                    labNext.Top = intLabelTop + (intLoop * intVerticalDisplacement)

                    labNext.ForeColor = SystemColors.ControlText
                    Select Case labNext.Name
                        Case "lblPlatedInternalRouts"
                            labNext.BackColor = Color.PaleGoldenrod
                        Case "lblNonPlatedInternalRouts"
                            labNext.BackColor = Color.PaleTurquoise
                        Case Else
                            MessageBox.Show("Additional cases need to be handled in CMST_Dirll_Data_To_Board_Outline; DrawControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Select
                    labNext.Text = strNext
                    labNext.TextAlign = ContentAlignment.MiddleCenter

                    AddHandler labNext.Click, AddressOf lblLabel_Click

                    'Create the rout data is description status image label
                    Dim labCurrentStatus As New Label
                    labCurrentStatus.Name = "lblStatus" & strNext.Replace(" ", "")
                    labCurrentStatus.Parent = grpLayerType
                    labCurrentStatus.Left = labNext.Left + labNext.Width + 3
                    labCurrentStatus.Width = 22
                    labCurrentStatus.Height = 22
                    labCurrentStatus.Top = labNext.Top + 2
                    labCurrentStatus.BackColor = SystemColors.ControlDark
                    labCurrentStatus.ImageList = imglstRoutDataIsCorrectSize
                    ' Image index 0 is the OK image and 1 the error image, as keyed in
                    ' imglstRoutDataIsCorrectSize. The status variables use the same 0/1 values.
                    labCurrentStatus.ImageIndex = 0
                    labCurrentStatus.Text = ""

                Next

            Else
                MessageBox.Show("Could not retrieve the drill and rout details.  This is a fatal error.  Please contact TeldeVan Technical Support.", "Fatal Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Sets the image of the grpLayerType label with this exact name. If no label matches, nothing
    ''' changes.
    ''' </summary>
    Private Sub SetLabelStatus(ByVal strLabelName As String, intStatus As Integer)
        'change status image for current label

        Dim labCurrent As Label = Nothing
        For Each ctlCurrent As Control In grpLayerType.Controls
            If ctlCurrent.GetType.Name = "Label" Then
                labCurrent = DirectCast(ctlCurrent, Label)
                If labCurrent.Name = strLabelName Then labCurrent.ImageIndex = intStatus
            End If
        Next

    End Sub

    Private Sub lblLabel_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        Dim labClicked As Label = DirectCast(sender, Label)

        DisplayValuesAssociatedWithLabel(labClicked.Name)

    End Sub

    Public Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)
        Dim strDesc As String = ""

        ' The command name is the text before the first comma, for example "GetDimensions" from
        ' "GetDimensions, 3 , All, Full, False". A command with no comma is used whole.
        If DoDFM_EventArgument.IndexOf(","c) = -1 Then
            strDesc = DoDFM_EventArgument
        Else
            Dim astrFunction() As String = DoDFM_EventArgument.Split(",")
            strDesc = astrFunction(0).Trim
        End If

        Select Case strDesc
            Case "GetF10LayerNames"
                If cstrLayerNames.Count <> 0 Then cstrLayerNames.Clear()
                cstrLayerNames = ReadDFMResultsFile(strReturnedFromVMEZQ)
            Case "GetUnits"
                Dim cstrUnitsResults As New Collections.ObjectModel.Collection(Of String)
                cstrUnitsResults = ReadDFMResultsFile(strReturnedFromVMEZQ)
                ' "inch" is normalised to "in" so it compares equal to DFMRuleSetUnits_Size.
                ' Otherwise GetRoutDimensions would convert between two names for the same unit.
                strVMEZUnits = cstrUnitsResults(0).Trim
                Select Case strVMEZUnits
                    Case "inch"
                        strVMEZUnits = "in"
                End Select
            Case "GetDimensions"
                If cstrDimensions.Count <> 0 Then cstrDimensions.Clear()
                cstrDimensions = ReadDFMResultsFile(strReturnedFromVMEZQ)
                GetRoutDimensions(strLayerType)
            Case "GetElementCounts"
                'Get the last layer number in the results (i.e. the first unused layer)
                Dim cstrLayers As New Collections.ObjectModel.Collection(Of String)
                Dim strLastLayerNumber As String = ""
                cstrLayers = ReadDFMResultsFile(strReturnedFromVMEZQ)
                If cstrLayers.Count <> 0 Then
                    ' The last returned line names the highest used layer. One leading character
                    ' is dropped from the text before ":" and the remainder is incremented, so a
                    ' prefix character followed by 12 makes strEmptyLayerNumber "13".
                    strNext = cstrLayers(cstrLayers.Count - 1)
                    astrNextParts = strNext.Split(":")
                    strLastLayerNumber = astrNextParts(0).Trim.Substring(1)
                    Try
                        strEmptyLayerNumber = (CInt(strLastLayerNumber) + 1).ToString
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                End If
            Case "SelectElementsDelimitedBy"
                WF_DFMResults("Yes", "")
            Case "ZoomIn"
            Case Else
        End Select

    End Sub

    ''' <summary>
    ''' Expects exactly one result line of comma-separated fields. Index 1 is left, 2 bottom, 3
    ''' right and 4 top; index 0 is not read. For example, left 0.5 and right 5.5 give a width of
    ''' 5.0. A field that fails to parse stays 0 after its message, so the width or height is still
    ''' computed.
    ''' </summary>
    Private Sub GetRoutDimensions(ByVal strRoutType As String)
        'For the currently selected layer, query VMEZ for the dimensions of the board outline
        If cstrDimensions.Count <> 1 Then
            MessageBox.Show(cstrDimensions.Count.ToString + " line(s) found in response to ""GetDimensions""." + vbCrLf + vbCrLf + "Only one line expected.", "Unexpected Line Count", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Dim dblRoutLeft As Double = 0.0
            Dim dblRoutBottom As Double = 0.0
            Dim dblRoutRight As Double = 0.0
            Dim dblRoutTop As Double = 0.0
            Dim dblRoutWidth As Double = 0.0
            Dim dblRoutHeight As Double = 0.0
            Dim strTempDimensions() As String = cstrDimensions(0).Split(",")
            Try
                dblRoutRight = c2dbl(strTempDimensions(3).Trim, ciUS)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
            Try
                dblRoutLeft = c2dbl(strTempDimensions(1).Trim, ciUS)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
            Try
                dblRoutTop = c2dbl(strTempDimensions(4).Trim, ciUS)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
            Try
                dblRoutBottom = c2dbl(strTempDimensions(2).Trim, ciUS)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
            dblRoutWidth = dblRoutRight - dblRoutLeft
            dblRoutHeight = dblRoutTop - dblRoutBottom

            'Convert between units if required
            If strVMEZUnits <> DFMRuleSetUnits_Size Then
                dblRoutWidth = ConvertNumber(dblRoutWidth, strVMEZUnits, DFMRuleSetUnits_Size)
                dblRoutHeight = ConvertNumber(dblRoutHeight, strVMEZUnits, DFMRuleSetUnits_Size)
            End If

            'Format outgoing variables
            Dim strRoutWidth As String = dblRoutWidth.ToString("###0.###", m_DFMRuleSetCulture)
            Dim strRoutHeight As String = dblRoutHeight.ToString("###0.###", m_DFMRuleSetCulture)

            Select Case strRoutType
                Case "PlatedInternalRouts"
                    ' Row format is "Type | width unit | height unit", for example
                    ' "PlatedInternalRouts | 5.123 mm | 3 mm". DisplayValuesAssociatedWithLabel
                    ' and CalculateResults split on "|" and rely on this order.
                    cstrDimensionResults.Add("PlatedInternalRouts | " + strRoutWidth + " " + DFMRuleSetUnits_Size + " | " + strRoutHeight + " " + DFMRuleSetUnits_Size)
                Case "NonPlatedInternalRouts"
                    cstrDimensionResults.Add("NonPlatedInternalRouts | " + strRoutWidth + " " + DFMRuleSetUnits_Size + " | " + strRoutHeight + " " + DFMRuleSetUnits_Size)
            End Select

        End If

    End Sub

    ''' <summary>
    ''' Copies BoardWidth and BoardHeight from the form report into txtBx/txtBy. When the node is
    ''' absent, GetXMLNode's result equals DocumentElement and the text boxes keep their earlier
    ''' contents.
    ''' </summary>
    Private Sub SetBoardDimensions()

        Dim strBoardWidth As String = ""
        Dim strBoardHeight As String = ""

        Dim xmlDoc As New System.Xml.XmlDocument    'Used to place XML nodes into the save XMZ file's form report
        xmlDoc = GetXMLDocument(XMZFormName)

        'Get the "DFMRules, Board_Dimensions" node from the form report file
        Dim xmlElementNode As System.Xml.XmlNode = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, Board_Dimensions")

        'Return if this Xml node doesn't exist
        If xmlElementNode Is xmlDoc.DocumentElement Then Exit Sub

        If xmlElementNode.HasChildNodes Then
            For Each xmlNextNode As System.Xml.XmlNode In xmlElementNode.ChildNodes
                Select Case xmlNextNode.Name
                    Case "BoardWidth"
                        strBoardWidth = xmlNextNode.InnerText
                        txtBx.Text = strBoardWidth
                    Case "BoardHeight"
                        strBoardHeight = xmlNextNode.InnerText
                        txtBy.Text = strBoardHeight
                    Case "BoardArea"
                    Case Else
                        MessageBox.Show("Additional cases need to be handled in CMST_Rout_Data_Is_Correct_Size; SetBoardDimensions;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Select
            Next

        End If

    End Sub

    ''' <summary>
    ''' Returns "OK" unless some rout width or height is strictly greater than the board's. A rout
    ''' exactly equal to the board size passes, so 100 against 100 is OK and 100.001 is Error. With
    ''' no rows in cstrDimensionResults the result is "OK".
    ''' </summary>
    Private Function CalculateResults() As String
        Dim strValue As String = ""
        Dim dblBoardWidth As Double = 0.0
        Dim dblBoardHeight As Double = 0.0
        Dim dblRoutPicture_Width As Double = 0.0
        Dim dblRoutPicture_Height As Double = 0.0

        'Get board dimensions for comparison later
        strValue = txtBx.Text
        dblBoardWidth = ReturnDoubleValue(strValue)

        strValue = txtBy.Text
        dblBoardHeight = ReturnDoubleValue(strValue)

        ' The status flags are reset on every call so that a ReCheck after corrections clears
        ' errors from the previous run.
        intPlatedRoutStatus_Width = 0
        intPlatedRoutStatus_Height = 0
        intNonPlatedRoutStatus_Width = 0
        intNonPlatedRoutStatus_Height = 0

        CalculateResults = "OK"

        For Each strNext In cstrDimensionResults
            astrNextParts = strNext.Split("|")
            ' This overwrites the field strLayerType, so after the loop it holds the type of the
            ' last row.
            strLayerType = astrNextParts(0).Trim
            strValue = astrNextParts(1).Trim
            dblRoutPicture_Width = ReturnDoubleValue(strValue)
            strValue = astrNextParts(2).Trim
            dblRoutPicture_Height = ReturnDoubleValue(strValue)

            If dblRoutPicture_Width > dblBoardWidth Then
                CalculateResults = "Error"
                Select Case strLayerType
                    Case "PlatedInternalRouts"
                        intPlatedRoutStatus_Width = 1
                    Case "NonPlatedInternalRouts"
                        intNonPlatedRoutStatus_Width = 1
                End Select
            End If

            If dblRoutPicture_Height > dblBoardHeight Then
                CalculateResults = "Error"
                Select Case strLayerType
                    Case "PlatedInternalRouts"
                        intPlatedRoutStatus_Height = 1
                    Case "NonPlatedInternalRouts"
                        intNonPlatedRoutStatus_Height = 1
                End Select
            End If

        Next

    End Function

    ''' <summary>
    ''' Takes the text before the first space and converts it, so "12.5 mm" gives 12.5. If
    ''' conversion fails, a message is shown and the function returns the Double default of 0.
    ''' </summary>
    Private Function ReturnDoubleValue(ByVal strDimension As String) As Double

        'Parse string, looking for the first value seperated by a space character. (i.e. "dddd, mm")
        Dim astrTempStrings() As String = strDimension.Split(" ")
        Try
            Dim ret As Double = astrTempStrings(0).Trim
            Return ret
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Function

    Private Sub SelectElementsOutsideOutline(ByVal strLayerType As String)

        ' GetElementCounts must run first because its handler sets strEmptyLayerNumber, which
        ' every later step in this method uses as the scratch layer.
        WF_DFMResults("", "GetElementCounts, False, False, All")

        'Setup so we can find all elements of the "strlayer" layer that are outside the board outline
        'Get board outline layer number
        Dim strBoardOutlineLayerNumber As String = GetLayerNumberOf("BoardOutline", cstrLayerNames)

        '0). Save the board outline in a temporary file (TempBoardOutline.bin in the temp directory)
        Dim strTargetFileName As String = TempDirectory & "\" & "TempBoardOutline.bin"
        ' The board outline is copied through a temporary file onto the empty layer and converted
        ' to polygons. That copy is used as the boundary for the selection and is deleted
        ' afterwards, so the real outline layer is left as it was.
        WF_DFMResults("", "SaveBinFile, " & strTargetFileName & ", All, True, " + strBoardOutlineLayerNumber)

        '1). Load board in as an NC file (LoadNCFile,path,layer,drillmultiply,numfiles,BOL)
        WF_DFMResults("", "LoadBinFile, " & strTargetFileName & ",100, " & strEmptyLayerNumber & ", BOL")

        '2). Only make this unused copy of the board outline visible
        WF_DFMResults("", "SetLayerVisibility, Only, " & strEmptyLayerNumber)

        '3). Turn traces to polygon
        WF_DFMResults("", "TracesToPolygon, " & strEmptyLayerNumber)

        '4). Get "strlayer" layer layer number
        Dim strCurrentRoutLayerNumber As String = GetLayerNumberOf(strLayerType, cstrLayerNames)
        If strCurrentRoutLayerNumber <> "" Then

            'user saw the drill hole layer turn visible and the board outline layer turn invisible

            '5). Make the layer containing the Through Hole typevisible
            WF_DFMResults("", "SetLayerVisibility, On, " & strBoardOutlineLayerNumber & ", " & strCurrentRoutLayerNumber)

            '6). Select elements on "strlayer" layer that are completely outside the board outline
            WF_DFMResults("", "SelectElementsDelimitedBy, " & strEmptyLayerNumber & ", False, Any, False, " & strCurrentRoutLayerNumber)


            '7). Delete the board outline because we placed a copy of it on strEmptyLayerNumber
            WF_DFMResults("", "DeleteData, " & strEmptyLayerNumber)

            Select Case strLayerType
                Case "PlatedInternalRouts"
                    strLayerType = "Plated Internal Routs"
                Case "NonPlatedInternalRouts"
                    strLayerType = "NonPlated Internal Routs"
            End Select

            MessageBox.Show("One or more elements on the " + strLayerType + " layer either intersect the board outline or are located outside of the board outline." + vbCrLf + vbCrLf +
                    "The offending elements have been selected in ViewMasterEZ." + vbCrLf +
                    "You can press the ""Delete"" key to remove the elements, or you can move them so they are located inside the board outline." + vbCrLf + vbCrLf +
                    "Click on the ""ReCheck"" button after you have made corrections.", "Elements Outside Board Outline", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub

    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)

        Dim xmlDoc As New System.Xml.XmlDocument    'Used to place XML nodes into the save XMZ file's form report
        xmlDoc = GetXMLDocument(XMZFormName)

        'Determine if there is a course matching "DFMForms, Rout_Data_Is_Correct_Size".  If it does, set add more details to it
        Dim xmlCourseNode As System.Xml.XmlNode = XMLReportFile.GetXMLNode(xmlDoc, "DFMForms, Rout_Data_Is_Correct_Size")

        'Return if this Xml node doesn't exist
        If xmlCourseNode Is xmlDoc.DocumentElement Then Exit Sub

        'The xmlCourseNode already exists.  Because we are going to update it, remove current content
        If xmlCourseNode.HasChildNodes Then xmlCourseNode.RemoveAll()

        ' A skipped control still saves the document so the form report stays in step.
        If blnControlShouldBeSkipped = True Then
            'The current control is not displayed.  
            'Update the form report XMZ file's XMLNode
            SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName + "|" + xmlDoc.InnerXml)
            Exit Sub
        End If

        Dim ctlNext As Control = Nothing
        Dim labNext As Label = Nothing
        Dim txtNext As TextBox = Nothing
        For Each ctlNext In pnlBottom.Controls
            If ctlNext.GetType.Name = "Label" Then
                labNext = ctlNext
                'Bug 24204: only write out NC tool number status labels
                If labNext.Name.Length > 9 Then
                    If labNext.Name.Substring(0, 9) = "lblStatus" Then
                        'Create and populate new label's node 
                        Dim xmlLabelCourseElement As Xml.XmlElement = xmlDoc.CreateElement("Label")

                        Dim xmlLabelNameTag As Xml.XmlElement = xmlDoc.CreateElement("Name")
                        xmlLabelNameTag.InnerText = labNext.Name
                        xmlLabelCourseElement.AppendChild(xmlLabelNameTag)

                        Dim xmlImageIndexTag As Xml.XmlElement = xmlDoc.CreateElement("ImageIndex")
                        xmlImageIndexTag.InnerText = labNext.ImageIndex.ToString
                        xmlLabelCourseElement.AppendChild(xmlImageIndexTag)

                        'Add new graphics node under the DFMCourse node.
                        xmlCourseNode.AppendChild(xmlLabelCourseElement)

                    End If

                End If
            Else
                If ctlNext.GetType.Name = "TextBox" Then
                    txtNext = ctlNext
                    'Create and populate new Textbox's node 
                    Dim xmlTextBoxCourseElement As Xml.XmlElement = xmlDoc.CreateElement("TextBox")

                    Dim xmlTextBoxNameTag As Xml.XmlElement = xmlDoc.CreateElement("Name")
                    xmlTextBoxNameTag.InnerText = txtNext.Name
                    xmlTextBoxCourseElement.AppendChild(xmlTextBoxNameTag)

                    Dim xmlTextTag As Xml.XmlElement = xmlDoc.CreateElement("Text")
                    xmlTextTag.InnerText = txtNext.Text
                    xmlTextBoxCourseElement.AppendChild(xmlTextTag)

                    'Add new graphics node under the DFMCourse node.
                    xmlCourseNode.AppendChild(xmlTextBoxCourseElement)
                End If
            End If
        Next

        'Update the form report XMZ file's XMLNode
        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName + "|" + xmlDoc.InnerXml)

    End Sub


    ''' <summary>
    ''' Returns three entries in order: status, error count and warning count. A skipped control
    ''' returns "OK", "0", "0" without running the check.
    ''' </summary>
    Public Overrides Function RunDFMReview() As Collections.ObjectModel.Collection(Of String)

        RunDFMReview = New Collections.ObjectModel.Collection(Of String)
        If ControlShouldBeSkipped() = True Then
            'If there are no internal routs, then return an "OK" status
            DFMStatus = "OK"
            RunDFMReview.Add(DFMStatus)
            RunDFMReview.Add("0")
            RunDFMReview.Add("0")
            Exit Function
        End If

        'Check the rout data to see if the rout followed the manufacturers guidelines
        PerformCheck()

        'Update the form report
        UpdateFormReport(XMZFormName)

        'Return the "status" code, "ErrorQty" and "WarningQty"
        Me.Cursor = Cursors.WaitCursor
        RunDFMReview.Add(DFMStatus)
        RunDFMReview.Add(ErrorQty.ToString)     'Convert from Integer to String
        RunDFMReview.Add(WarningQty.ToString)   'Convert from Integer to String
        Me.Cursor = Cursors.Arrow

    End Function

End Class
