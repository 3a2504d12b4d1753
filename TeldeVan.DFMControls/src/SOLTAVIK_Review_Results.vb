' Shows the outcome of a DFM rule run and records what the user wants to do next. Rule names and
' statuses are read from the Run_DFM_Review node of the form's XML report and sorted into four
' lists by status; the worst status then picks the message, which options show and which one is
' preselected. The host calls LoadDFMControlFromFormReport first, which wires handlers once and
' sets ErrorQty, and then StartDFMStep, which rebuilds the lists and refreshes the display. The
' radio buttons and the OK button share strWhatToDoNext, and the OK button passes the choice on
' through SetEZPCBQuoteProperty.
Imports System.Xml


Public Class SOLTAVIK_Review_Results
    Inherits DFMUserControl

    Private MyWebComm As New TeldeVan.Comm.WebComm.WebServices


    ''' <summary>
    ''' Guards handler wiring so that repeated loads do not attach the same handlers again, which
    ''' would run each click handler more than once.
    ''' </summary>
    Dim blnMeLoadedAlready As Boolean = False

    ''' <summary>
    ''' Set by PerformCheck to "OK", "Warning", "Question" or "Error"; it stays empty until
    ''' StartDFMStep runs, so an earlier OK click matches no status case.
    ''' </summary>
    Dim strWorstCaseStatus As String = ""
    Dim strWhatToDoNext As String = ""

    Dim strRuleName As String = ""
    Dim strRuleStatus As String = ""
    ''' <summary>
    ''' Nothing means the option's original caption has not been captured yet; see PerformCheck.
    ''' </summary>
    Dim strRerunDFMRulesWithErrorsText As String = Nothing
    ''' <summary>
    ''' Holds one "name, status" string per rule, rebuilt from the XML report on each call to
    ''' CreateRulesWithStatusCollections.
    ''' </summary>
    Dim cstrDFMRuleNameAndStatus As New Collections.ObjectModel.Collection(Of String)
    Dim strDFMRuleNameAndStatus As String = ""

    Dim cstrRulesWithStatus_OK As New Collections.ObjectModel.Collection(Of String)
    Dim cstrRulesWithStatus_Question As New Collections.ObjectModel.Collection(Of String)
    Dim cstrRulesWithStatus_Warning As New Collections.ObjectModel.Collection(Of String)
    Dim cstrRulesWithStatus_Error As New Collections.ObjectModel.Collection(Of String)


    ''------------------------------------------------------------------------------------------------------------------------------
    Private Sub AddEventHandlers()
        AddHandler Me.btnOK.Click, AddressOf btnButton_Click
        AddHandler Me.optRerunDFMRulesWithErrors.CheckedChanged, AddressOf optRadioButton_Click
        AddHandler Me.optReviewDFMReport.CheckedChanged, AddressOf optRadioButton_Click
        AddHandler Me.optContinueToReportGeneration.CheckedChanged, AddressOf optRadioButton_Click
    End Sub

    ''' <summary>
    ''' Turns the selected option into a DFMReviewResults value for the host; the button is
    ''' identified by its control name.
    ''' </summary>
    Private Sub btnButton_Click(ByVal sender As Object, ByVal ea As EventArgs)
        Dim cbtnTheButtonControl As Button = CType(sender, Button)
        Dim strButtonName As String = cbtnTheButtonControl.Name

        Select Case strButtonName

            Case "btnOK"
                Select Case strWorstCaseStatus

                    ' For OK and Warning the choice stays as the radio handler left it, which is
                    ' ContinueToReportGeneration after PerformCheck preselects that option.
                    Case "OK", "Warning"

                    Case "Question"
                        If optReviewDFMReport.Checked Then strWhatToDoNext = "ReviewDFMReport"
                        If optContinueToReportGeneration.Checked Then strWhatToDoNext = "ContinueToReportGeneration"

                    Case "Error"
                        If optReviewDFMReport.Checked Then strWhatToDoNext = "ReviewDFMReport"
                        If optContinueToReportGeneration.Checked Then strWhatToDoNext = "ContinueToReportGeneration"

                End Select
            Case Else
                MessageBox.Show("Additional cases need to be handled in PRISAVIO_Review_DFM_Results; btnButton_Click;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select

        ' Each choice is passed under the key "DFMReviewResults"; "RerunDFMRulesWithErrors"
        ' matches no case here, so choosing it sends nothing.
        Select Case strWhatToDoNext
            Case "GetAQuote"
                DFMStatus = "OK"
                SetEZPCBQuoteProperty("DFMReviewResults", "GetAQuote")
                Exit Sub
            Case "ReviewDFMReport"
                SetEZPCBQuoteProperty("DFMReviewResults", "ReviewDFMReport")
                Exit Sub
            Case "ContinueToReportGeneration"
                SetEZPCBQuoteProperty("DFMReviewResults", "ContinueToReportGeneration")
                Exit Sub
            Case "SaveBinFile"
                SetEZPCBQuoteProperty("SaveDecryptedBinFile", EZPCBQuoteFileName)
        End Select


    End Sub


    Private Sub optRadioButton_Click(ByVal sender As Object, ByVal ea As EventArgs)
        Dim crdoTheRadioButtonControl As RadioButton = CType(sender, RadioButton)
        ' CheckedChanged fires both for the option losing the check and for the one gaining it;
        ' only the newly checked option may set the choice.
        If crdoTheRadioButtonControl.Checked = False Then Exit Sub

        Dim strRadioButtonName As String = crdoTheRadioButtonControl.Name
        Select Case strRadioButtonName

            Case "optReviewDFMReport"
                strWhatToDoNext = "ReviewDFMReport"
            Case "optRerunDFMRulesWithErrors"
                strWhatToDoNext = "RerunDFMRulesWithErrors"
            Case "optContinueToReportGeneration"
                strWhatToDoNext = "ContinueToReportGeneration"


        End Select

    End Sub


    Private Sub SOLTAVIK_Review_DFM_Results_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        ' The host reads ErrorQty right after this load, before StartDFMStep runs PerformCheck.
        CreateRulesWithStatusCollections()
        ' ErrorQty comes from the freshly rebuilt lists, so it reflects the report as it is at
        ' load time.
        ErrorQty = cstrRulesWithStatus_Error.Count
        ''strControlText is unused in this module
        If blnMeLoadedAlready = False Then
 
            Call AddEventHandlers()
            ' With the handler now attached, setting Checked raises CheckedChanged; the assignment
            ' below still covers the case where the option was already checked and no event fires.
            optContinueToReportGeneration.Checked = True
            strWhatToDoNext = "ContinueToReportGeneration"
            blnMeLoadedAlready = True

        End If
    End Sub

    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)
        PerformCheck()
    End Sub

    Private Sub PerformCheck()
        ' Captures the designer caption once, so that the caption swapped in for the Question case
        ' is restored on the next run.
        If strRerunDFMRulesWithErrorsText Is Nothing Then
            strRerunDFMRulesWithErrorsText = optRerunDFMRulesWithErrors.Text
        End If
        optRerunDFMRulesWithErrors.Text = strRerunDFMRulesWithErrorsText
        ' Re-enables what the Question case disables, since the same control instance can be
        ' checked again.
        grpWhatWouldYouLikeToDoNext.Enabled = True
        btnOK.Enabled = True

        '1. Create four collections of the rules that were executed that have a specific status: OK, Question, Warning, Error.
        '2. Report on what was found

        Call CreateRulesWithStatusCollections()
        strWorstCaseStatus = DetermineWorstCaseStatus() 'based on the collections of rules with status



        Select Case strWorstCaseStatus

            Case "Error"
                lblReviewDFMResults_Details.Text = "The DFM Review Found Errors"
                optRerunDFMRulesWithErrors.Visible = True
                ' With errors, reviewing the report becomes the default choice and the host's Next
                ' button is not enabled.
                optReviewDFMReport.Checked = True

            Case "Warning"
                lblReviewDFMResults_Details.Text = "The DFM Review Found Warnings"
                optRerunDFMRulesWithErrors.Visible = False
                optContinueToReportGeneration.Checked = True
                SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")

            Case "Question"
                lblReviewDFMResults_Details.Text = "The DFM Review Did Not Complete Properly." & vbCrLf & "Please contact TeldeVan Technical Support."
                optRerunDFMRulesWithErrors.Text = "Contact TeldeVan Technical Support"
                ' A Question result leaves the user no choice to confirm: both the options and the
                ' OK button are disabled.
                grpWhatWouldYouLikeToDoNext.Enabled = False
                btnOK.Enabled = False

            Case "OK"
                ' Both options sit in the same group, so the later Check wins; the outcome is
                ' ContinueToReportGeneration, set through the radio handler.
                optReviewDFMReport.Checked = True
                lblReviewDFMResults_Details.Text = "All DFM Rules Passed"
                optRerunDFMRulesWithErrors.Visible = False
                optContinueToReportGeneration.Checked = True
                SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")

        End Select

    End Sub

    Private Sub CreateRulesWithStatusCollections()

        ' Builds fresh lists on each call so that reruns do not keep rules from earlier reports.
        If cstrDFMRuleNameAndStatus.Count <> 0 Then cstrDFMRuleNameAndStatus.Clear()
        Dim DFMReport As New XmlDocument
        DFMReport = GetXMLDocument(XMZFormName)
        Dim xnDFMRulesWithStatus As XmlNode = XMLReportFile.GetXMLNode(DFMReport, "DFMRules, Run_DFM_Review") '"Run_DFM_Review" excludes the DFM review that loads the user control

        ' Each rule node is expected to list Name before Status; a Status completes whichever name
        ' was read last.
        For Each xnRule As XmlNode In xnDFMRulesWithStatus.ChildNodes
            For Each xnChild As XmlNode In xnRule.ChildNodes
                Select Case xnChild.Name
                    Case "Name"
                        strDFMRuleNameAndStatus = xnChild.InnerText
                    Case "Status"
                        ' For example, Name "Drill" and Status "Warning" give "Drill, Warning".
                        strDFMRuleNameAndStatus &= ", " & xnChild.InnerText
                        cstrDFMRuleNameAndStatus.Add(strDFMRuleNameAndStatus)
                End Select
            Next
        Next

        If cstrRulesWithStatus_OK.Count <> 0 Then cstrRulesWithStatus_OK.Clear()
        If cstrRulesWithStatus_Question.Count <> 0 Then cstrRulesWithStatus_Question.Clear()
        If cstrRulesWithStatus_Warning.Count <> 0 Then cstrRulesWithStatus_Warning.Clear()
        If cstrRulesWithStatus_Error.Count <> 0 Then cstrRulesWithStatus_Error.Clear()

        For Each strNext In cstrDFMRuleNameAndStatus
            ' Splitting "Drill, Warning" on the comma and trimming gives the name "Drill" and the
            ' status "Warning", so the rule goes to the Warning list.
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
                Case Else
                    MessageBox.Show("Additional cases need to be handled in PRISAVIO_Review_DFM_Results; LoadDFMControlFromDFMReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Select
        Next

    End Sub

    ''' <summary>
    ''' Picks the most severe status in the order Error, Warning, Question, OK; for example, 3 OK, 1
    ''' Question and 2 Warning rules give "Warning".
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
            ' When no rules were read at all, the result is still "OK".
            If cstrRulesWithStatus_OK.Count <> 0 Then strWorstCaseStatus = "OK"
            Return strWorstCaseStatus
        End If

    End Function

  

End Class
