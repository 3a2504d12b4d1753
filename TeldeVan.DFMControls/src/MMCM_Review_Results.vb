' Shows the outcome of a DFM rule review and records what the user chooses to do next. Rule
' results are read from the form's XML report, where each rule node holds a Name and a Status, and
' are sorted into four lists by status. The worst status present then sets the caption, which
' options show and whether the Next button is enabled. The host calls
' LoadDFMControlFromFormReport, which wires the handlers and sets ErrorQty, before StartDFMStep,
' which runs the check. Radio-button changes update the chosen next step, and the OK button passes
' that choice on through SetEZPCBQuoteProperty.
Imports System.Xml
Imports TeldeVan.Comm.WebComm
Imports System.Collections.ObjectModel

Public Class MMCM_Review_Results
    Private MyWebComm As New WebServices
    ''' <summary>
    ''' Set after the first load so AddEventHandlers runs once; wiring the same handler twice would
    ''' make each click and check change run it twice.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False
    Private strWorstCaseStatus As String = "" 'OK, Warning, Question, Error
    Private strWhatToDoNext As String = "" 'URL, ReviewDFMReport, GetAQuote, ContinueToReportGeneration
    Private strRuleName As String = ""
    Private strRuleStatus As String = ""
    ''' <summary>
    ''' Holds the rerun option's designer caption, captured on the first check, so a later check can
    ''' restore it after the Question case has replaced it with the support text.
    ''' </summary>
    Private strRerunDFMRulesWithErrorsText As String = Nothing
    Private cstrDFMRuleNameAndStatus As New Collection(Of String)
    ''' <summary>
    ''' Working string shared across loop steps: a rule's Name is stored here and its Status is
    ''' appended after a comma, e.g. Name Trace Width and Status Error give "Trace Width, Error".
    ''' </summary>
    Private strDFMRuleNameAndStatus As String = ""
    ''' <summary>
    ''' Rule names bucketed by status; rebuilt from the report on each
    ''' CreateRulesWithStatusCollections call and read by DetermineWorstCaseStatus.
    ''' </summary>
    Private cstrRulesWithStatus_OK As New Collection(Of String)
    Private cstrRulesWithStatus_Question As New Collection(Of String)
    Private cstrRulesWithStatus_Warning As New Collection(Of String)
    Private cstrRulesWithStatus_Error As New Collection(Of String)

    Private Sub AddEventHandlers()
        AddHandler btnOK.Click, AddressOf btnButton_Click
        AddHandler optRerunDFMRulesWithErrors.CheckedChanged, AddressOf optRadioButton_Click
        AddHandler optReviewDFMReport.CheckedChanged, AddressOf optRadioButton_Click
        AddHandler optContinueToReportGeneration.CheckedChanged, AddressOf optRadioButton_Click
    End Sub
    Private Sub btnButton_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        Dim cButton As Button = sender
        Select Case cButton.Name
            Case "btnOK"
                ' For OK and Warning, the choice already made by the radio handler stands; for
                ' Question and Error, it is reread from the checked option at click time.
                Select Case strWorstCaseStatus
                    Case "OK", "Warning"
                        'User must move forward
                    Case "Question"
                        'User can repair this error
                        If optReviewDFMReport.Checked Then
                            strWhatToDoNext = "ReviewDFMReport"
                        End If
                        If optContinueToReportGeneration.Checked Then
                            strWhatToDoNext = "ContinueToReportGeneration"
                        End If
                    Case "Error"
                        'User can repair this error
                        If optReviewDFMReport.Checked Then
                            strWhatToDoNext = "ReviewDFMReport"
                        End If
                        If optContinueToReportGeneration.Checked Then
                            strWhatToDoNext = "ContinueToReportGeneration"
                        End If
                End Select
            Case Else
                MessageBox.Show("Additional cases need to be handled in SCQT_Review_DFM_Results; btnButton_Click;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Select
        ' Each recognised choice is passed on as a DFMReviewResults setting; GetAQuote also marks
        ' DFMStatus as OK first.
        Select Case strWhatToDoNext
            Case "GetAQuote"
                DFMStatus = "OK"
                SetEZPCBQuoteProperty("DFMReviewResults", "GetAQuote")
            Case "ReviewDFMReport"
                'No need to move forward
                SetEZPCBQuoteProperty("DFMReviewResults", "ReviewDFMReport")
            Case "ContinueToReportGeneration"
                'Move forward, allow user to provide Alternate Part Numbers
                SetEZPCBQuoteProperty("DFMReviewResults", "ContinueToReportGeneration")
            Case "SaveBinFile"
                SetEZPCBQuoteProperty("SaveDecryptedBinFile", EZPCBQuoteFileName)
        End Select
    End Sub
    Private Sub optRadioButton_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        Dim cRadioButton As RadioButton = sender
        ' CheckedChanged fires for the option being cleared as well as the one being set; only the
        ' newly checked option should decide the next step.
        If Not cRadioButton.Checked Then Exit Sub
        Select Case cRadioButton.Name
            Case "optReviewDFMReport"
                strWhatToDoNext = "ReviewDFMReport"
            Case "optRerunDFMRulesWithErrors"
                strWhatToDoNext = "RerunDFMRulesWithErrors"
            Case "optContinueToReportGeneration"
                strWhatToDoNext = "ContinueToReportGeneration"
        End Select
    End Sub
    Private Sub MMCM_Review_DFM_Results_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        ' The host reads ErrorQty right after this load, before StartDFMStep runs PerformCheck.
        CreateRulesWithStatusCollections()
        ' Counts only rules whose status is Error.
        ErrorQty = cstrRulesWithStatus_Error.Count
        ' First load only: wire handlers, then default to continuing; the flag keeps repeated
        ' loads from wiring handlers again or overwriting the user's choice.
        If Not blnMeLoadedAlready Then
            AddEventHandlers()
            optContinueToReportGeneration.Checked = True
            strWhatToDoNext = "ContinueToReportGeneration"
            blnMeLoadedAlready = True
        End If
    End Sub
    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)
        PerformCheck()
    End Sub

    Private Sub PerformCheck()
        If strRerunDFMRulesWithErrorsText Is Nothing Then
            strRerunDFMRulesWithErrorsText = optRerunDFMRulesWithErrors.Text
        End If
        ' Restores the caption on each run, undoing the support text that a previous Question
        ' result wrote.
        optRerunDFMRulesWithErrors.Text = strRerunDFMRulesWithErrorsText
        ' Re-enabled on every run because a previous Question result disables them.
        grpWhatWouldYouLikeToDoNext.Enabled = True
        btnOK.Enabled = True
        CreateRulesWithStatusCollections()
        strWorstCaseStatus = DetermineWorstCaseStatus()
        Select Case strWorstCaseStatus
            Case "Error"
                lblReviewDFMResults_Details.Text = "The DFM Review Found Errors"
                optRerunDFMRulesWithErrors.Visible = True
                ' Setting Checked raises CheckedChanged, so once the handlers are wired this also
                ' updates strWhatToDoNext; if the option is already checked, no event fires and
                ' the earlier value stays.
                optReviewDFMReport.Checked = True
            Case "Warning"
                lblReviewDFMResults_Details.Text = "The DFM Review Found Warnings"
                optRerunDFMRulesWithErrors.Visible = False
                optContinueToReportGeneration.Checked = True
                SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
            Case "Question"
                lblReviewDFMResults_Details.Text = "The DFM Review Did Not Complete Properly." & vbCrLf & "Please contact TeldeVan Technical Support."
                optRerunDFMRulesWithErrors.Text = "Contact TeldeVan Technical Support"
                grpWhatWouldYouLikeToDoNext.Enabled = False
                btnOK.Enabled = False
            Case "OK"
                optReviewDFMReport.Checked = True
                lblReviewDFMResults_Details.Text = "All DFM Rules Passed"
                optRerunDFMRulesWithErrors.Visible = False
                optContinueToReportGeneration.Checked = True
                SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        End Select
    End Sub

    Private Sub CreateRulesWithStatusCollections()
        If cstrDFMRuleNameAndStatus.Count Then cstrDFMRuleNameAndStatus.Clear()
        'Load it...
        Dim xmlReportXML As New XmlDocument
        ' The rules sit under the node found by the comma path "DFMRules, Run_DFM_Review"; each
        ' child is one rule whose Name must precede its Status, because the Status step appends to
        ' and saves whatever name was last read.
        xmlReportXML = GetXMLDocument(XMZFormName)
        Dim xmlRulesNode As XmlNode = XMLReportFile.GetXMLNode(xmlReportXML, "DFMRules, Run_DFM_Review")
        For Each xmlDFMRuleNameAndStatusNode As XmlNode In xmlRulesNode.ChildNodes
            For Each xmlDFMRuleNameAndStatusChildNode As XmlNode In xmlDFMRuleNameAndStatusNode.ChildNodes
                Select Case xmlDFMRuleNameAndStatusChildNode.Name
                    Case "Name"
                        strDFMRuleNameAndStatus = xmlDFMRuleNameAndStatusChildNode.InnerText
                    Case "Status"
                        strDFMRuleNameAndStatus &= ", " & xmlDFMRuleNameAndStatusChildNode.InnerText
                        cstrDFMRuleNameAndStatus.Add(strDFMRuleNameAndStatus)
                End Select
            Next
        Next
        ' Buckets are cleared before refilling so repeated loads and checks don't double-count
        ' rules.
        If cstrRulesWithStatus_OK.Count Then cstrRulesWithStatus_OK.Clear()
        If cstrRulesWithStatus_Question.Count Then cstrRulesWithStatus_Question.Clear()
        If cstrRulesWithStatus_Warning.Count Then cstrRulesWithStatus_Warning.Clear()
        If cstrRulesWithStatus_Error.Count Then cstrRulesWithStatus_Error.Clear()
        For Each strNext In cstrDFMRuleNameAndStatus
            ' Splits the joined string back at the comma; part 0 is the name and part 1 the
            ' status, each trimmed of the space added when joining.
            astrNextParts = strNext.Split(",")
            strRuleName = astrNextParts(0).Trim
            strRuleStatus = astrNextParts(1).Trim
            Select Case strRuleStatus
                Case "OK"
                    cstrRulesWithStatus_OK.Add(strRuleName)
                Case "Question"
                    cstrRulesWithStatus_Question.Add(strRuleName)
                Case "Warning"
                    cstrRulesWithStatus_Warning.Add(strRuleName)
                Case "Error"
                    cstrRulesWithStatus_Error.Add(strRuleName)
                ' A status outside the four known values is reported, and the rule lands in no
                ' bucket, so it doesn't affect the worst-case result.
                Case Else
                    MessageBox.Show("Additional cases need to be handled in SCQT_Review_DFM_Results; LoadDFMControlFromDFMReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            End Select
        Next
    End Sub
    ''' <summary>
    ''' Ranks statuses as Error, then Warning, then Question, then OK, returning the first non-empty
    ''' bucket and also storing it in strWorstCaseStatus. Example: one OK, two Warning and one
    ''' Question rule give Warning. With no rules at all, the result is still OK.
    ''' </summary>
    Private Function DetermineWorstCaseStatus() As String
        strWorstCaseStatus = "OK"
        If cstrRulesWithStatus_Error.Count Then
            strWorstCaseStatus = "Error"
            Return strWorstCaseStatus
        End If
        If cstrRulesWithStatus_Warning.Count Then
            strWorstCaseStatus = "Warning"
            Return strWorstCaseStatus
        End If
        If cstrRulesWithStatus_Question.Count Then
            strWorstCaseStatus = "Question"
            Return strWorstCaseStatus
        End If
        If cstrRulesWithStatus_OK.Count Then
            strWorstCaseStatus = "OK"
        End If
        Return strWorstCaseStatus
    End Function
End Class
