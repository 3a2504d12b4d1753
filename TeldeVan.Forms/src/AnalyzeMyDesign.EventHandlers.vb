' Runs the design-for-manufacturing (DFM) analysis form: the form's Load handler reads the
' drill/rout flags, builds the rule tree and loads the working XML document. btnStart_Click then
' moves through three phases (collect, calculate, check), setting strDFMState before each one.
' tvDFM_AfterSelect reads strDFMState to decide what to do with nodes selected by code, while
' nodes picked by the user only show their stored status. The check boxes choose which rule set's
' results are shown. The buttons pass the chosen action and its argument to SetEZPCBQuoteProperty
' and usually close the form, so later steps happen outside this form.
Imports TeldeVan.DFMControls
Imports System.Xml
Imports System.IO
Imports System.Globalization
Imports System.Collections.ObjectModel

Partial Public Class AnalyzeMyDesign
    Inherits System.Windows.Forms.Form

#Region " Variables "

#End Region

#Region " Controls "
#End Region


#Region " Procedures "


    ''' <summary>
    ''' The Action value decides the path. ByKeyboard and ByMouse run the same display-only steps.
    ''' Any other action, such as a selection made by code, is dispatched on strDFMState and only
    ''' after the form has loaded and btnStart_Click has set blnDFMChecksStarted, so selections made
    ''' while the tree is being built do nothing.
    ''' </summary>
    Private Sub tvDFM_AfterSelect(ByVal sender As System.Object, ByVal tvea As System.Windows.Forms.TreeViewEventArgs)
        'A node selected with the keyboard or the mouse only shows its status, it does not calculate it.
        'A node selected by code is processed according to the current DFM state.
        If tvea.Action = TreeViewAction.ByKeyboard Then
            Me.lblDFMRuleName.Text = tvDFM.SelectedNode.Name
            SetTreeViewNodeColors()
            Me.btnRunSelectedDFMRule.Enabled = False
            ' The node's image index holds its status. The run button is enabled only for a
            ' Warning or Cross_Error node, and only while the rule set being viewed is the one the
            ' run uses (m_SelectedDFMRuleSetName).
            Select Case tvDFM.SelectedNode.SelectedImageIndex
                Case DFM_Item.Warning, DFM_Item.Cross_Error
                    If strDFMRuleSetNameToCheck = m_SelectedDFMRuleSetName Then
                        Me.btnRunSelectedDFMRule.Enabled = True
                    End If
            End Select
            UpdateStatusMessage(Me.tvDFM.SelectedNode.Name)
        ElseIf tvea.Action = TreeViewAction.ByMouse Then
            Me.lblDFMRuleName.Text = tvDFM.SelectedNode.Name
            SetTreeViewNodeColors()
            Me.btnRunSelectedDFMRule.Enabled = False
            Select Case tvDFM.SelectedNode.SelectedImageIndex
                Case DFM_Item.Warning, DFM_Item.Cross_Error
                    If strDFMRuleSetNameToCheck = m_SelectedDFMRuleSetName Then
                        Me.btnRunSelectedDFMRule.Enabled = True
                    End If
            End Select
            UpdateStatusMessage(Me.tvDFM.SelectedNode.Name)
        Else
            ' Both guards are needed because BuildTreeView runs in Load before blnMeLoadedAlready
            ' is set, and the tree exists before any analysis has started.
            If Not (blnMeLoadedAlready) Then Exit Sub
            If Not blnDFMChecksStarted Then Exit Sub
            Me.lblDFMRuleName.Text = tvDFM.SelectedNode.Name
            SetTreeViewNodeColors()
            Select Case strDFMState
                Case "Collect DFM Info"
                    ' RunDFMCheck returns the string "OK" on success. Any other result leaves the
                    ' node as it is unless strDialogResult is "Abort", in which case the whole
                    ' form closes with DialogResult.Abort.
                    If RunDFMCheck(Me.tvDFM.SelectedNode.Name) = "OK" Then
                        ' Only the last sibling (the node with no NextNode) gets the Analyze image
                        ' here, which marks the end of the collect pass.
                        If tvDFM.SelectedNode.NextNode Is Nothing Then
                            tvDFM.SelectedNode.ImageIndex = DFM_Item.Analyze
                            tvDFM.SelectedNode.SelectedImageIndex = DFM_Item.Analyze
                        End If
                    Else
                        If strDialogResult = "Abort" Then
                            Me.DialogResult = Windows.Forms.DialogResult.Abort
                            Me.Close()
                        End If
                    End If
                Case "Calculate DFM Results"
                    CalculateDFMResult(Me.tvDFM.SelectedNode.Name)
                    If tvDFM.SelectedNode.NextNode Is Nothing Then
                        tvDFM.SelectedNode.ImageIndex = DFM_Item.Calculate
                        tvDFM.SelectedNode.SelectedImageIndex = DFM_Item.Calculate
                    End If
                Case "Check DFM Results"
                    ' EvaluateResults returns a status value that is used directly as the image
                    ' index, so its values must match the DFM_Item image indices (for example
                    ' Warning or Cross_Error).
                    intStatus = EvaluateResults(tvDFM.SelectedNode.Name)
                    tvDFM.SelectedNode.ImageIndex = intStatus
                    tvDFM.SelectedNode.SelectedImageIndex = intStatus
                    Me.btnRunSelectedDFMRule.Enabled = False
                    Select Case tvDFM.SelectedNode.SelectedImageIndex
                        Case DFM_Item.Warning, DFM_Item.Cross_Error
                            If strDFMRuleSetNameToCheck = m_SelectedDFMRuleSetName Then
                                Me.btnRunSelectedDFMRule.Enabled = True
                            End If
                    End Select
                    UpdateStatusMessage(Me.tvDFM.SelectedNode.Name)
                Case "Review Results"
                    UpdateStatusMessage(Me.tvDFM.SelectedNode.Name)
            End Select
        End If

    End Sub
    ''' <summary>
    ''' Resets the UI to an unknown state, loads the selected rule set and then runs the phases in
    ''' order. strDFMState is updated before each phase so that code-driven selections in
    ''' tvDFM_AfterSelect do the work of that phase.
    ''' </summary>
    Private Sub btnStart_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim strDFMRulesXMZFile As String

        btnGenerateReports.Enabled = False
        btnGetAQuote.Enabled = False
        btnSendToTeldeVan.Enabled = False

        chkShow0.Enabled = False
        chkShow1.Enabled = False
        chkShow2.Enabled = False

        lblOKCount.Text = "TBD"
        lblWarningCount.Text = "TBD"
        lblErrorCount.Text = "TBD"
        ' Only the top-level nodes of tvDFM are reset to Question; child nodes keep their image
        ' indices.
        For Each tnInspection As TreeNode In tvDFM.Nodes
            tnInspection.ImageIndex = DFM_Item.Question
            tnInspection.SelectedImageIndex = DFM_Item.Question
        Next
        lblStatus0.ImageIndex = DFM_Item.Question
        lblStatus1.ImageIndex = DFM_Item.Question
        lblStatus2.ImageIndex = DFM_Item.Question
        chkShow0.Checked = False
        chkShow1.Checked = False
        chkShow2.Checked = False
        btnRunSelectedDFMRule.Enabled = False

        'Clear out all collections.
        If cstrOnlyNCTools.Count <> 0 Then cstrOnlyNCTools.Clear()
        If cstrDrillDataIsCorrectSize.Count <> 0 Then cstrDrillDataIsCorrectSize.Clear()
        If cstrRoutDataIsCorrectSize.Count <> 0 Then cstrRoutDataIsCorrectSize.Clear()
        If cstrOnlyPresetSizes.Count <> 0 Then cstrOnlyPresetSizes.Clear()
        If cstrIntersectingHoles.Count <> 0 Then cstrIntersectingHoles.Clear()
        If cstrHoleSpacing.Count <> 0 Then cstrHoleSpacing.Clear()
        If cstrMinimumDrillClearancePerLayer.Count <> 0 Then cstrMinimumDrillClearancePerLayer.Clear()
        If cstrRoutData.Count <> 0 Then cstrRoutData.Clear()
        If cstrRoutInfo.Count <> 0 Then cstrRoutInfo.Clear()

        'Setup the DFMResults embedded browser tool with the information it will need when you run any
        'DFM Rule Set Inspection.
        WF_DFMResults("", "GetUnits")
        WF_DFMResults("", "GetExeVersion")

        'Setup the proper DFM Rule Set
        DFMRulesTitle = m_SelectedDFMRuleSetName
        ' The rule file path is directory\vendor\title.xmz. For example, directory "Rules", vendor
        ' "VendorA" and title "Standard" give "Rules\VendorA\Standard.xmz".
        strDFMRulesXMZFile = m_DFMRulesDirectory & "\" & m_SelectedPCBVendorName & "\" & DFMRulesTitle & ".xmz"
        'Load the data from the DFM Rules Set XMZ file.
        AssignDFMParameters(strDFMRulesXMZFile)

        ' Set before the first phase so that tvDFM_AfterSelect stops ignoring selections made by
        ' code.
        blnDFMChecksStarted = True

        Me.Text = "Analyzing Your Design . . ."
        strDFMState = "Collect DFM Info"
        'Process any layer polarities that are reversed, i.e. MainSignal and SecondarySignal
        SetLayerPolarities()
        CopyBoardOutlineToNegativeCopperLayers("0.001 in")
        CollectDFMInfo()
        'Reset the layer polarities that were reversed back to default
        RestoreLayerPolarities()

        Me.Text = "Calculating DFM Results . . ."
        strDFMState = "Calculate DFM Results"
        'Go to all layers and calculate the DFM results. 
        CalculateDFMResults(XMZFormName)
        ' Must follow CalculateDFMResults, because it formats the measured dbl_My* values that the
        ' calculation produces into the MyBoardParameters section of Doc.
        AssignMyDFMVariables()

        Me.Text = "Checking Results Against DFM Rule Sets . . ."
        strDFMState = "Check DFM Results"

        'Check the results for the selected set(s) of rules.
        chkShow0.Enabled = True
        ' When chkCheckBox_CheckedChanged is attached to these boxes, each True assignment runs
        ' CheckResults for that set and clears the other boxes. Checking set 0, then 1, then 2
        ' leaves the last enabled set as the one selected.
        chkShow0.Checked = True
        If pnlDFMRuleSet1.Enabled Then
            chkShow1.Enabled = True
            chkShow1.Checked = True
        End If
        If pnlDFMRuleSet2.Enabled Then
            chkShow2.Enabled = True
            chkShow2.Checked = True
        End If

        'Read the parameters from the XMZ file and save them to a ParametersSection to be exported in the ExcelXML file.
        SetEZPCBQuoteProperty("CreateExcelXMLFile", "")

        Me.Focus() 'Just want to give focus back to form before waiting for events on the buttons
    End Sub
    ''' <summary>
    ''' A single handler for several buttons, dispatched on the sender's Name. The sender must be a
    ''' Button for the CType cast to succeed, and a name that is not listed falls through and does
    ''' nothing.
    ''' </summary>
    Private Sub btnButton_Click(ByVal sender As System.Object, ByVal ea As System.EventArgs)
        Dim ButtonClicked As Button
        ButtonClicked = CType(sender, Button)
        Dim strButtonName As String
        strButtonName = ButtonClicked.Name

        Select Case strButtonName
            Case "btnRunSelectedDFMRule" 'Want to set up DFMResults tool to run specific algorithm
                ' Passes the selected node's name so that the rule can be run outside this form.
                ' The button is enabled only for Warning or Error nodes of the set in use.
                SetEZPCBQuoteProperty("RunDFMRule", tvDFM.SelectedNode.Name)
                Me.Close()
            Case "btnGenerateReports"
                'Set up DFMResults tool to review the DFM Rule Set Report for the active customer/job
                SetEZPCBQuoteProperty("ReviewDFMReport", "AnalyzeMyDesign, " & strDFMRuleSetNameToCheck)
            Case "btnGetAQuote"
                ' A design with no errors goes straight to the quote. Otherwise
                ' m_DontShowBudgetaryQuoteOnly must equal the exact string "True" to skip the
                ' budgetary-quote form.
                If intErrorQty = 0 Then
                    'Go to the next form which will automatically run and export data to the Excel file
                    SetEZPCBQuoteProperty("GetAQuote", m_ExcelXMLParametersFilename)
                    Me.Close()
                Else 'OK, there where some errors in the design. Show them a budgetary quote for all errors that can be solved
                    If m_DontShowBudgetaryQuoteOnly = "True" Then
                        SetEZPCBQuoteProperty("GetAQuote", m_ExcelXMLParametersFilename)
                        Me.Close()
                    Else
                        'Go to form to present to the customer a Hard or Soft DFM Estimate
                        SetEZPCBQuoteProperty("DisplayShowBudgetaryQuoteOnly", m_ExcelXMLParametersFilename)
                        Me.Close()
                    End If
                End If
            Case "btnSendToTeldeVan"
                ' An empty m_QuoteName is replaced by a default file name, so
                ' SetEZPCBQuoteProperty always gets a non-empty name.
                If Not (m_QuoteName = "") Then
                    SetEZPCBQuoteProperty("SendToTeldeVan", m_QuoteName)
                Else
                    SetEZPCBQuoteProperty("SendToTeldeVan", "NewQuote.bin")
                End If
            Case "btnSaveData"
                If Not (m_QuoteName = "") Then
                    SetEZPCBQuoteProperty("SaveData", m_QuoteName)
                Else
                    SetEZPCBQuoteProperty("SaveData", "NewEZQFile.bin")
                End If
            Case "btnStartNewJob" 'The user wants to start a new customer/quote
                ' The form is hidden before the new-job request is passed on and is closed
                ' afterward.
                Me.Visible = False
                SetEZPCBQuoteProperty("StartNewJob", "AnalyzeMyDesign")
                Me.Close()
        End Select

    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        ' Clearing blnUpdateStatus keeps chkCheckBox_CheckedChanged from saving status into Doc or
        ' refreshing the counts after a cancel.
        blnUpdateStatus = False
        Me.Close()
    End Sub
    ''' <summary>
    ''' Makes the three boxes act like radio buttons. Only a change to checked does any work, so the
    ''' unchecking done below fires this handler again but it returns at once without checking
    ''' twice.
    ''' </summary>
    Private Sub chkCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal ea As System.EventArgs)
        If Not (blnMeLoadedAlready) Then Exit Sub
        Dim ClickedCheckBox As CheckBox
        ClickedCheckBox = CType(sender, CheckBox)
        If Not (ClickedCheckBox.Checked) Then Exit Sub 'Do nothing, just get out
        lblOKCount.Text = "TBD"
        lblWarningCount.Text = "TBD"
        lblErrorCount.Text = "TBD"

        Dim strName As String
        strName = ClickedCheckBox.Name

        Select Case strName
            Case "chkShow0"
                chkShow1.Checked = False
                chkShow2.Checked = False
                lblDFMRulesTitle.Text = lblRuleSetName0.Text & " DFM Rules"
                ' strDFMRuleSetNameToCheck also gates the run button in tvDFM_AfterSelect and
                ' names the set shown by the Generate Reports button.
                strDFMRuleSetNameToCheck = lblRuleSetName0.Text

            Case "chkShow1"
                chkShow0.Checked = False
                chkShow2.Checked = False
                lblDFMRulesTitle.Text = lblRuleSetName1.Text & " DFM Rules"
                strDFMRuleSetNameToCheck = lblRuleSetName1.Text

            Case "chkShow2"
                chkShow0.Checked = False
                chkShow1.Checked = False
                lblDFMRulesTitle.Text = lblRuleSetName2.Text & " DFM Rules"
                strDFMRuleSetNameToCheck = lblRuleSetName2.Text

        End Select
        ' The state is forced to the check phase so that any node selections CheckResults makes by
        ' code are evaluated rather than collected or calculated again.
        strDFMState = "Check DFM Results"
        CheckResults(strDFMRuleSetNameToCheck)
        ' Status is saved into Doc and the labels are refreshed only while blnUpdateStatus is set.
        ' The Cancel button clears this flag.
        If blnUpdateStatus Then 'User selected to run status. Make sure to save them to the XML file
            SaveDFMStatusToXMLFile(Doc, strDFMRuleSetNameToCheck)
            SetLabelCountsAndStatusImages()
        End If

    End Sub
    ''' <summary>
    ''' Setup runs only on the first Load and ends by setting blnMeLoadedAlready. Handlers that
    ''' check that flag therefore ignore events fired while the tree and check boxes are being set
    ''' up. The CheckMyDesign test sits outside the guard and runs on every Load.
    ''' </summary>
    Private Sub AnalyzeMyDesign_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'This routine loads the dfm rule set when the form is first run.
        Dim strNextString As String
        If Not blnMeLoadedAlready Then
            strTempFileName = TempDirectory & "\" & "Temp.bin"
            If cstrDrillRoutSpecs.Count <> 0 Then cstrDrillRoutSpecs.Clear()
            cstrDrillRoutSpecs = GetDrillRoutSpecs()
            ' Each entry is read as "key = value" split on "=". Only the four listed keys are
            ' used, a value counts as True only when it is exactly "True" after trimming, and any
            ' other key is ignored.
            For Each strNext In cstrDrillRoutSpecs ' Loop through and display each key.
                astrNextParts = strNext.Split("=")
                Select Case astrNextParts(0).Trim
                    Case "ContainsPlatedThroughHoles"
                        strNextString = astrNextParts(1).Trim
                        If strNextString = "True" Then
                            blnContainsPlatedThroughHoles = True
                        Else
                            blnContainsPlatedThroughHoles = False
                        End If
                    Case "ContainsNonPlatedThroughHoles"
                        strNextString = astrNextParts(1).Trim
                        If strNextString = "True" Then
                            blnContainsNonPlatedThroughHoles = True
                        Else
                            blnContainsNonPlatedThroughHoles = False
                        End If
                    Case "ContainsPlatedInternalRouts"
                        strNextString = astrNextParts(1).Trim
                        If strNextString = "True" Then
                            blnContainsPlatedInternalRouts = True
                        Else
                            blnContainsPlatedInternalRouts = False
                        End If
                    Case "ContainsNonPlatedInternalRouts"
                        strNextString = astrNextParts(1).Trim
                        If strNextString = "True" Then
                            blnContainsNonPlatedInternalRouts = True
                        Else
                            blnContainsNonPlatedInternalRouts = False
                        End If
                End Select
            Next
            chkShow0.Enabled = False
            chkShow1.Enabled = False
            chkShow2.Enabled = False
            ' Handlers are attached before the tree is built, so BuildTreeView can raise
            ' AfterSelect. Those events return early because blnMeLoadedAlready is still False.
            AddEventHandlers()
            If DFMRulesToAnalyze.Count <> 0 Then
                BuildTreeView(DFMRulesToAnalyze)
            End If
            LoadDataFromXMLFile()
            PopulateMyBoardParametersCollection()
            Me.btnRunSelectedDFMRule.Enabled = False
            blnDFMRuleFinished = True
            blnDFMChecksStarted = False
            blnMeLoadedAlready = True

            btnGenerateReports.Enabled = False
            btnGetAQuote.Enabled = False
            btnSendToTeldeVan.Enabled = False
        End If

        If EZQOpenMode = "CheckMyDesign" Then
            'Run the AnalyzeMyDesign code to analyze the design per the criteria in the DFM Rule Set XMZ file
            ProcessCheckMyDesignMode()
        End If
    End Sub
    Private Sub ProcessCheckMyDesignMode()
        ' Starts the analysis without a user click by calling the Start handler directly, with
        ' btnStart as the sender.
        btnStart_Click(Me.btnStart, EventArgs.Empty)

    End Sub

    ''' <summary>
    ''' Copies the temp directory, form name and rule-set culture to UC, then asks
    ''' SetEZPCBQuoteProperty for the form's XML and loads m_XMLString into Doc. A malformed string
    ''' only shows the XmlException message and leaves Doc as it was.
    ''' </summary>
    Private Sub LoadDataFromXMLFile()
        'This routine loads the dfm rule set data when the form is first run.
        UC.TempDirectory = m_TempDirectory
        UC.XMZFormName = m_strXMZFormName
        UC.DFMRuleSetCultureName = m_DFMRuleSetCulture.Name
        Try
            SetEZPCBQuoteProperty("GetXMLString", XMZFormName)
            Me.Doc.LoadXml(m_XMLString)
        Catch XmlExc As XmlException
            MessageBox.Show(XmlExc.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The list is rebuilt from scratch each time. Its order sets the order of NewParameter
    ''' elements in AssignMyDFMVariables, and each name must have a matching Case there or that
    ''' method shows an error message.
    ''' </summary>
    Private Sub PopulateMyBoardParametersCollection()
        If cstrMyPCBParameterNames.Count <> 0 Then
            cstrMyPCBParameterNames.Clear()
        End If
        cstrMyPCBParameterNames.Add("my_PCBSizeXAxis")
        cstrMyPCBParameterNames.Add("my_PCBSizeYAxis")
        cstrMyPCBParameterNames.Add("my_PCBArea")
        cstrMyPCBParameterNames.Add("my_MinimumTraceWidth")
        cstrMyPCBParameterNames.Add("my_MinimumSpacing")
        cstrMyPCBParameterNames.Add("my_MinimumEdgeClearance")
        cstrMyPCBParameterNames.Add("my_MinimumDrillClearance")
        cstrMyPCBParameterNames.Add("my_MinimumDrillPad")
        cstrMyPCBParameterNames.Add("my_MinimumCharacterThickness")
        cstrMyPCBParameterNames.Add("my_MinimumCharacterSpacing")
        cstrMyPCBParameterNames.Add("my_MinimumWeb")
        cstrMyPCBParameterNames.Add("my_StopOnSilkScreenWarnings")
        cstrMyPCBParameterNames.Add("my_StopOnSolderMaskWarnings")
        cstrMyPCBParameterNames.Add("my_SilkScreenProcesses")
        cstrMyPCBParameterNames.Add("my_SolderMaskProcesses")
        cstrMyPCBParameterNames.Add("my_DrillSizes")
    End Sub
    ''' <summary>
    ''' Rebuilds the MyBoardParameters element of Doc from cstrMyPCBParameterNames and saves the
    ''' whole document. When GetXMLNode returns the document element, the method does nothing, not
    ''' even save.
    ''' </summary>
    Private Sub AssignMyDFMVariables()

        Dim NewParameter, NewDFMValue, NewName As XmlElement
        Dim XmlNode As XmlNode = GetXMLNode(Doc, "MyBoardParameters")
        If XmlNode IsNot Doc.DocumentElement Then
            If XmlNode.HasChildNodes Then
                ' RemoveAll drops both the children and the attributes, so each run writes a fresh
                ' set of NewParameter entries and never adds duplicates.
                XmlNode.RemoveAll()

            End If

            'Now read through collection and assign values to those collection strings. 
            For Each strNext In cstrMyPCBParameterNames
                NewParameter = Doc.CreateElement("NewParameter")
                NewName = Doc.CreateElement("Name")
                NewName.InnerText = strNext
                NewParameter.AppendChild(NewName)
                NewDFMValue = Doc.CreateElement("DFMValue")
                Select Case strNext
                    Case "my_PCBSizeXAxis"
                        ' The "###0.000" format always gives three decimals and no padding, and
                        ' the separator comes from the rule-set culture. For example, 2.5 with the
                        ' units "mm" becomes "2.500 mm", and under a comma-decimal culture it
                        ' becomes "2,500 mm".
                        my_PCBSizeXAxis = dbl_MyPCBSizeXAxis.ToString("###0.000", m_DFMRuleSetCulture) & " " & DFMRuleSetUnits_Size
                        NewDFMValue.InnerText = my_PCBSizeXAxis
                    Case "my_PCBSizeYAxis"
                        my_PCBSizeYAxis = dbl_MyPCBSizeYAxis.ToString("###0.000", m_DFMRuleSetCulture) & " " & DFMRuleSetUnits_Size
                        NewDFMValue.InnerText = my_PCBSizeYAxis
                    Case "my_PCBArea"
                        ' The area adds "sq" before the size unit. For example, 12.3456 becomes
                        ' "12.346 sq mm" when the units are "mm".
                        my_PCBArea = dbl_MyPCBArea.ToString("#####0.000", m_DFMRuleSetCulture) & " sq " & DFMRuleSetUnits_Size
                        NewDFMValue.InnerText = my_PCBArea
                    Case "my_MinimumTraceWidth"
                        my_MinimumTraceWidth = dbl_MyMinimumTraceWidth.ToString("###0.000", m_DFMRuleSetCulture) & " " & DFMRuleSetUnits_Geometry
                        NewDFMValue.InnerText = my_MinimumTraceWidth
                    Case "my_MinimumSpacing"
                        my_MinimumSpacing = dbl_MyMinimumSpacing.ToString("###0.000", m_DFMRuleSetCulture) & " " & DFMRuleSetUnits_Geometry
                        NewDFMValue.InnerText = my_MinimumSpacing
                    Case "my_MinimumEdgeClearance"
                        my_MinimumEdgeClearance = dbl_MyMinimumEdgeClearance.ToString("###0.000", m_DFMRuleSetCulture) & " " & DFMRuleSetUnits_Geometry
                        NewDFMValue.InnerText = my_MinimumEdgeClearance
                    Case "my_MinimumDrillClearance"
                        my_MinimumDrillClearance = dbl_MyMinimumDrillClearance.ToString("###0.000", m_DFMRuleSetCulture) & " " & DFMRuleSetUnits_Geometry
                        NewDFMValue.InnerText = my_MinimumDrillClearance
                    Case "my_MinimumDrillPad"
                        my_MinimumDrillPad = dbl_MyMinimumDrillPad.ToString("###0.000", m_DFMRuleSetCulture) & " " & DFMRuleSetUnits_Geometry
                        NewDFMValue.InnerText = my_MinimumDrillPad
                    Case "my_MinimumCharacterThickness"
                        my_MinimumCharacterThickness = dbl_MyMinimumCharacterThickness.ToString("###0.000", m_DFMRuleSetCulture) & " " & DFMRuleSetUnits_Geometry
                        NewDFMValue.InnerText = my_MinimumCharacterThickness
                    Case "my_MinimumCharacterSpacing"
                        my_MinimumCharacterSpacing = dbl_MyMinimumCharacterSpacing.ToString("###0.000", m_DFMRuleSetCulture) & " " & DFMRuleSetUnits_Geometry
                        NewDFMValue.InnerText = my_MinimumCharacterSpacing
                    Case "my_MinimumWeb"
                        my_MinimumWeb = dbl_MyMinimumWeb.ToString("###0.000", m_DFMRuleSetCulture) & " " & DFMRuleSetUnits_Geometry
                        NewDFMValue.InnerText = my_MinimumWeb
                    ' These five names get no value, so their DFMValue element is written empty
                    ' but still appended.
                    Case "my_StopOnSilkScreenWarnings"
                    Case "my_StopOnSolderMaskWarnings"
                    Case "my_SilkScreenProcesses"
                    Case "my_SolderMaskProcesses"
                    Case "my_DrillSizes"
                    Case Else
                        MessageBox.Show("Additional cases need to be handled in AnalyzeMyDesign; AssignMyDFMVariables;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Select
                NewParameter.AppendChild(NewDFMValue)
                XmlNode.AppendChild(NewParameter)
            Next

            ' The save request carries the form name and the full document text joined by "|".
            SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & Doc.InnerXml)
        End If

    End Sub

#End Region ' Procedures

End Class
