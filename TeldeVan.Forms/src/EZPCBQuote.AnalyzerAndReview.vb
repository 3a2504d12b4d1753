' Runs the design-for-manufacturing (DFM) checks for the current quote and restores this control
' afterwards. RunDFMAnalyzer copies this control's settings onto a modal AnalyzeMyDesign form,
' offers only the vendor rule sets whose culture matches the active rule set, and listens to the
' form's events only while it is open. RunDFMReview walks a list of rule names, fills the matching
' rule control with units and limits, runs its review and sends each status back to the calling
' control. It then reads the decrypted XMZ report to reduce all rule statuses to one overall
' status, which decides the closing message or dialog. LaunchLayerReviewForm shows the layer
' review form modally between minimize and restore commands, and every method parses settings
' strings through the shared astrNextParts and strNext fields.
Imports TeldeVan.DFMControls

Partial Public Class EZPCBQuote
    Inherits System.Windows.Forms.UserControl

#Region "   Global variable declarations"

    ' strNext and astrNextParts are used while reading each parameter in the settings file.

    ' this will tell the MTW form whether or not to get results from the current XMZFile

    ' Needed for talking to VMEZ. 
#End Region

#Region " Run DFM Review "

    ''' <summary>
    ''' Sets up and shows the analyzer dialog; the caller's control flow resumes only after the
    ''' dialog closes, and the final steps always restore this control's visibility, cursor and open
    ''' mode, then optionally connect to the quote service.
    ''' </summary>
    Private Sub RunDFMAnalyzer(ByVal blnAutoStart As Boolean)

        If Not UC Is Nothing Then UC.UpdateFormReport(strXMZFormFileName)
        Me.DoDFM("GetExeVersion")
        ' Cleared before the dialog opens, so that only something that happens during this run can
        ' make the last line call ConnectToQuoteService.
        blnGetAQuoteAfterAnalyzeMyDesignCloses = False

        Dim frmAnalyze As New AnalyzeMyDesign
        ' An empty rule list ends the method here, before any handlers are attached or the dialog
        ' is shown.
        If cstrRunDFMReviewNames.Count <> 0 Then
            frmAnalyze.DFMRulesToAnalyze = cstrRunDFMReviewNames
        Else
            MessageBox.Show("No DFM Rules To Analyze", "Please Call TeldeVan Technical Support", _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        frmAnalyze.DontShowBugetaryQuoteOnly = strDontShowBudgetaryQuoteOnly

        frmAnalyze.AutoStart = blnAutoStart
        frmAnalyze.VMEZ_VersionNumber = strVMEZVersionNumber
        frmAnalyze.DataDirectory = strDataDirectory
        frmAnalyze.QuoteDirectory = strMyQuoteFilesDirectory
        frmAnalyze.EZQMFG_ID = EZQMFG_ID
        frmAnalyze.EZPCBQuoteUserID = strMyUserID
        frmAnalyze.QuoteMode = m_QuoteMode
        frmAnalyze.XMZFormName = strXMZFormFileName
        frmAnalyze.ExcelXMLParametersFilename = strExcelQuoteParametersFileName
        frmAnalyze.ActiveDFMRuleName = strPreviouslySelectedNodeName
        frmAnalyze.EZPCBQuoteFileName = QuoteFileName
        frmAnalyze.TempDirectory = m_TempDirectory
        ' AnalyzeMyDesign makes a local copy of the PCBQuote and DFM report files using TempDirectory,
        ' and then launches the Ruleset Analyzer using TempDirectory.
        ' When VMEZ runs, it uses the same TempDirectory value supplied here.
        ' When VMEZ closes, AnalyzeMyDesign checks for those local copies, and if they have changed
        ' since they were copied, it overwrites the original copies.

        frmAnalyze.DFMRulesDirectory = strDFMRulesDirectory
        frmAnalyze.SelectedPCBVendorName = SelectedPCBVendor.Name

        frmAnalyze.SelectedDFMRuleSetName = m_SelectedDFMRuleSetName

        frmAnalyze.GetMTWResultsFromXMZFile = blnGetMTWResultsFromXMZFile
        frmAnalyze.QuoteName = m_QuoteName

        frmAnalyze.FavoritePCBManufacturerIDs = m_FavoritePCBManufacturerIDs
        frmAnalyze.MyQuoteReturnEmailAddresses = m_MyQuoteReturnEmailAddresses
        frmAnalyze.RFQDefaultBoardQty_0 = m_RFQDefaultBoardQty_0
        frmAnalyze.RFQDefaultBoardQty_1 = m_RFQDefaultBoardQty_1
        frmAnalyze.RFQDefaultDelivery_0 = m_RFQDefaultDelivery_0
        frmAnalyze.RFQDefaultDelivery_1 = m_RFQDefaultDelivery_1
        frmAnalyze.ReturnQuoteVia = m_ReturnQuoteVia

        frmAnalyze.RuleSetID = m_RuleSetID

        frmAnalyze.PrintedReportStyle = strPrintedReportStyle

        frmAnalyze.QuoteBrowser_Location = strQuoteBrowserLocation
        frmAnalyze.QuoteBrowser_Size = strQuoteBrowserSize

        frmAnalyze.EZQOpenMode = m_EZQOpenMode
        ' Units come from UC, so without it the method returns early; the form has been built but
        ' is never shown and no handlers are attached yet.
        If Not UC Is Nothing Then
            frmAnalyze.DFMRuleSetCultureName = m_DFMRuleSetCultureName

            frmAnalyze.DFMRuleSetUnits_Size = UC.DFMRuleSetUnits_Size
            frmAnalyze.DFMRuleSetUnits_Geometry = UC.DFMRuleSetUnits_Geometry
            frmAnalyze.DFMRuleSetUnits_Drill = UC.DFMRuleSetUnits_Drill
            frmAnalyze.DFMRuleSetUnits_Rout = UC.DFMRuleSetUnits_Rout
        Else
            MessageBox.Show("Need to establish units before launching DFM Rule Analyzer.", "Alert to programmer", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        ' This code section is to prevent the culture names of the rule sets unknown to the Dev and Qa teams
        ' from being added to the rule set collection, possibly messing up their translations.
        ' Get culture name of active rule set
        Dim clstSameCultureRuleSetNames As New Collections.ObjectModel.Collection(Of String)
        ' Builds the set of rule set names sharing the active rule set's culture; if no rule set
        ' is selected the set stays empty and no rule set names reach the form.
        If Not SelectedDFMRuleSet Is Nothing Then
            Dim strRuleSetCultureName As String = SelectedDFMRuleSet.DFMRuleSetCultureName
            Dim strRuleSetName As String
            ' Use rule sets that use the same language
            If Not SelectedPCBVendor Is Nothing Then
                If SelectedPCBVendor.RuleSetCollection.Count <> 0 Then
                    For Each objDFMRuleSet As DFMRuleSet In SelectedPCBVendor.RuleSetCollection
                        strRuleSetName = objDFMRuleSet.RuleSetName
                        If objDFMRuleSet.DFMRuleSetCultureName = strRuleSetCultureName Then clstSameCultureRuleSetNames.Add(strRuleSetName)
                    Next
                End If
            End If
        End If


        ' Filters the vendor's rule sets in their original order by membership in the same-culture
        ' list. For example, with vendor sets A (en), B (de) and C (en) and an active en set, the
        ' form receives A and C.
        Dim clstDFMRuleSetNames As New Collections.ObjectModel.Collection(Of String)
        For Each objDFMRuleSet As DFMRuleSet In m_SelectedPCBVendor.RuleSetCollection
            Dim strRuleSetName As String = objDFMRuleSet.RuleSetName
            Dim intIndex As Integer = clstSameCultureRuleSetNames.IndexOf(strRuleSetName)
            If intIndex = -1 Then Continue For
            clstDFMRuleSetNames.Add(strRuleSetName)
        Next
        frmAnalyze.DFMRuleSetNames = clstDFMRuleSetNames
        frmAnalyze.DFMRulesTitle = m_SelectedDFMRuleSetName

        ' Handlers live only for the lifetime of the modal dialog; they are removed right after
        ' ShowDialog returns, so the form's events reach this control only while it is open.
        AddHandler frmAnalyze.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_AnalyzeMyDesign
        AddHandler frmAnalyze.WF_DFMResults_Event, AddressOf WF_DFMResults_EventRaised_FromAnalyzeMyDesign
        DFMAnalyzeMyDesign = frmAnalyze
        ' Stays "AnalyzeMyDesign" after an OK result; only the Abort branch switches the source
        ' back to "EZPCBQuote".
        DFMSummaryDataSource = "AnalyzeMyDesign"

        Select Case frmAnalyze.ShowDialog()
            Case Windows.Forms.DialogResult.OK

            Case Windows.Forms.DialogResult.Abort
                ' On Abort, the rule view is moved, both ways of starting the analyzer are
                ' disabled, and the summary source reverts to this control.
                ShowNextRule(-1)
                btnRunDFM.Enabled = False
                tsmiTools_RunDFMAnalyzer.Enabled = False
                DFMSummaryDataSource = "EZPCBQuote"

        End Select

        RemoveHandler frmAnalyze.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_AnalyzeMyDesign
        RemoveHandler frmAnalyze.WF_DFMResults_Event, AddressOf WF_DFMResults_EventRaised_FromAnalyzeMyDesign
        ' Reset for every dialog result, so the open mode set earlier applies to this one run
        ' only.
        EZQOpenMode = "Normal"

        Me.Visible = True
        Me.Enabled = True
        Me.DoDFM("ShowVMEZScreen, True")
        Me.Cursor = Cursors.Default

        ' Relies on the flag cleared at the start of the method, so a quote is requested only when
        ' it was set during this run.
        If blnGetAQuoteAfterAnalyzeMyDesignCloses Then ConnectToQuoteService()
    End Sub


    ''' <summary>
    ''' Reviews each named rule in list order through its matching rule control, reports each result
    ''' to RunDFMReview_UC by index, and then rolls the stored report statuses up into one overall
    ''' DFM status.
    ''' </summary>
    Private Sub RunDFMReview(ByVal RunDFMReview_UC As DFMControls.DFMUserControl, ByVal cstrDFMReviewNames As Collections.ObjectModel.Collection(Of String))
        Dim index As Integer = -1
        Dim strIndex As String = ""

        ' Each rule's position in the list becomes the index sent with every command; if a name
        ' occurs twice, both passes use the position of its first occurrence.
        For Each strDFMRuleName As String In cstrDFMReviewNames
            ' Determine index of rule from list of rules
            index = cstrDFMReviewNames.IndexOf(strDFMRuleName)
            strIndex = index.ToString

            RunDFMReview_UC.SetDFMProperty = "SetLabelText, " & strDFMRuleName
            ' Notes: Result 1 = DFM problem (rule violation)
            '        Result 0 = No dfm Problem
            ' the keyword to determine rule violations is whether or not the datagrid is visible.
            ' RunDFMReview will set it to visible if there is a rule violation.

            Dim ObjDFMRule As DFMRule = Nothing
            Dim ruleFound As Boolean = False
            Dim ruleStatusFilename As String = ""
            Dim cstrReviewResult As New Collections.ObjectModel.Collection(Of String)
            ' Rule names use spaces, while control names use underscores, so the name is converted
            ' before matching; an empty name skips the search entirely.
            Dim strDFMReviewName As String = strDFMRuleName.Replace(" "c, "_"c)
            If strDFMReviewName <> "" Then
                For Each controlRule As DFMUserControl In DFMRuleControls
                    ' The control's name after its prefix, up to and including the first "_", must
                    ' equal the rule name with spaces turned into underscores. For example, rule
                    ' "Drill Voids" matches a control named "CMST_Drill_Voids".
                    Dim strDFMName As String = controlRule.Name.Substring(controlRule.Name.IndexOf("_"c) + 1)
                    If strDFMName = strDFMReviewName Then
                        ruleFound = True
                        ' Handlers are attached only to the matched control and removed right
                        ' after its review; the ruleFound check then ends the search at the first
                        ' match.
                        AddHandler controlRule.WF_DFMResults_Event, AddressOf WF_DFMResults_EventRaised
                        AddHandler controlRule.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised
                        ' Collect units from quote
                        ' Need to search collections until first of unit type is found.
                        ' Given that these are strings of "0| thou" or such.

                        If m_BoardThicknesses.GetUpperBound(0) >= 0 Then
                            ' Takes the second space-separated token as the unit, so each entry
                            ' must hold a value, a space and a unit. For example, "62 thou" splits
                            ' into "62" and "thou", giving "thou".
                            astrNextParts = m_BoardThicknesses(0).Split(New Char() {" "c})
                            controlRule.DFMRuleSetUnits_BoardThickness = astrNextParts(1).Trim()
                        End If

                        If m_CopperWeights.GetUpperBound(0) >= 0 Then
                            astrNextParts = m_CopperWeights(0).Split(New Char() {" "c})
                            controlRule.DFMRuleSetUnits_CopperWeight = astrNextParts(1).Trim()
                        End If

                        ' This value is not checked for being empty, so it must contain a value
                        ' and a unit separated by a space.
                        astrNextParts = m_MinimumPCBSizeXAxis.Split(New Char() {" "c})
                        controlRule.DFMRuleSetUnits_Size = astrNextParts(1).Trim()

                        ' Geometry units reuse the token split from the minimum X-axis size just
                        ' above.
                        controlRule.DFMRuleSetUnits_Geometry = astrNextParts(1).Trim()
                        ' assume "thou" or "inch" here.

                        If m_AllowedDrillSizes.GetUpperBound(0) >= 0 Then
                            ' Drill entries are split first on "|" and then on spaces. For
                            ' example, "A | 0.3 mm" gives " 0.3 mm", which is trimmed to "0.3 mm",
                            ' so the unit is "mm"; rout entries below follow the same pattern.
                            astrNextParts = m_AllowedDrillSizes(0).Split(New Char() {"|"c})
                            strNext = astrNextParts(1).Trim()
                            astrNextParts = strNext.Split(New Char() {" "c})
                            controlRule.DFMRuleSetUnits_Drill = astrNextParts(1).Trim()
                        End If

                        If m_AllowedRoutSizes.GetUpperBound(0) >= 0 Then
                            astrNextParts = m_AllowedRoutSizes(0).Split(New Char() {"|"c})
                            strNext = astrNextParts(1).Trim()
                            astrNextParts = strNext.Split(New Char() {" "c})
                            controlRule.DFMRuleSetUnits_Rout = astrNextParts(1).Trim()
                        End If

                        controlRule.DefaultRoutSizes = m_DefaultRoutSizes
                        ' End Of Units collection

                        controlRule.DFMRuleSetCultureName = m_DFMRuleSetCultureName
                        controlRule.VendorName = SelectedPCBVendor.Name
                        controlRule.RuleSetName = m_SelectedDFMRuleSetName
                        controlRule.DFMSummaryDataSource = m_DFMSummaryDataSource
                        controlRule.MinimumPCBSizeXAxis = m_MinimumPCBSizeXAxis
                        controlRule.MaximumPCBSizeXAxis = m_MaximumPCBSizeXAxis
                        controlRule.MinimumPCBSizeYAxis = m_MinimumPCBSizeYAxis
                        controlRule.MaximumPCBSizeYAxis = m_MaximumPCBSizeYAxis
                        controlRule.MinimumPCBArea = m_MinimumPCBArea
                        controlRule.MaximumPCBArea = m_MaximumPCBArea
                        controlRule.CoreMaterials = m_CoreMaterials
                        controlRule.SurfaceFinishes = m_SurfaceFinishes
                        controlRule.LayerCounts = m_LayerCounts
                        controlRule.BoardThicknesses = m_BoardThicknesses
                        controlRule.CopperWeights = m_CopperWeights
                        controlRule.MaximumHoleDensity = m_MaximumHoleDensity
                        controlRule.HoleDensitySurcharge = m_HoleDensitySurcharge
                        controlRule.MinimumTraceWidths = m_MinimumTraceWidths
                        controlRule.MinimumSpacings = m_MinimumSpacings
                        controlRule.MinimumEdgeClearance_Outer = m_MinimumEdgeClearance_Outer
                        controlRule.MinimumDrillClearance_Outer = m_MinimumDrillClearance_Outer
                        controlRule.MinimumDrillPad_Outer = m_MinimumDrillPad_Outer
                        controlRule.MinimumEdgeClearance_Inner = m_MinimumEdgeClearance_Inner
                        controlRule.MinimumDrillClearance_Inner = m_MinimumDrillClearance_Inner
                        controlRule.MinimumDrillPad_Inner = m_MinimumDrillPad_Inner
                        controlRule.MARandMDCHoleRanges = m_MARandMDCHoleRanges
                        controlRule.MinimumCharacterThickness_Error = m_MinimumCharacterThickness_Error
                        controlRule.MinimumCharacterThickness_Warning = m_MinimumCharacterThickness_Warning
                        controlRule.MinimumCharacterSpacing_Error = m_MinimumCharacterSpacing_Error
                        controlRule.MinimumCharacterSpacing_Warning = m_MinimumCharacterSpacing_Warning

                        controlRule.MinimumWebStraights_Warning = m_MinimumWebStraights_Warning
                        controlRule.MinimumWebRounds_Warning = m_MinimumWebRounds_Warning

                        controlRule.StopOnSilkScreenWarnings = m_StopOnSilkScreenWarnings
                        controlRule.StopOnSolderMaskWarnings = m_StopOnSolderMaskWarnings
                        controlRule.SilkScreenProcesses = m_SilkScreenProcesses
                        controlRule.SolderMaskProcesses = m_SolderMaskProcesses
                        controlRule.AllowedDrillSizes = m_AllowedDrillSizes
                        controlRule.AllowedRoutSizes = m_AllowedRoutSizes

                        controlRule.DefaultRoutSizes = m_DefaultRoutSizes

                        controlRule.HoleRangeLow = m_HoleRangeLow
                        controlRule.MinimumHoleSpacing_Low_Error = m_MinimumHoleSpacing_Low_Error
                        controlRule.MinimumHoleSpacing_Low_Warning = m_MinimumHoleSpacing_Low_Warning

                        controlRule.HoleRangeHigh = m_HoleRangeHigh
                        controlRule.MinimumHoleSpacing_High_Error = m_MinimumHoleSpacing_High_Error
                        controlRule.MinimumHoleSpacing_High_Warning = m_MinimumHoleSpacing_High_Warning

                        controlRule.StopAfterXErrors = strStopAfterXErrors
                        controlRule.AutomaticallyGetAnInstantQuote = blnAutomaticallyGetAnInstantQuote
                        controlRule.EditorName = strEditorName
                        ' Compares the name after its first five characters, so this command is
                        ' sent only to a control named with a five-character prefix followed by
                        ' "Drill_Voids".
                        If controlRule.Name.Substring(5) = "Drill_Voids" Then
                            controlRule.SetDFMProperty = "AutoCorrectDrillVoids, " & m_AutoCorrectDrillVoids
                        End If

                        ' pass the index of the currently selected node in the treeview to all open DFM Rule control forms.
                        RunDFMReview_UC.SetDFMProperty = "SelectedNodeIndex, " & strIndex

                        ' Note parent rule control for use in eventhandler
                        DFMUserControlThatRaisedDoDFM_Event = controlRule

                        ' This shared field now refers to the same object as controlRule, and it
                        ' keeps pointing to the last matched control after the loops finish.
                        DFMUserControlThatRaisedDoDFM_Event.AutoOrManual = AutoOrManual
                        DFMUserControlThatRaisedDoDFM_Event.StopAfter = strStopAfter
                        DFMUserControlThatRaisedDoDFM_Event.DFMTitle = strDFMRuleName
                        DFMUserControlThatRaisedDoDFM_Event.XMZFormName = strXMZFormFileName
                        DFMUserControlThatRaisedDoDFM_Event.TempDirectory = strTempDirectory
                        DFMUserControlThatRaisedDoDFM_Event.QuoteDirectory = strMyQuoteFilesDirectory
                        DFMUserControlThatRaisedDoDFM_Event.RunningDFMReview = True

                        controlRule.RunningDFMReview = True
                        ' The returned collection is read by position: item 0 is the result, item
                        ' 1 the message and item 2 the error code.
                        cstrReviewResult = controlRule.RunDFMReview()

                        ' The three items are joined into one comma-separated command. For
                        ' example, index 3 with results "1", "Voids found" and "E12" becomes
                        ' "SetDFMRuleStatus, 3, 1, Voids found, E12".
                        If cstrReviewResult.Count <> 0 Then
                            Dim strErrorMsg As String = cstrReviewResult.Item(1).Trim
                            Dim strErrorCode As String = cstrReviewResult.Item(2).Trim()
                            RunDFMReview_UC.SetDFMProperty = "SetDFMRuleStatus, " & strIndex & ", " & cstrReviewResult.Item(0).Trim() & ", " & strErrorMsg & ", " & strErrorCode
                        Else
                            MessageBox.Show("The DFM User Control:" & ControlChars.NewLine & ControlChars.NewLine & "   " & strDFMRuleName & ControlChars.NewLine & ControlChars.NewLine & "does not return a value from ""RunDFMReview.""" & ControlChars.NewLine & ControlChars.NewLine & "Please contact TeldeVan Technical Support", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    End If
                    ' This check sits inside the control loop, so handlers are detached right
                    ' after the matched control's review; when no control matches, the rule gets
                    ' no status command.
                    If ruleFound Then
                        RemoveHandler controlRule.WF_DFMResults_Event, AddressOf WF_DFMResults_EventRaised
                        RemoveHandler controlRule.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised
                        Exit For
                    End If
                Next
            End If
        Next

        ' Runs once, after every named rule has been reviewed and before the XMZ report is
        ' decrypted and read below.
        RunDFMReview_UC.UpdateFormReport(strXMZFormFileName)

        ' Determine DFM status
        Dim strDFMStatus As String = "OK"
        ' Determine color code
        Dim strColorCodeStatus As String = ""
        Dim objXMLDocument As New Xml.XmlDocument
        ' Setting XmlResolver to Nothing stops the document from resolving external resources
        ' while it loads.
        objXMLDocument.XmlResolver = Nothing
        ' note that GetXMLNode will return the document element, not nothing, 
        ' if the XML collection "DFMRules" for that rule is not found.
        Try
            ' Only an XmlException is caught here; it marks the overall status as "Question" and
            ' leaves the document empty.
            Dim strDecryptedXMLDocument As String = DecryptXMZFile(strXMZFormFileName)
            objXMLDocument.LoadXml(strDecryptedXMLDocument)

        Catch objXMLException As System.Xml.XmlException
            MessageBox.Show(objXMLException.Message)
            strDFMStatus = "Question"
        End Try

        ' The node reached by "DFMRules, Run_DFM_Review" holds one child per rule, and each child
        ' holds its Name and Status elements.
        Dim objFirstXMLNode As Xml.XmlNode = DFMControls.XMLReportFile.GetXMLNode(objXMLDocument, "DFMRules, Run_DFM_Review")
        If Not objFirstXMLNode Is objXMLDocument.DocumentElement Then
            If objFirstXMLNode.HasChildNodes Then
                For Each objChildNode As Xml.XmlNode In objFirstXMLNode.ChildNodes
                    If objChildNode.HasChildNodes Then
                        For Each objGrandChildNode As Xml.XmlNode In objChildNode.ChildNodes
                            Dim strName As String = objGrandChildNode.Name
                            Select Case strName
                                Case "Name"
                                    Continue For

                                ' Figure out overall color for DFM panel for the running total
                                Case "Status"
                                    ' Statuses rank Error above Warning above Question above OK,
                                    ' and a lower status never replaces a higher one. For example,
                                    ' the sequence OK, Question, Warning, OK ends as Warning.
                                    strColorCodeStatus = objGrandChildNode.InnerText
                                    Select Case strColorCodeStatus
                                        Case "OK"
                                            Continue For
                                        Case "Question"
                                            If strDFMStatus = "Error" OrElse strDFMStatus = "Warning" _
                                            Then Continue For
                                            strDFMStatus = "Question"
                                        Case "Warning"
                                            If strDFMStatus = "Error" Then Continue For
                                            strDFMStatus = "Warning"
                                        Case "Error"
                                            ' The Exit For below leaves only the inner loop; the
                                            ' check after that loop then ends the outer loop, so
                                            ' no later rules are read.
                                            strDFMStatus = "Error"
                                            ' Once here, stop. Do not process any more information or resources.
                                            Exit For
                                    End Select

                            End Select
                        Next
                    End If
                    If strDFMStatus = "Error" Then
                        Exit For
                    End If

                Next
            End If
        End If


        ' Now establish status color and way to display it.
        RunDFMReview_UC.DFMStatus = strDFMStatus

        Dim strDFMReviewMessage As String = ""
        ' Error and Question each show a completion message and then call ShowNextRule(1); only
        ' Warning and OK reach the upload and instant-quote choice.
        Select Case strDFMStatus
            Case "Error"
                strDFMReviewMessage = "One or more errors were encountered during the DFM Review process."

                MessageBox.Show(strDFMReviewMessage, "DFM Review Completed", _
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                ShowNextRule(1)

            Case "Question"

                strDFMReviewMessage = "One or more DFM Rules did not process correctly."
                MessageBox.Show(strDFMReviewMessage, "DFM Review Completed", _
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                ShowNextRule(1)

            Case "Warning", "OK"
                ' One specific vendor name gets a plain success message; every other vendor gets
                ' the DFMReviewCompleted dialog.
                Select Case SelectedPCBVendor.Name
                    Case "LeitOn GmbH"
                        strDFMReviewMessage = "Congratulations!  The DFM Review process has completed without errors."
                        MessageBox.Show(strDFMReviewMessage, "DFM Review Completed", _
                        MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ShowNextRule(1)

                    Case Else
                        Dim DFMReviewCompletedFrm As New DFMReviewCompleted
                        ' The flag is passed to the dialog as its string form.
                        DFMReviewCompletedFrm.OKToUploadFilesToTeldeVan = blnOKToUploadFilesToTeldeVan.ToString
                        AddHandler DFMReviewCompletedFrm.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_DFMReviewCompleted
                        Dim objResult As DialogResult = DFMReviewCompletedFrm.ShowDialog
                        RemoveHandler DFMReviewCompletedFrm.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_DFMReviewCompleted

                        ' An OK result turns automatic instant quoting on, and any other result
                        ' turns it off, both here and on the calling control.
                        Select Case objResult
                            Case Windows.Forms.DialogResult.OK
                                blnAutomaticallyGetAnInstantQuote = True
                                RunDFMReview_UC.AutomaticallyGetAnInstantQuote = True
                            Case Else
                                blnAutomaticallyGetAnInstantQuote = False
                                RunDFMReview_UC.AutomaticallyGetAnInstantQuote = False
                        End Select

                        ' Saves the settings so that the instant-quote choice just made is written
                        ' to the settings file.
                        SaveConfigFile(strSavedSettingsFileName, False)
                End Select

        End Select

    End Sub

#End Region

#Region " LaunchLayerReviewForm "
    ''' <summary>
    ''' Minimizes this control, shows the layer review form modally at its saved location, and
    ''' restores this control when the form closes.
    ''' </summary>
    Private Sub LaunchLayerReviewForm()

        Me.DoDFM("MinimizeEZPCBQuote")

        Dim frmLayerReview As New DFMControls.LayerReview
        frmLayerReview.TempDirectory = Me.TempDirectory
        frmLayerReview.XMZFormName = strXMZFormFileName
        AddHandler frmLayerReview.WF_DFMResults_Event, AddressOf WF_DFMResults_EventRaised_FromLayerReview
        AddHandler frmLayerReview.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_LayerReviewForm

        Try
            ' Code to read in location structure.
            astrNextParts = strLayerReviewLocation.Split(New Char() {","c})
            Dim strX As String = astrNextParts(0).Trim()
            Dim strY As String = astrNextParts(1).Trim()

            Dim ptLocation As New Point
            ptLocation.X = CInt(strX)
            ptLocation.Y = CInt(strY)

            frmLayerReview.Location = ptLocation

        Catch objException As Exception
            MessageBox.Show(objException.Message)
        End Try

        ' Kept in a field so other code in this class can reach the open layer review form.
        DFMLayerReview = frmLayerReview
        ' Show layer review form on top
        frmLayerReview.TopMost = True

        ' Blocks until the form closes; both handlers stay attached for that whole time and are
        ' removed right afterwards.
        frmLayerReview.ShowDialog()

        RemoveHandler frmLayerReview.WF_DFMResults_Event, AddressOf WF_DFMResults_EventRaised_FromLayerReview
        RemoveHandler frmLayerReview.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_LayerReviewForm

        ' The restore command comes before the VMEZ screen command, undoing the minimize sent at
        ' the start of the method.
        Me.DoDFM("RestoreEZPCBQuote")
        Me.DoDFM("ShowVMEZScreen, True")
    End Sub
#End Region

End Class
