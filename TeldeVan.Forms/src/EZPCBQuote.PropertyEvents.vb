' Routes string-keyed requests from DFM page controls, the report generator and the temporary
' license warning form into this quote control's state and screen. Each handler reads a property
' name and a string value from its event args and picks a branch by matching the name exactly; a
' name with no branch shows an alert box. Branches that change a directory, sketch setting, report
' style or license date rewrite the saved settings file at once, while others toggle buttons,
' recolor the error and warning labels, or drive the DFM tree and quote steps. Branches that
' answer back cast sender to the raising control type, so they need sender to be that type.
Imports TeldeVan.DFMControls
Imports System.Linq
Imports System.Data.OleDb

Partial Public Class EZPCBQuote
    Inherits UserControl

#Region " MISC "

    ''' <summary>
    ''' Main dispatcher for requests raised by a DFMUserControl. Every value arrives as a string, so
    ''' flags are compared against literal text such as "True", "Enabled" or "0".
    ''' </summary>
    Private Sub SetEZPCBQuoteProperty_EventRaised(ByVal sender As Object, ByVal e As DFMUserControl.SetEZPCBQuoteProperty_EventArgs)
        Dim strPropertyToSet As String = e.PropertyToSet
        Dim strPropertyValue As String = e.PropertyValue
        Select Case strPropertyToSet
            Case "EnableSendMyFileToTeldeVan"
                ' Only the exact text "True" enables both send controls; any other value,
                ' including an empty string, disables them.
                If strPropertyValue = "True" Then
                    tsbDFMCheckList_SendMyFileToTeldeVan.Enabled = True
                    btnSendToTeldeVan.Enabled = True
                Else
                    tsbDFMCheckList_SendMyFileToTeldeVan.Enabled = False
                    btnSendToTeldeVan.Enabled = False
                End If
            Case "ShowBudgetaryQuoteOnlyForm"
                Dim objDFMUserControl As DFMUserControl = CType(sender, DFMUserControl)
                ' The budgetary dialog is shown only while the stored setting reads "False"; any
                ' other stored text leaves the sender's automatic quote flag untouched. OK and
                ' Ignore both set that flag, and any other result, such as Cancel, clears it.
                If strDontShowBudgetaryQuoteOnly = "False" Then
                    Select Case DisplayBudgetaryQuoteOnlyForm()
                        Case DialogResult.OK, DialogResult.Ignore
                            objDFMUserControl.AutomaticallyGetAnInstantQuote = True
                        Case Else
                            objDFMUserControl.AutomaticallyGetAnInstantQuote = False
                    End Select
                End If
            Case "MyBinFilesDirectory"
                strMyBinFilesDirectory = strPropertyValue
                ' The new directory is written to the saved settings file straight away rather
                ' than waiting for a later save.
                SaveConfigFile(strSavedSettingsFileName, False)
            Case "UploadJobToTeldeVan"
                strUploadJobToTeldeVan = strPropertyValue
                SaveConfigFile(strSavedSettingsFileName, False)
            Case "SetLayerColors"
                SetLayerColors(m_ColorPreferences)
            Case "SaveVMEZData"
                Dim objDFMUserControl As New DFMUserControl
                ' The current owner of the field is kept here so it can be put back after the
                ' temporary control has finished.
                Dim objPriorDFMUserControl As DFMUserControl = DFMUserControlThatRaisedDoDFM_Event
                ' The temporary control gets this form's directories before it is wired up, so
                ' whatever runs during the save works against the same folders as the live page.
                objDFMUserControl.TempDirectory = TempDirectory
                objDFMUserControl.QuoteDirectory = strMyQuoteFilesDirectory
                objDFMUserControl.MyBinFilesDirectory = strMyBinFilesDirectory
                objDFMUserControl.ReportDirectory = strReportDirectory
                ' This field points at the temporary control until the handlers are removed.
                DFMUserControlThatRaisedDoDFM_Event = objDFMUserControl
                AddHandler objDFMUserControl.WF_DFMResults_Event, AddressOf WF_DFMResults_EventRaised
                AddHandler objDFMUserControl.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised
                ' Setting SAVMEZD is the step the two handlers are attached around, so any event
                ' raised while it runs is handled by this form and sees the temporary control in
                ' the field.
                objDFMUserControl.SAVMEZD = "OK"
                RemoveHandler objDFMUserControl.WF_DFMResults_Event, AddressOf WF_DFMResults_EventRaised
                RemoveHandler objDFMUserControl.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised
                ' Restored only after both handlers are removed, so later events go back to the
                ' page that was active before this request.
                DFMUserControlThatRaisedDoDFM_Event = objPriorDFMUserControl
                objDFMUserControl.Dispose()
            Case "AssignNewJobNumber"
                Dim objDFMUserControl As New DFMUserControl
                ' The new instance is replaced at once by the sender, which must be a
                ' DFMUserControl; the job number is then copied from this form back to it.
                objDFMUserControl = CType(sender, DFMUserControl)
                ' The fuller AssignNewJobNumber also stores the quote parameters; the page gets the
                ' job number it writes into its quote parameters file.
                AssignNewJobNumber(strPropertyValue)
                objDFMUserControl.JobNumber = JobNumber
            Case "JobNumber"
                JobNumber = strPropertyValue
            Case "JobName"
                strJobName = strPropertyValue
            Case "DirectToFloor_LockedFilesDirectoryName"
                strDirectToFloor_LockedFilesDirectory = strPropertyValue
                SaveConfigFile(strSavedSettingsFileName, False)
            Case "SaveMasterBinFile"
                Try
                    ' Here the job name is the first argument and the property value the second;
                    ' the report save further down passes the value first.
                    SaveMasterBinaryFile(strJobName, strPropertyValue)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            Case "SaveDecryptedBinFile"
                SaveDecryptedBinFile(strPropertyValue)
            Case "SaveXMZFile"
                ' The value must hold a file name and the XML separated by the first bar, for
                ' example "board.xmz|<Rules/>" gives the name "board.xmz" and the XML "<Rules/>".
                ' Without a bar, IndexOf returns -1 and Substring throws here, before the Try
                ' below is reached.
                Dim intBarPos As Integer = strPropertyValue.IndexOf("|"c)
                Dim xmzFileName As String = strPropertyValue.Substring(0, intBarPos)
                Dim XML_String As String = strPropertyValue.Substring(intBarPos + 1)
                Try
                    EncryptXMLString(XML_String, xmzFileName)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            Case "GetXMLString"
                Try
                    Dim objDFMUserControl As DFMUserControl = CType(sender, DFMUserControl)
                    ' The decrypted XML goes back to the sender, which must be a DFMUserControl
                    ' for the cast to succeed.
                    objDFMUserControl.XML_String = DecryptXMZFile(strPropertyValue)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try

            Case "ReportDirectory"
                strReportDirectory = strPropertyValue
                SaveConfigFile(strSavedSettingsFileName, False)
            Case "SaveColorInfo"
                SaveColorInfo(strPropertyValue)
            Case "Status Text"
                StatusText = strPropertyValue
            Case "OriginalCustomerBinFile"
                OriginalCustomerBinFile = strPropertyValue
            Case "NextButtonStatus"
                NextButtonStatus = strPropertyValue
            Case "BackButtonStatus"
                BackButtonStatus = strPropertyValue
            Case "FloatButtonStatus"
                FloatButtonStatus = strPropertyValue
            Case "AbilityToSave"
                ' Two values are recognized; any other text leaves the save and send controls as
                ' they were.
                If strPropertyValue = "Enabled" Then
                    tsmiQuote_Save.Enabled = True
                    tsmiQuote_SaveAs.Enabled = True
                    tsbDFMCheckList_SendMyFileToTeldeVan.Enabled = True
                    btnSendToTeldeVan.Enabled = True
                ElseIf strPropertyValue = "Disabled" Then
                    tsmiQuote_Save.Enabled = False
                    tsmiQuote_SaveAs.Enabled = False
                    tsbDFMCheckList_SendMyFileToTeldeVan.Enabled = False
                    btnSendToTeldeVan.Enabled = False
                End If
            Case "Advance"
                Advance = strPropertyValue
            Case "FloatClick"
                ' Text other than "True" or "False" leaves the floating dialog unchanged.
                If strPropertyValue = "True" Then
                    ShowFloatingErrorDialog(True)
                ElseIf strPropertyValue = "False" Then
                    ShowFloatingErrorDialog(False)
                End If
            Case "ErrorCount"
                lblErrors.Text = strPropertyValue & " Errors"
                ' The comparison is on text, so only the literal "0" counts as no errors. With
                ' errors present, ignoring them is still refused while UC is named the outline
                ' unbroken path rule.
                If strPropertyValue <> "0" Then
                    lblErrors.BackColor = m_clrErrors
                    Dim strControlName As String = UC.Name
                    Select Case strControlName
                        Case "CMST_Outline_Is_Unbroken_Path"
                            tsbDFMCheckList_IgnoreDFMErrors.Enabled = False
                            btnIgnoreErrors.Enabled = False
                        Case Else
                            tsbDFMCheckList_IgnoreDFMErrors.Enabled = True
                            btnIgnoreErrors.Enabled = True
                    End Select
                Else
                    lblErrors.BackColor = m_clrZeroErrorsOrWarnings
                    tsbDFMCheckList_IgnoreDFMErrors.Enabled = False
                    btnIgnoreErrors.Enabled = False
                End If
            Case "WarningCount"
                lblWarnings.Text = strPropertyValue & " Warnings"
                If strPropertyValue <> "0" Then
                    lblWarnings.BackColor = m_clrWarnings
                Else
                    lblWarnings.BackColor = m_clrZeroErrorsOrWarnings
                End If
            Case "ErrorMessage"
                lblErrors.Text = strPropertyValue
                ' Unlike ErrorCount, this compares the whole label text to "0 Errors", and any
                ' other text enables ignoring errors whatever the current rule.
                If strPropertyValue <> "0 Errors" Then
                    lblErrors.BackColor = m_clrErrors
                    tsbDFMCheckList_IgnoreDFMErrors.Enabled = True
                    btnIgnoreErrors.Enabled = True
                Else
                    lblErrors.BackColor = m_clrZeroErrorsOrWarnings
                    tsbDFMCheckList_IgnoreDFMErrors.Enabled = False
                    btnIgnoreErrors.Enabled = False
                End If
            Case "AutoCorrectDrillVoids"
                AutoCorrectDrillVoids = strPropertyValue
            Case "AutomaticallyMaximizeQuoteWindow"
                AutomaticallyMaximizeQuoteWindow = strPropertyValue
            Case "DFMReviewResults"
                DFMReviewResults = strPropertyValue
                ' Both quote and report values advance to the next rule through ShowNextRule(1).
                ' SaveBinFile is accepted with no action, and any other value shows the alert.
                If strPropertyValue = "GetAQuote" OrElse strPropertyValue = "ContinueToReportGeneration" Then
                    ShowNextRule(1)
                ElseIf strPropertyValue = "ReviewDFMReport" Then
                    Dim frmDFMSummary As New DFMSummary
                    ' The summary form's requests go to its own handlers, not this method, so its
                    ' names are handled separately.
                    AddHandler frmDFMSummary.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_DFMSummary
                    AddHandler frmDFMSummary.WF_DFMResults_Event, AddressOf WF_DFMResults_EventRaised_FromDFMSummary
                    DFMDFMSummary = frmDFMSummary
                    frmDFMSummary.XMZFormName = strXMZFormFileName
                    frmDFMSummary.DataSource = DFMSummaryDataSource
                    ' ShowDialog blocks until the summary closes, so the handlers stay attached
                    ' for the form's whole lifetime and are removed only afterwards.
                    frmDFMSummary.ShowDialog()
                    RemoveHandler frmDFMSummary.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_DFMSummary
                    RemoveHandler frmDFMSummary.WF_DFMResults_Event, AddressOf WF_DFMResults_EventRaised_FromDFMSummary
                    frmDFMSummary.Dispose()
                ElseIf strPropertyValue = "SaveBinFile" Then
                Else
                    MessageBox.Show("Additional cases need to be handled in EZPCBQuote; SetEZPCBQuoteProperty_EventRaised;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Case "LaunchLayerReviewForm"
                LaunchLayerReviewForm()
            Case "InitializeQuote"
                ' Order matters here: the quote log entry is written and all DFM data cleared
                ' before the rule set is reloaded and the quote is reset and restarted.
                AddItemToQuoteLog("Quote stopped on ")
                DoDFM("DeleteData, All")
                ' The rule set path is built from the rules directory, the vendor name and the
                ' selected rule set name, for example Rules\VendorA\Standard.xmz.
                Dim strSelectedDFMRuleSetFileName As String = strDFMRulesDirectory & "\" & SelectedPCBVendor.Name & "\" & m_SelectedDFMRuleSetName & ".xmz"
                Dim SelectedDFMRuleSetXML As String = ""
                Try
                    SelectedDFMRuleSetXML = DecryptXMZFile(strSelectedDFMRuleSetFileName)
                    BuildDFMTreeView(SelectedDFMRuleSetXML, strSelectedDFMRuleSetFileName)
                Catch ex As Exception
                    ' If the rule set cannot be read, the tree is not rebuilt, yet InitializeQuote
                    ' and NewQuote below still run.
                    MessageBox.Show(ex.Message)
                End Try
                InitializeQuote()
                DoDFM("NewQuote")
            Case "ShowInsertEdgeClearanceWarning"
                Try
                    ' CType parses "True" or "False" in any letter case; other text throws, the
                    ' message is shown and the flag keeps its old value.
                    blnShowInsertEdgeClearanceWarning = CType(strPropertyValue, Boolean)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            Case "GraphicsSketchLayerNumbers"
                strGraphicsSketchLayerNumbers = strPropertyValue
                SaveConfigFile(strSavedSettingsFileName, False)
            Case "GraphicSketchParameters"
                strGraphicSketchParameters = strPropertyValue
                SaveConfigFile(strSavedSettingsFileName, False)
            Case "ShowQuoteWindow"
                ' For the one vendor named below, the quote parameters file name is left as it is;
                ' every other vendor takes the value sent.
                Select Case SelectedPCBVendor.Name
                    Case "LeitOn GmbH"

                    Case Else
                        strQuoteParametersFileName = strPropertyValue
                End Select

                ' The raising control is kept in this field before connecting, and the sender must
                ' be a DFMUserControl.
                DFM_UC_RQ = CType(sender, DFMUserControl)
                ConnectToQuoteService()
                Me.Refresh()
            Case "Run DFM Review"
                Dim nodes As TreeNode() = tvDFM.Nodes.Find("Run DFM Review", True)
                ' GetUpperBound(0) is 0 only when exactly one node matched; no match gives -1 and
                ' two matches give 1, and both show the error message.
                If Not nodes.GetUpperBound(0) = 0 Then
                    'Can't always run DFM Review because the most current vendor dll might not be recompiled
                    MessageBox.Show("Could not run DFM Review.  Please contact TeldeVan Technical Support.", "Run DFM Review Node Not Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    tvDFM.SelectedNode = nodes(0)
                End If
            Case "PrintedReportStyle"
                strPrintedReportStyle = strPropertyValue
                SaveConfigFile(strSavedSettingsFileName, False)
            Case "SaveDFMReportFile"
                ' The report viewer of the Generate Reports page saves the report as GenerateReports does.
                SetEZPCBQuoteProperty_EventRaised_From_GenerateReports(sender, New GenerateReports.SetEZPCBQuoteProperty_EventArgs(strPropertyToSet, strPropertyValue))
            Case "RunDFMRule"
                ' The title and the running flag are set before the tree is searched, so they are
                ' already in place when a node is selected.
                lblDFMTitle.Text = strPropertyValue
                blnRunningDFMReview = True
                Try
                    ' Only the children of top-level nodes are searched, two levels deep. Each
                    ' match is selected in turn, so with duplicate names the last match stays
                    ' selected; with none, the selection is unchanged.
                    For Each TopLevelNode As TreeNode In tvDFM.Nodes
                        If TopLevelNode.Parent Is Nothing Then
                            ' Count is converted to Boolean, so any nonzero number of children
                            ' counts as True.
                            If TopLevelNode.Nodes.Count Then
                                For Each SubLevelNode As TreeNode In TopLevelNode.Nodes
                                    If SubLevelNode.Name = strPropertyValue Then
                                        ' The mode is set to Manual before the selection changes,
                                        ' so anything that reacts to the new selection sees a
                                        ' manual run.
                                        AutoOrManual = "Manual"
                                        tvDFM.SelectedNode = SubLevelNode
                                    End If
                                Next
                            End If
                        End If
                    Next
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            Case "SetblnRunningDFMReview"
                ' Values other than "True" or "False" leave the running flag unchanged.
                If strPropertyValue = "True" Then
                    blnRunningDFMReview = True
                ElseIf strPropertyValue = "False" Then
                    blnRunningDFMReview = False
                End If
            Case "StartNewJob"
                StartNewQuote()
            Case "Cancel DFM Review", "DeleteSelected"
                'Add nothing; avoid a messagebox on menu item click.
            Case Else
                MessageBox.Show("Additional cases need to be handled in EZPCBQuote; SetMyPCBProperty_EventRaised;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub
    ''' <summary>
    ''' Handles the smaller set of names raised by GenerateReports, which is also reached from the
    ''' main dispatcher for SaveDFMReportFile. Each setting change rewrites the saved settings file
    ''' as soon as it is stored.
    ''' </summary>
    Private Sub SetEZPCBQuoteProperty_EventRaised_From_GenerateReports(ByVal sender As Object, ByVal e As GenerateReports.SetEZPCBQuoteProperty_EventArgs) 'Raised by UserControl DFMControls.GenerateReports
        Dim strPropertyToSet As String = e.PropertyToSet
        Dim strPropertyValue As String = e.PropertyValue
        Select Case strPropertyToSet
            Case "ReportDirectory"
                strReportDirectory = strPropertyValue
                SaveConfigFile(strSavedSettingsFileName, False)
            Case "GraphicsSketchLayerNumbers"
                strGraphicsSketchLayerNumbers = strPropertyValue
                SaveConfigFile(strSavedSettingsFileName, False)
            Case "GraphicSketchParameters"
                strGraphicSketchParameters = strPropertyValue
                SaveConfigFile(strSavedSettingsFileName, False)
            Case "strExcelQuoteParametersFileName"
                strExcelQuoteParametersFileName = strPropertyValue
                SaveConfigFile(strSavedSettingsFileName, False)
            Case "GetXMLString"
                Try
                    Dim objGenerateReports As GenerateReports = CType(sender, GenerateReports)
                    ' The sender must be a GenerateReports control; the decrypted XML is written
                    ' back to it.
                    objGenerateReports.XML_String = DecryptXMZFile(strPropertyValue)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            Case "PrintedReportStyle"
                strPrintedReportStyle = strPropertyValue
                SaveConfigFile(strSavedSettingsFileName, False)
            Case "SaveDFMReportFile"
                ' The open mode is set before the save is attempted and stays set even if the save
                ' fails.
                EZQOpenMode = "CheckMyDesign"
                Try
                    SaveMasterBinaryFile(strPropertyValue, lblDFMTitle.Text)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            Case Else
                MessageBox.Show("Additional cases need to be handled in frmMain; SetDirectToFloorProperty_EventRaised_From_GenerateReports;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub

    ''' <summary>
    ''' Handles the license warning form's only recognized request, which stores the date text
    ''' unparsed and rewrites the saved settings file immediately.
    ''' </summary>
    Private Sub SetEZPCBQuoteProperty_EventRaised_From_TemporaryLicenseWarning(ByVal sender As Object, ByVal e As TemporaryLicenseWarning.SetEZPCBQuoteProperty_EventArgs) 'Raised by TemporaryLicenseWarning form
        Dim strPropertyToSet As String = e.PropertyToSet
        Dim strPropertyValue As String = e.PropertyValue
        Select Case strPropertyToSet
            Case "DontShowAgainUntil"
                strDontShowAgainUntil = strPropertyValue
                SaveConfigFile(strSavedSettingsFileName, False)
            Case Else
                MessageBox.Show("Additional cases need to be handled in EZPCBQuote; SetEZPCBQuoteProperty_EventRaised_FromSetupOptions;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub

#End Region

End Class
