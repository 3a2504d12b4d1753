' Shows the outcome of a DFM rule review and lets the user pick the next step. Rule names and
' statuses are read from the XML report for XMZFormName and sorted into one collection per status.
' Those collections are reduced to a single worst-case status, which sets the label, the visible
' options and the default choice. The host calls LoadDFMControlFromFormReport first, which fills
' ErrorQty and wires the handlers once, and then StartDFMStep, which rebuilds the collections and
' sets up the controls. The radio buttons record the choice in strWhatToDoNext, and the OK button
' passes it to the host through SetEZPCBQuoteProperty.
Imports System.Collections.ObjectModel
Imports System.Xml
Imports TeldeVan.Comm.WebComm
Imports TeldeVan.DFMDlgType

Public Class VACM_Review_Results

    Private MyWebComm As New TeldeVan.Comm.WebComm.WebServices
    ''' <summary>
    ''' Keeps AddEventHandlers to one run, since attaching the same handler twice would run each
    ''' click or change handler twice per event.
    ''' </summary>
    Dim blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' Holds "OK", "Warning", "Question" or "Error" once PerformCheck has run, and stays empty
    ''' before that; btnButton_Click branches on it.
    ''' </summary>
    Dim strWorstCaseStatus As String = ""
    Dim strWhatToDoNext As String = ""
    Dim strRuleName As String = ""
    Dim strRuleStatus As String = ""
    ''' <summary>
    ''' Nothing means the designer text of the rerun option has not been saved yet. PerformCheck
    ''' saves it on its first run so it can put it back after the "Question" case has replaced it.
    ''' </summary>
    Dim strRerunDFMRulesWithErrorsText As String = Nothing
    ''' <summary>
    ''' Each entry is "Name, Status" for one rule, built in CreateRulesWithStatusCollections and
    ''' split back apart there.
    ''' </summary>
    Dim cstrDFMRuleNameAndStatus As New Collection(Of String)
    Dim strDFMRuleNameAndStatus As String = ""
    Dim cstrRulesWithStatus_OK As New Collection(Of String)
    Dim cstrRulesWithStatus_Question As New Collection(Of String)
    Dim cstrRulesWithStatus_Warning As New Collection(Of String)
    Dim cstrRulesWithStatus_Error As New Collection(Of String)

    Private Sub AddEventHandlers()

        ' For BUTTONS set Event Handlers "Click" with the handler btnButton_Click
        AddHandler btnOK.Click, AddressOf btnButton_Click

        ' For RADIOBUTTONS set Event Handlers "CheckedChanged" with the handler optRadioButton_Click
        AddHandler optRerunDFMRulesWithErrors.CheckedChanged, AddressOf optRadioButton_Click
        AddHandler optReviewDFMReport.CheckedChanged, AddressOf optRadioButton_Click
        AddHandler optContinueToReportGeneration.CheckedChanged, AddressOf optRadioButton_Click

    End Sub

    ''' <summary>
    ''' For "Error" or "Question", a checked review option forces strWhatToDoNext. For "OK" or
    ''' "Warning", the value already stored by optRadioButton_Click is used as it is. For example, a
    ''' Warning result with the default option sends ("DFMReviewResults",
    ''' "ContinueToReportGeneration").
    ''' </summary>
    Private Sub btnButton_Click(ByVal sender As System.Object, ByVal ea As System.EventArgs)

        Dim btnButton As Button = sender

        Select Case btnButton.Name
            Case "btnOK"
                Select Case strWorstCaseStatus
                    Case "OK", "Warning"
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
                MessageBox.Show("Additional cases need to be handled in SCQT_Review_DFM_Results; btnButton_Click;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select

        ' Forwards the chosen action to the host; only these listed values produce a call.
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

    ''' <summary>
    ''' CheckedChanged fires both for the option losing its check and for the one gaining it, so
    ''' only the now-checked sender updates strWhatToDoNext.
    ''' </summary>
    Private Sub optRadioButton_Click(ByVal sender As System.Object, ByVal ea As System.EventArgs)

        Dim optRadioButtonSelected As RadioButton = sender

        If optRadioButtonSelected.Checked Then

            Select Case optRadioButtonSelected.Name

                Case "optReviewDFMReport"
                    strWhatToDoNext = "ReviewDFMReport"

                Case "optRerunDFMRulesWithErrors"
                    strWhatToDoNext = "RerunDFMRulesWithErrors"

                Case "optContinueToReportGeneration"
                    strWhatToDoNext = "ContinueToReportGeneration"
            End Select

        End If

    End Sub

    Private Sub VACM_Review_DFM_Results_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

#Region "Required Subs and Functions"

    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        ' The host reads ErrorQty right after this load, before StartDFMStep runs PerformCheck.
        CreateRulesWithStatusCollections()
        ErrorQty = cstrRulesWithStatus_Error.Count

        If blnMeLoadedAlready = False Then

            AddEventHandlers()

            ' Setting Checked raises CheckedChanged only if the value actually changes, so the
            ' explicit assignment below also covers an option that was already checked in the
            ' designer.
            optContinueToReportGeneration.Checked = True
            strWhatToDoNext = "ContinueToReportGeneration"

            blnMeLoadedAlready = True
        End If

    End Sub

    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)

        PerformCheck()

    End Sub
#End Region

    Private Sub PerformCheck()
        If strRerunDFMRulesWithErrorsText Is Nothing Then
            strRerunDFMRulesWithErrorsText = optRerunDFMRulesWithErrors.Text
        End If
        ' Restores the saved text on every run, which undoes the support text set by an earlier
        ' "Question" result.
        optRerunDFMRulesWithErrors.Text = strRerunDFMRulesWithErrorsText
        grpWhatWouldYouLikeToDoNext.Enabled = True
        btnOK.Enabled = True

        CreateRulesWithStatusCollections()
        ' The function sets the field itself as well, and the assignment keeps the two the same.
        strWorstCaseStatus = DetermineWorstCaseStatus()

        Select Case strWorstCaseStatus
            Case "Error"
                lblReviewDFMResults_Details.Text = "The DFM Review Found Errors"
                optRerunDFMRulesWithErrors.Visible = True
                ' Errors show the rerun option and default to reviewing the report.
                optReviewDFMReport.Checked = True
            Case "Warning"
                lblReviewDFMResults_Details.Text = "The DFM Review Found Warnings"
                optRerunDFMRulesWithErrors.Visible = False
                optContinueToReportGeneration.Checked = True
                ' Only the Warning and OK results enable the host's Next button.
                SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
            Case "Question"
                lblReviewDFMResults_Details.Text = "The DFM Review Did Not Complete Properly." & vbNewLine & "Please contact TeldeVan Technical Support."
                optRerunDFMRulesWithErrors.Text = "Contact TeldeVan Technical Support"
                ' A Question result disables both the choices and OK, so the user cannot move on
                ' from this control.
                grpWhatWouldYouLikeToDoNext.Enabled = False
                btnOK.Enabled = False
            Case "OK"
                ' The review option is checked and then replaced by the continue option, so with
                ' handlers attached strWhatToDoNext ends up as "ContinueToReportGeneration".
                optReviewDFMReport.Checked = True
                lblReviewDFMResults_Details.Text = "All DFM Rules Passed"
                optRerunDFMRulesWithErrors.Visible = False
                optContinueToReportGeneration.Checked = True
                SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        End Select

    End Sub

    ''' <summary>
    ''' Works in two passes: it first builds "Name, Status" strings from the XML, then splits them
    ''' into the four status collections.
    ''' </summary>
    Private Sub CreateRulesWithStatusCollections()

        If cstrDFMRuleNameAndStatus.Count <> 0 Then
            cstrDFMRuleNameAndStatus.Clear()
        End If

        Dim xdNewDocument As New XmlDocument
        xdNewDocument = GetXMLDocument(XMZFormName)

        Dim xnParentNode As XmlNode
        xnParentNode = XMLReportFile.GetXMLNode(xdNewDocument, "DFMRules, Run_DFM_Review")

        ' Each child of the parent node is one rule. "Name" starts a new string and "Status"
        ' completes it and adds it, so a rule with no Status child adds nothing. For example, Name
        ' "Trace Width" with Status "Warning" gives "Trace Width, Warning".
        For Each xnRuleNode As XmlNode In xnParentNode.ChildNodes
            For Each xnChildNode As XmlNode In xnRuleNode.ChildNodes
                Select Case xnChildNode.Name
                    Case "Name"
                        strDFMRuleNameAndStatus = xnChildNode.InnerText
                    Case "Status"
                        strDFMRuleNameAndStatus &= ", " & xnChildNode.InnerText
                        cstrDFMRuleNameAndStatus.Add(strDFMRuleNameAndStatus)
                End Select
            Next
        Next

        ' All four lists are emptied before refilling so that repeated calls do not count the same
        ' rule twice.
        If cstrRulesWithStatus_OK.Count <> 0 Then
            cstrRulesWithStatus_OK.Clear()
        End If

        If cstrRulesWithStatus_Question.Count <> 0 Then
            cstrRulesWithStatus_Question.Clear()
        End If

        If cstrRulesWithStatus_Warning.Count <> 0 Then
            cstrRulesWithStatus_Warning.Clear()
        End If

        If cstrRulesWithStatus_Error.Count <> 0 Then
            cstrRulesWithStatus_Error.Clear()
        End If

        For Each strNext As String In cstrDFMRuleNameAndStatus
            ' Splitting on the comma and trimming recovers the two parts, so "Trace Width,
            ' Warning" gives "Trace Width" added to the Warning list.
            astrNextParts = strNext.Split(CChar(","))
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
                Case Else
                    MessageBox.Show("Additional cases need to be handled in SCQT_Review_DFM_Results; LoadDFMControlFromDFMReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Select
        Next

    End Sub

    ''' <summary>
    ''' Checks in the order Error, Warning, Question, and the first non-empty list wins. For
    ''' example, 0 errors, 2 warnings and 1 question give "Warning", and empty lists give "OK".
    ''' </summary>
    Private Function DetermineWorstCaseStatus() As String

        strWorstCaseStatus = "OK"

        If cstrRulesWithStatus_Error.Count <> 0 Then
            strWorstCaseStatus = "Error"
            Return strWorstCaseStatus
        End If

        If cstrRulesWithStatus_Warning.Count <> 0 Then
            strWorstCaseStatus = "Warning"
            Return strWorstCaseStatus
        End If

        If cstrRulesWithStatus_Question.Count <> 0 Then
            strWorstCaseStatus = "Question"
            Return strWorstCaseStatus
        End If

        If cstrRulesWithStatus_OK.Count <> 0 Then strWorstCaseStatus = "OK"
        Return strWorstCaseStatus

    End Function

End Class
