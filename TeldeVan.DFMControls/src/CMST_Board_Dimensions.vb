''' <summary>
''' Checks a board's outline size against the rule set's size and area limits and shows a pass or
''' fail icon for each limit row. The first load registers TextChanged handlers on the six
''' measured-value boxes, fills the limit boxes from rule-set properties and hides the area row for
''' some vendors. A check sends layer-name, unit and dimension requests through WF_DFMResults, and
''' ProcessDFMResults handles each reply by its command text. For the dimension reply it computes
''' width, height and area, writes them into the boxes so that TextChanged sets each icon and
''' strErrorMessage, and then CheckResults sets DFMStatus. UpdateFormReport writes the measured
''' values into the form's XML.
''' </summary>
Public Class CMST_Board_Dimensions
    Inherits TeldeVan.DFMControls.DFMUserControl

    '  This component is meant to be a self-contained DFM check workstep and
    '  part of the self-contained construction component. It should not
    '  be hooked into the RunDFM... processes. Instead, it should perform
    '   its own RunDFM... processes via this component's supporting properties,
    '  functions and subroutines.

    Dim blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' Holds the message of the last failing row written by txtTB_TextChanged; each check starts by
    ''' clearing it. Any non-empty value makes CheckResults ask the user whether to abandon.
    ''' </summary>
    Dim strErrorMessage As String = ""
    ''' <summary>
    ''' Filled from the GetF10LayerNames reply; GetBoardDimensions looks up the BoardOutline layer
    ''' number in it right after requesting it.
    ''' </summary>
    Dim cstrLayerNames As New ObjectModel.Collection(Of String)
    Dim cstrColorPalette As New ObjectModel.Collection(Of String)
    ''' <summary>
    ''' The larger and smaller of the two maximum axis limits, with their unit text, set by
    ''' AssignDFMParamters. DetermineDimensions gives the larger one to the longer board side. For
    ''' example, with limits of 12 and 18, a 15 x 10 board gets an X limit of 18 and a Y limit of
    ''' 12.
    ''' </summary>
    Dim strMaximumOfXOrY As String = ""
    Dim strMinimumOfXOrY As String = ""
    ''' <summary>
    ''' Lines of the GetDimensions reply; exactly one line is expected.
    ''' </summary>
    Dim cstrDimensions As New ObjectModel.Collection(Of String)

    ''' <summary>
    ''' Runs only once, behind blnMeLoadedAlready; adding the handlers again would run the check
    ''' twice for each text change.
    ''' </summary>
    Private Sub AddEventHandlers()
        AddHandler txtXMaximumMyBoard.TextChanged, AddressOf txtTB_TextChanged
        AddHandler txtYMaximumMyBoard.TextChanged, AddressOf txtTB_TextChanged
        AddHandler txtXMinimumMyBoard.TextChanged, AddressOf txtTB_TextChanged
        AddHandler txtYMinimumMyBoard.TextChanged, AddressOf txtTB_TextChanged
        AddHandler txtXYMaximumMyBoard.TextChanged, AddressOf txtTB_TextChanged
        AddHandler txtXYMinimumMyBoard.TextChanged, AddressOf txtTB_TextChanged

    End Sub

    Private Sub btnReCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReCheck.Click
        GetBoardDimensions()
    End Sub
    ''' <summary>
    ''' Chooses the limit box by the sender's name and compares the leading numbers of the two
    ''' texts. Maximum rows fail only when the value is strictly greater and minimum rows only when
    ''' it is strictly smaller, so equal values pass. Icon 1 marks a failure and icon 0 a pass.
    ''' strErrorMessage is never cleared here, so a failure from an earlier row stays set even when
    ''' later rows pass.
    ''' </summary>
    Private Sub txtTB_TextChanged(ByVal sender As System.Object, ByVal ea As System.EventArgs)
        Dim txtTB As TextBox = CType(sender, TextBox)
        ' Passing m_DFMRuleSetCulture makes GetNumericValue take its c2Dbl branch.
        Dim dblMyNumericValue As Double = GetNumericValue(txtTB.Text, m_DFMRuleSetCulture)
        Dim dblNumericValue As Double = 0
        Select Case txtTB.Name
            Case "txtXMaximumMyBoard"
                dblNumericValue = GetNumericValue(txtXMaximumLimits.Text, m_DFMRuleSetCulture)
                If (dblMyNumericValue > dblNumericValue) Then
                    lblXMaximumStatus.ImageIndex = 1
                    strErrorMessage = "Your PCB is too large."
                Else
                    lblXMaximumStatus.ImageIndex = 0
                End If
            Case "txtYMaximumMyBoard"
                dblNumericValue = GetNumericValue(txtYMaximumLimits.Text, m_DFMRuleSetCulture)
                If (dblMyNumericValue > dblNumericValue) Then
                    lblYMaximumStatus.ImageIndex = 1
                    strErrorMessage = "Your PCB is too large."
                Else
                    lblYMaximumStatus.ImageIndex = 0
                End If
            Case "txtXMinimumMyBoard"
                dblNumericValue = GetNumericValue(txtXMinimumLimits.Text, m_DFMRuleSetCulture)
                If (dblMyNumericValue < dblNumericValue) Then
                    lblXMinimumStatus.ImageIndex = 1
                    strErrorMessage = "Your PCB is too small."
                Else
                    lblXMinimumStatus.ImageIndex = 0
                End If
            Case "txtYMinimumMyBoard"
                dblNumericValue = GetNumericValue(txtYMinimumLimits.Text, m_DFMRuleSetCulture)
                If (dblMyNumericValue < dblNumericValue) Then
                    lblYMinimumStatus.ImageIndex = 1
                    strErrorMessage = "Your PCB is too small."
                Else
                    lblYMinimumStatus.ImageIndex = 0
                End If
            Case "txtXYMaximumMyBoard"
                dblNumericValue = GetNumericValue(txtXYMaximumLimits.Text, m_DFMRuleSetCulture)
                If (dblMyNumericValue > dblNumericValue) Then
                    lblXYMaximumStatus.ImageIndex = 1
                    strErrorMessage = "The PCB area is too large."
                Else
                    lblXYMaximumStatus.ImageIndex = 0
                End If
            Case "txtXYMinimumMyBoard"
                dblNumericValue = GetNumericValue(txtXYMinimumLimits.Text, m_DFMRuleSetCulture)
                If (dblMyNumericValue < dblNumericValue) Then
                    lblXYMinimumStatus.ImageIndex = 1
                    strErrorMessage = "The PCB area is too small."
                Else
                    lblXYMinimumStatus.ImageIndex = 0
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Setup is done in LoadDFMControlFromFormReport, not here.
    ''' </summary>
    Private Sub SCQT_Board_Dimensions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)

        ' Handlers, limits and visibility are set up only on the first call; later calls only
        ' reset the Back and Float button states.
        If blnMeLoadedAlready = False Then
            AddEventHandlers()
            AssignDFMParamters()
            DetermineControlVisibility()

            blnMeLoadedAlready = True
        End If

        Call SetEZPCBQuoteProperty("BackButtonStatus", "Enabled")
        Call SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")

    End Sub

    ''' <summary>
    ''' CheckResults later reads these three values to decide whether to advance to the next form
    ''' automatically.
    ''' </summary>
    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)

        AutoOrManual = strAutoOrManual
        StopAfter = strStopAfter
        DFMTitle = strDFMTitle

        PerformCheck()

    End Sub
    Private Sub PerformCheck()

        Call GetBoardDimensions()

    End Sub

    Private Sub DetermineControlVisibility()

        ' For the two listed vendor names the whole area row is hidden. Its boxes still get text
        ' from DetermineDimensions and are still checked by txtTB_TextChanged.
        Select Case VendorName
            Case "Test", "BralaRel"
                lblXTimesYMax.Visible = False
                lblXTimesYMin.Visible = False
                lblXTimesYMaximum.Visible = False
                lblXTimesYMinimum.Visible = False
                lblXYMaximumStatus.Visible = False
                lblXYMinimumStatus.Visible = False
                txtXYMaximumLimits.Visible = False
                txtXYMinimumLimits.Visible = False
                txtXYMaximumMyBoard.Visible = False
                txtXYMinimumMyBoard.Visible = False
            Case Else

        End Select


    End Sub

    ''' <summary>
    ''' Each request goes through WF_DFMResults. The layer names must be present before
    ''' GetLayerNumberOf, and the units must be present before the dimension reply is converted in
    ''' DetermineDimensions.
    ''' </summary>
    Private Sub GetBoardDimensions()

        Dim strBoarOutlineLayerNum As String = ""
        strErrorMessage = ""

        Call WF_DFMResults("No", "GetF10LayerNames")
        Call WF_DFMResults("No", "GetUnits")

        ' Looks up the outline layer's number by name in the list just filled from the layer-name
        ' reply.
        strBoarOutlineLayerNum = GetLayerNumberOf("BoardOutline", cstrLayerNames)

        ' The command and its parameters form one comma-separated string; ProcessDFMResults splits
        ' it on commas and dispatches on the first part.
        Call WF_DFMResults("No", "GetDimensions" & ", " & strBoarOutlineLayerNum & " , " & "All" & ", " & "Centerline" & ", " & "False")
        'Commands: "GetDimensions", Params: "30, All, Centerline, False", Layer 30 = BoardOutline layer
        'VMEZ returns: "Dimensions, 30, 0, 0, 12.5631, 14.016

        Call WF_DFMResults("Yes", "")

    End Sub
    ''' <summary>
    ''' Takes the text before the first space, so "12.5 in" gives "12.5"; with no space the whole
    ''' text is used. The culture's name picks the conversion: the first case wins if both names are
    ''' equal, and a name matching neither returns 0. A failed conversion shows its message and also
    ''' returns 0.
    ''' </summary>
    Private Function GetNumericValue(ByVal strText As String, ByVal cinfo As Globalization.CultureInfo) As Double
        Dim dblNumericValue As Double = 0
        Dim intSpacePosition As Integer = strText.IndexOf(" "c)
        ' With no space, the whole text is taken as the number.
        If intSpacePosition = -1 Then intSpacePosition = strText.Length
        Dim strText_Number As String = strText.Substring(0, intSpacePosition)
        Try
            Select Case cinfo.Name
                Case m_DFMRuleSetCulture.Name
                    dblNumericValue = c2Dbl(strText_Number, m_DFMRuleSetCulture)
                Case ciCurrentCulture.Name
                    ' Assigning a String to a Double makes VB convert it with the current culture.
                    dblNumericValue = strText_Number
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        Return dblNumericValue
    End Function
    Public Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)

        ' This property stuff needs to be dispensed with or modified to use the
        ' properties for this class, not the DFM RuleSet properties

        Dim strCommand As String = ""
        ' Split on commas; only the first element, trimmed, is used as the command name.
        Dim cstrCommands() As String

        ' Parse the DoDFM event argument.
        If DoDFM_EventArgument.IndexOf(","c) <> -1 Then
            ' We have a command and parameters
            cstrCommands = DoDFM_EventArgument.Split(","c)
            strCommand = cstrCommands(0).Trim
        Else
            ' We only have a command
            strCommand = DoDFM_EventArgument
        End If

        Select Case strCommand
            Case "GetF10LayerNames"
                ' The list is replaced by the one ReadDFMResultsFile returns, not appended to.
                If cstrLayerNames.Count <> 0 Then cstrLayerNames.Clear()
                cstrLayerNames = ReadDFMResultsFile(strReturnedFromVMEZQ)
            Case "GetUnits"
                Dim cstrUnits As New ObjectModel.Collection(Of String)
                cstrUnits = ReadDFMResultsFile(strReturnedFromVMEZQ)
                ' Only the first line of the units reply is used. "inch" is shortened to "in" so
                ' that the comparison with DFMRuleSetUnits_Size and ConvertNumber in
                ' DetermineDimensions see the short form.
                strVMEZUnits = cstrUnits(0).Trim
                Select Case strVMEZUnits
                    Case "inch"
                        strVMEZUnits = "in"
                End Select
            Case "GetDimensions"
                If cstrDimensions.Count <> 0 Then cstrDimensions.Clear()
                cstrDimensions = ReadDFMResultsFile(strReturnedFromVMEZQ)
                ' DetermineDimensions must run first, because it fills the boxes and
                ' strErrorMessage that CheckResults reads. When the line count is not one it only
                ' shows a message, and the status becomes Error.
                Call DetermineDimensions()
                If cstrDimensions.Count = 1 Then
                    Call CheckResults()
                Else
                    DFMStatus = "Error"
                End If
        End Select

    End Sub
    Private Sub DetermineDimensions()
        ' Any count other than one displays nothing new, and the step is then left in Error.
        If cstrDimensions.Count <> 1 Then
            MessageBox.Show(cstrDimensions.Count.ToString & " line(s) found in response to " & Chr(34) & "GetDimensions" & Chr(34) & "." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "Only one line expected.", "Unexpected Line Count", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Else
            Dim dblBoardOutlineXCoordinateMax As Double = 0
            Dim dblBoardOutlineXCoordinateMin As Double = 0
            Dim dblBoardOutlineYCoordinateMax As Double = 0
            Dim dblBoardOutlineYCoordinateMin As Double = 0
            Dim dblBoardSizeX As Double = 0
            Dim dblBoardSizeY As Double = 0
            Dim dblBoardArea As Double = 0
            Dim strMyBoardSizeX As String
            Dim strMyBoardSizeY As String
            Dim strMyBoardArea As String
            ' Fields 1 and 3 are read as X minimum and maximum, and fields 2 and 4 as Y minimum
            ' and maximum. All four are parsed with ciUS whatever the rule-set culture is. Each
            ' parse has its own Try, so a bad field shows its message and leaves only that value
            ' at 0.
            Dim cstrSizeData() As String = cstrDimensions(0).Split(","c)
            Try
                dblBoardOutlineXCoordinateMax = c2dbl(cstrSizeData(3).Trim, ciUS)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
            Try
                dblBoardOutlineXCoordinateMin = c2dbl(cstrSizeData(1).Trim, ciUS)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
            Try
                dblBoardOutlineYCoordinateMax = c2dbl(cstrSizeData(4).Trim, ciUS)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
            Try
                dblBoardOutlineYCoordinateMin = c2dbl(cstrSizeData(2).Trim, ciUS)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
            ' Size is the maximum minus the minimum; for example, X from 0 to 12.5631 gives
            ' 12.5631.
            dblBoardSizeX = dblBoardOutlineXCoordinateMax - dblBoardOutlineXCoordinateMin
            dblBoardSizeY = dblBoardOutlineYCoordinateMax - dblBoardOutlineYCoordinateMin
            ' Conversion happens only when the reply's units differ from the rule set's size
            ' units.
            If DFMRuleSetUnits_Size <> strVMEZUnits Then
                dblBoardSizeX = ConvertNumber(dblBoardSizeX, strVMEZUnits, DFMRuleSetUnits_Size)
                dblBoardSizeY = ConvertNumber(dblBoardSizeY, strVMEZUnits, DFMRuleSetUnits_Size)
            End If
            ' Computed after conversion, so the area is in squared rule-set units.
            dblBoardArea = dblBoardSizeX * dblBoardSizeY
            ' Use m_DFMRuleSetCulture to ensure all displayed numbers are consist
            strMyBoardSizeX = dblBoardSizeX.ToString("####0.000", m_DFMRuleSetCulture)
            ' "####0.000" always gives at least one integer digit and three decimals, so 12.5631
            ' shows as "12.563". "#####0.0" rounds an area of 176.0844 to "176.1".
            strMyBoardSizeY = dblBoardSizeY.ToString("####0.000", m_DFMRuleSetCulture)
            strMyBoardArea = dblBoardArea.ToString("#####0.0", m_DFMRuleSetCulture)
            ' The longer side gets the larger maximum limit. For example, sizes 15 and 10 put
            ' strMaximumOfXOrY in the X box. Equal sides also give X the larger limit.
            If dblBoardSizeX >= dblBoardSizeY Then
                txtXMaximumLimits.Text = strMaximumOfXOrY
                txtYMaximumLimits.Text = strMinimumOfXOrY
            Else
                txtXMaximumLimits.Text = strMinimumOfXOrY
                txtYMaximumLimits.Text = strMaximumOfXOrY
            End If
            ' Each assignment raises TextChanged, which sets that row's status icon and possibly
            ' strErrorMessage before CheckResults runs. A text identical to the current one raises
            ' no event, so every row is checked again below. Maximum and Minimum boxes get the same
            ' value because each is checked against a different limit.
            txtXMaximumMyBoard.Text = strMyBoardSizeX & " " & DFMRuleSetUnits_Size
            txtXMinimumMyBoard.Text = strMyBoardSizeX & " " & DFMRuleSetUnits_Size
            txtYMaximumMyBoard.Text = strMyBoardSizeY & " " & DFMRuleSetUnits_Size
            txtYMinimumMyBoard.Text = strMyBoardSizeY & " " & DFMRuleSetUnits_Size
            txtXYMaximumMyBoard.Text = strMyBoardArea & " sq " & DFMRuleSetUnits_Size
            txtXYMinimumMyBoard.Text = strMyBoardArea & " sq " & DFMRuleSetUnits_Size
            For Each txtTB As TextBox In {txtXMaximumMyBoard, txtXMinimumMyBoard, txtYMaximumMyBoard, txtYMinimumMyBoard, txtXYMaximumMyBoard, txtXYMinimumMyBoard}
                txtTB_TextChanged(txtTB, EventArgs.Empty)
            Next
        End If
      
    End Sub
    ''' <summary>
    ''' A failure prompts Yes/No: Yes sends DFMCancel and No sets Error so the size can be changed.
    ''' A pass sets OK and, outside review mode, enables Next. In Auto mode it then advances, unless
    ''' this step's title is the stop-after title.
    ''' </summary>
    Private Sub CheckResults()
        If strErrorMessage <> "" Then
            Select Case MessageBox.Show(strErrorMessage & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "Do you want to abandon the DFM checks?" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "Click " & Chr(34) & "Yes" & Chr(34) & " to terminate the process." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "Click " & Chr(34) & "No" & Chr(34) & " if you wish to change the board size and continue.", "PCB does not fit the selected process.", MessageBoxButtons.YesNo)
                Case Windows.Forms.DialogResult.Yes
                    Call WF_DFMResults("No", "DFMCancel")
                Case Windows.Forms.DialogResult.No
                    DFMStatus = "Error"
            End Select
        Else
            ' During a review run only the status is set, with no button or navigation changes.
            If blnRunningDFMReview Then
                DFMStatus = "OK"
            Else
                DFMStatus = "OK"
                SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
                If AutoOrManual = "Auto" Then
                    If StopAfter <> DFMTitle Then
                        ' Let the code advance to the next form.
                        SetEZPCBQuoteProperty("Advance", "True")
                    End If
                End If
            End If
        End If
    End Sub
    Private Sub AssignDFMParamters()

        Dim dblMyPCBSizeX As Double = 0
        Dim dblMyPCBSizeY As Double = 0

        Try
            ' The number is the text before the first space, read with the rule-set culture. Text
            ' with no space makes IndexOf return -1 and Substring throw. The empty Catch then
            ' leaves both strings as they were, which is empty on the first load.
            dblMyPCBSizeX = c2Dbl(MaximumPCBSizeXAxis.Substring(0, MaximumPCBSizeXAxis.IndexOf(" ")).Trim, m_DFMRuleSetCulture)
            dblMyPCBSizeY = c2Dbl(MaximumPCBSizeYAxis.Substring(0, MaximumPCBSizeYAxis.IndexOf(" ")).Trim, m_DFMRuleSetCulture)
            ' Equal limits take the first branch, so the X limit counts as the minimum.
            If dblMyPCBSizeX <= dblMyPCBSizeY Then
                ' Any PCB > 12" must have X <= 12.
                strMinimumOfXOrY = MaximumPCBSizeXAxis
                strMaximumOfXOrY = MaximumPCBSizeYAxis
            Else
                ' Any PCB > 12" must have Y <= 12.
                strMinimumOfXOrY = MaximumPCBSizeYAxis
                strMaximumOfXOrY = MaximumPCBSizeXAxis
            End If
        Catch ex As Exception
        End Try
        ' Built after the Try, so the text uses whatever strMinimumOfXOrY holds at this point.
        lblRequirements.Text = "The maximum board size is" & Chr(13) & Chr(10) & MaximumPCBSizeXAxis & " x " & MaximumPCBSizeYAxis & "." & Chr(13) & Chr(10) & "Either X or Y but not both" & Chr(13) & Chr(10) & "can be > " & strMinimumOfXOrY & "."
        ' The limit boxes first show the raw X and Y limits. DetermineDimensions later replaces
        ' the two maximum limits according to the board's orientation.
        txtXMaximumLimits.Text = MaximumPCBSizeXAxis
        txtXMinimumLimits.Text = MinimumPCBSizeXAxis
        txtYMaximumLimits.Text = MaximumPCBSizeYAxis
        txtYMinimumLimits.Text = MinimumPCBSizeYAxis
        txtXYMaximumLimits.Text = MaximumPCBArea
        txtXYMinimumLimits.Text = MinimumPCBArea

    End Sub

    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)

        Dim xmlDoc As New Xml.XmlDocument
        Dim BoardWidthElement As Xml.XmlElement
        Dim BoardHeightElement As Xml.XmlElement
        Dim BoardAreaElement As Xml.XmlElement

        ' Get the existing form data    
        xmlDoc = GetXMLDocument(XMZFormName)

        ' Loads the saved form XML by XMZFormName and rebuilds the Board_Dimensions children from
        ' the Maximum boxes, which hold the same text as the Minimum boxes. The whole document
        ' goes back through the SaveXMZFile property as the form name, "|", and the XML.
        Dim BoardDimensionsNode As Xml.XmlNode = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, Board_Dimensions")
        ' Clear out the child nodes of Board_Dimensions
        If BoardDimensionsNode.HasChildNodes = True Then
            ' The count is taken once before the loop, and each pass removes the current first
            ' child, so every child is removed.
            For intLoop = 0 To BoardDimensionsNode.ChildNodes.Count - 1
                Dim aChildNode As Xml.XmlNode = BoardDimensionsNode.FirstChild
                BoardDimensionsNode.RemoveChild(aChildNode)
            Next
        End If

        ' Add back child nodes.
        BoardWidthElement = xmlDoc.CreateElement("BoardWidth")
        BoardWidthElement.InnerText = txtXMaximumMyBoard.Text
        BoardDimensionsNode.AppendChild(BoardWidthElement)

        BoardHeightElement = xmlDoc.CreateElement("BoardHeight")
        BoardHeightElement.InnerText = txtYMaximumMyBoard.Text
        BoardDimensionsNode.AppendChild(BoardHeightElement)

        BoardAreaElement = xmlDoc.CreateElement("BoardArea")
        BoardAreaElement.InnerText = txtXYMaximumMyBoard.Text
        BoardDimensionsNode.AppendChild(BoardAreaElement)

        Call SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & xmlDoc.InnerXml)

    End Sub
   
    ' <summary>
    '  This function will run initialize the DFM control and then performs all the DFM tests
    '  from serving as a program custom module set as DFM process (i.e. the same function
    '  called within the RunCustomModule sub).
    ' </summary>
    Public Overrides Function RunDFMReview() As ObjectModel.Collection(Of String)

        ' Setup runs here if the control has not been loaded yet, so a review works without the
        ' form being shown.
        If blnMeLoadedAlready = False Then
            LoadDFMControlFromFormReport("")
        End If

        Dim cstrProperties As New ObjectModel.Collection(Of String)
        ' The wait cursor covers the whole dimension request and check, which runs before the
        ' report is written.
        Cursor = Cursors.WaitCursor
        Call GetBoardDimensions()
        Cursor = Cursors.Arrow
        Call UpdateFormReport(XMZFormName)
        ' The returned list holds, in order, the status, the error count and the warning count.
        cstrProperties.Add(DFMStatus)
        cstrProperties.Add(ErrorQty.ToString)
        cstrProperties.Add(WarningQty.ToString)
        Return cstrProperties
    End Function
End Class
