' Turns the rule results in the form's report XML into a worst-case DFM status and offers the
' matching next action. LoadDFMControlFromFormReport builds the status collections, sets ErrorQty
' and, on first load only, wires the event handlers and picks a default action. StartDFMStep then
' runs PerformCheck, which rebuilds the collections, ranks the worst status and sets the label,
' options and Next button. The radio buttons record the chosen action in strWhatToDoNext, and the
' OK button passes that action to the host through SetEZPCBQuoteProperty, reading the worst-case
' status PerformCheck left behind.
Imports System.Collections.ObjectModel

Public Class MFGD_Review_Results
    Inherits DFMControls.DFMUserControl

    Dim MyWebComm As New TeldeVan.Comm.WebComm.WebServices

    Dim blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' Set by PerformCheck and read by the OK button handler, so the button acts on the status of
    ''' the last check run.
    ''' </summary>
    Dim strWorstCaseStatus As String = "" '"OK, Question, Warning, Error "
    ''' <summary>
    ''' Action the OK button sends on; radio button changes, the first load and the OK handler
    ''' itself assign it.
    ''' </summary>
    Dim strWhatToDoNext As String = ""
    Dim strRuleName As String = ""
    Dim strRuleStatus As String = ""
    ''' <summary>
    ''' Holds the designer text of the rerun option, captured once, so a check after a Question
    ''' result can put back the text that case replaces.
    ''' </summary>
    Dim strRerunDFMRulesWithErrorsText As String = Nothing
    ''' <summary>
    ''' One "Name, Status" string per rule, rebuilt from the report on each call to
    ''' CreateRulesWithStatusCollections.
    ''' </summary>
    Dim cstrDFMRuleNameAndStatus As New Collection(Of String)
    Dim strDFMRuleNameAndStatus As String = ""
    ''' <summary>
    ''' The four collections below hold rule names grouped by status; DetermineWorstCaseStatus ranks
    ''' the status by which of them are non-empty.
    ''' </summary>
    Dim cstrRulesWithStatus_OK As Collection(Of String) = New Collection(Of String)
    Dim cstrRulesWithStatus_Question As Collection(Of String) = New Collection(Of String)
    Dim cstrRulesWithStatus_Warning As Collection(Of String) = New Collection(Of String)
    Dim cstrRulesWithStatus_Error As Collection(Of String) = New Collection(Of String)
    Private Sub AddEventHandlers()
        AddHandler btnOK.Click, AddressOf Me.btnButton_Click
        AddHandler optRerunDFMRulesWithErrors.CheckedChanged, AddressOf Me.optRadioButton_Click
        AddHandler optReviewDFMReport.CheckedChanged, AddressOf Me.optRadioButton_Click
        AddHandler optContinueToReportGeneration.CheckedChanged, AddressOf Me.optRadioButton_Click
    End Sub

    Private Sub btnButton_Click(ByVal sender As Object, _
                                ByVal ea As EventArgs)
        Dim objButton As Button = CType(sender, Button)
        Select Case objButton.Name
            Case "btnOK"
                ' For OK and Warning the action already chosen with the radio buttons is kept
                ' unchanged.
                Select Case strWorstCaseStatus
                    Case "OK", "Warning"
                        ' Do nothing
                    Case "Question"
                        If optReviewDFMReport.Checked Then
                            strWhatToDoNext = "ReviewDFMReport"
                        Else
                            MessageBox.Show("Still need to add code")
                        End If
                    Case "Error"
                        If optReviewDFMReport.Checked Then
                            strWhatToDoNext = "ReviewDFMReport"
                        Else
                            MessageBox.Show("Still need to add code")
                        End If
                End Select
            Case Else
                MessageBox.Show("Additional cases need to be handled in SCQT_Review_DFM_Results; btnButton_Click;", _
                        "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
        ' Sends the held action to the host; an action not listed here is not sent.
        Select Case strWhatToDoNext
            Case "GetAQuote"
                DFMStatus = "OK"
                SetEZPCBQuoteProperty("DFMReviewResults", "GetAQuote")
            Case "ReviewDFMReport"
                SetEZPCBQuoteProperty("DFMReviewResults", "ReviewDFMReport")
            Case "ContinueToReportGeneration"
                SetEZPCBQuoteProperty("DFMReviewResults", "ContinueToReportGeneration")
            Case "SaveBinFile"
                SetEZPCBQuoteProperty("SaveDecryptedBinFile", EZPCBQuoteFileName)
        End Select
    End Sub

    Private Sub optRadioButton_Click(ByVal sender As Object, _
                              ByVal ea As EventArgs)
        Dim optRadioButton As RadioButton = CType(sender, RadioButton)

        ' CheckedChanged fires for the button being cleared as well as the one being set, so only
        ' the newly checked button may change the action.
        If Not optRadioButton.Checked Then Exit Sub
        Select Case optRadioButton.Name
            Case "optReviewDFMReport"
                strWhatToDoNext = "ReviewDFMReport"
            Case "optRerunDFMRulesWithErrors"
                strWhatToDoNext = "RerunDFMRulesWithErrors"
            Case "optContinueToReportGeneration"
                strWhatToDoNext = "ContinueToReportGeneration"
        End Select
    End Sub

    Private Sub MFGD_Review_DFM_Results_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        ' The host reads ErrorQty right after this load, before StartDFMStep runs PerformCheck.
        CreateRulesWithStatusCollections()
        ' Counting errors here gives the host a value before any check has run.
        ErrorQty = cstrRulesWithStatus_Error.Count
        ' Handlers are attached only on the first load; a rerun calls this again, and attaching
        ' twice would run each click handler twice.
        If blnMeLoadedAlready Then
        Else
            ' This control can be called the first time the form is displayed
            ' or it can be called, because of a rerun
            AddEventHandlers()
            optContinueToReportGeneration.Checked = True
            strWhatToDoNext = "ContinueToReportGeneration"
            blnMeLoadedAlready = True
        End If
    End Sub

    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, _
                                      ByVal strStopAfter As String, _
                                      ByVal strDFMTitle As String)
        PerformCheck()
    End Sub

    Private Sub PerformCheck()
        ' Only the first check stores the text, which is still the designer value at that point.
        If strRerunDFMRulesWithErrorsText Is Nothing Then
            strRerunDFMRulesWithErrorsText = optRerunDFMRulesWithErrors.Text
        End If
        optRerunDFMRulesWithErrors.Text = strRerunDFMRulesWithErrorsText
        ' The group and the button are enabled again because an earlier Question result leaves
        ' both disabled.
        grpWhatWouldYouLikeToDoNext.Enabled = True
        btnOK.Enabled = True
        ' Rebuilt from the report on each check so a rerun reflects the current rule results.
        CreateRulesWithStatusCollections()
        strWorstCaseStatus = DetermineWorstCaseStatus()
        Select Case strWorstCaseStatus
            Case "Error" ' errors will be returned 
                ' In an EZPCBQuote, they should rerun with the corrected file
                ' In a jobPREP, they could select continue to report generation
                lblReviewDFMResults_Details.Text = "The DFM Review Found Errors"
                ' Errors
                optRerunDFMRulesWithErrors.Visible = True
                ' With errors present the review option is preselected.
                optReviewDFMReport.Checked = True
            Case "Warning" ' warnings will be returned 
                lblReviewDFMResults_Details.Text = "The DFM Review Found Warnings"
                optRerunDFMRulesWithErrors.Visible = False
                optContinueToReportGeneration.Checked = True
                ' Warnings do not block progress, so the host's Next button is enabled just as for
                ' a clean result.
                SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
            Case "Question" ' questions will be returned
                lblReviewDFMResults_Details.Text = "The DFM Review Did Not Complete Properly." + vbNewLine + _
                                                        "Please contact TeldeVan Technical Support."
                optRerunDFMRulesWithErrors.Text = "Contact TeldeVan Technical Support"
                ' A Question result leaves no action to pick, so the options and the OK button
                ' stay off until the next check enables them.
                grpWhatWouldYouLikeToDoNext.Enabled = False
                btnOK.Enabled = False
            Case "OK" ' no warnings, errors or questions
                optReviewDFMReport.Checked = True
                lblReviewDFMResults_Details.Text = "All DFM Rules Passed"
                optRerunDFMRulesWithErrors.Visible = False
                optContinueToReportGeneration.Checked = True
                SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
            Case Else
        End Select
    End Sub

    Private Sub CreateRulesWithStatusCollections()
        If cstrDFMRuleNameAndStatus.Count = 0 Then
            ' Required Else do nothing
        Else
            ' Cleared so that repeated loads and checks do not add the same rules again.
            cstrDFMRuleNameAndStatus.Clear()
        End If
        Dim doc As New Xml.XmlDocument

        ' Get the {FormName}Report.XML document
        doc = GetXMLDocument(XMZFormName)

        ' Each child of this node is one rule, whose Name and Status elements form the entry; Name
        ' must come before Status, since Status appends to the most recent Name.
        Dim nodeStatus_DFMRules As Xml.XmlNode = XMLReportFile.GetXMLNode(doc, "DFMRules, Run_DFM_Review")
        For Each level1 As Xml.XmlNode In nodeStatus_DFMRules.ChildNodes
            For Each level2 As Xml.XmlNode In level1.ChildNodes
                Select Case level2.Name
                    Case "Name"
                        ' For example a rule holding Name "A" and Status "Warning" yields "A,
                        ' Warning".
                        strDFMRuleNameAndStatus = level2.InnerText
                    Case "Status"
                        strDFMRuleNameAndStatus += ", " + level2.InnerText
                        cstrDFMRuleNameAndStatus.Add(strDFMRuleNameAndStatus)
                End Select
            Next
        Next
        ' The four grouped collections are emptied before they are refilled from the combined
        ' list.
        If cstrRulesWithStatus_OK.Count = 0 Then
            ' Required Else do nothing
            ' hacked vs3.3.3 as a safety measure
        Else
            cstrRulesWithStatus_OK.Clear()
        End If
        If cstrRulesWithStatus_Question.Count = 0 Then
            ' Required Else do nothing
            ' hacked vs3.3.3 as a safety measure
        Else
            cstrRulesWithStatus_Question.Clear()
        End If
        If cstrRulesWithStatus_Warning.Count = 0 Then
            ' Required Else do nothing
            ' hacked vs3.3.3 as a safety measure
        Else
            cstrRulesWithStatus_Warning.Clear()
        End If
        If cstrRulesWithStatus_Error.Count = 0 Then
            ' Required Else do nothing
            ' hacked vs3.3.3 as a safety measure
        Else
            cstrRulesWithStatus_Error.Clear()
        End If
        For Each strNext In cstrDFMRuleNameAndStatus
            ' The name is the text before the first comma and the status the text after it, so a
            ' rule name that contains a comma would be split at the wrong place.
            astrNextParts = strNext.Split(","c)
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
                ' A rule with any other status goes into no collection and so has no effect on the
                ' worst-case status.
                Case Else
                    ' Code does not handle the case and it affects the flow of the software
                    MessageBox.Show("Additional cases need to be handled in SCQT_Review_DFM_Results; LoadDFMControlFromDFMReport;", _
                        "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Ranks Error above Warning above Question above OK and returns the highest status found; for
    ''' example one Warning rule and three OK rules give "Warning", and an empty report gives "OK".
    ''' It also writes the result into strWorstCaseStatus.
    ''' </summary>
    Private Function DetermineWorstCaseStatus() As String
        strWorstCaseStatus = "OK"
        If cstrRulesWithStatus_Error.Count <> 0 Then
            strWorstCaseStatus = "Error"
            Return strWorstCaseStatus
        ElseIf cstrRulesWithStatus_Warning.Count <> 0 Then
            strWorstCaseStatus = "Warning"
            Return strWorstCaseStatus

        ElseIf cstrRulesWithStatus_Question.Count <> 0 Then
            strWorstCaseStatus = "Question"
            Return strWorstCaseStatus

        Else
            ' Either branch returns "OK", because that value was set at the start.
            If cstrRulesWithStatus_OK.Count <> 0 Then
                strWorstCaseStatus = "OK"
            End If
            Return strWorstCaseStatus
        End If
    End Function
End Class
