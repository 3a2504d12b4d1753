' Reads the DFM rule results from an XML report, sorts each rule's name into one of four lists by
' its status, and picks the worst status to set up a results label, a set of next-step radio
' buttons and an OK button. LoadDFMControlFromFormReport fills the lists and ErrorQty, and on its
' first call attaches the event handlers and selects continuing to report generation. StartDFMStep
' then runs PerformCheck, which rebuilds the lists and sets the controls for the worst status. The
' radio buttons record the chosen next step in strWhatToDoNext, and the OK click turns that choice
' into a property call on the host.
Imports System.Xml
Imports System.Collections.ObjectModel
Imports TeldeVan.Comm.WebComm
Imports TeldeVan.Comm.WebFileTransfer
Public Class PRIROVEX_Review_Results

    'Need to Dim WebServices for Web Communication
    Dim MyWebComm As New WebServices

    ''' <summary>
    ''' Lets AddEventHandlers run only on the first load, so each event gets one handler and runs it
    ''' once per event.
    ''' </summary>
    Dim blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' Set by PerformCheck and read by btnButton_Click. Until PerformCheck runs it is "", which
    ''' matches none of the status cases.
    ''' </summary>
    Dim strWorstCaseStatus As String = ""
    ''' <summary>
    ''' Set by the load default, by the radio button handler and by btnButton_Click, then read by
    ''' the second Select in btnButton_Click.
    ''' </summary>
    Dim strWhatToDoNext As String = ""
    Dim strRuleName As String = ""
    Dim strRuleStatus As String = ""
    ''' <summary>
    ''' Stays Nothing until the first PerformCheck stores the option's own text here. The Question
    ''' branch overwrites the option's text, so this copy lets a later check put it back.
    ''' </summary>
    Dim strRerunDFMRulesWithErrorsText As String = Nothing
    ''' <summary>
    ''' Holds "name, status" strings read from the XML, which CreateRulesWithStatusCollections then
    ''' splits into the four lists below.
    ''' </summary>
    Dim cstrDFMRuleNameAndStatus As New Collection(Of String)
    Dim strDFMRuleNameAndStatus As String = ""
    Dim cstrRulesWithStatus_OK As New Collection(Of String)
    Dim cstrRulesWithStatus_Question As New Collection(Of String)
    Dim cstrRulesWithStatus_Warning As New Collection(Of String)
    Dim cstrRulesWithStatus_Error As New Collection(Of String)

    ''' <summary>
    ''' All three radio buttons share one handler, which tells them apart by control name.
    ''' </summary>
    Private Sub AddEventHandlers()
        'For the Button Click events
        AddHandler btnOK.Click, AddressOf btnButton_Click

        'For the RadioButton Click events
        AddHandler optRerunDFMRulesWithErrors.CheckedChanged, AddressOf optRadioButton_Click
        AddHandler optReviewDFMReport.CheckedChanged, AddressOf optRadioButton_Click
        AddHandler optContinueToReportGeneration.CheckedChanged, AddressOf optRadioButton_Click
    End Sub

    ''' <summary>
    ''' Only btnOK is expected. The first Select may set the next step from the current status, and
    ''' the second Select turns the next step into a host property call.
    ''' </summary>
    Private Sub btnButton_Click(ByVal sender As System.Object, ByVal ea As System.EventArgs)
        Dim btnSender As Button = CType(sender, Button)
        Dim btnSenderName As String = btnSender.Name
        Select Case btnSenderName
            Case "btnOK"
                ' For OK and Warning, strWhatToDoNext keeps the value set by the load default or
                ' the radio handler.
                Select Case strWorstCaseStatus
                    Case "OK", "Warning"
                    Case "Question"
                        If optReviewDFMReport.Checked = True Then
                            strWhatToDoNext = "ReviewDFMReport"
                        Else
                            MessageBox.Show("Still need to add code")
                        End If
                    Case "Error"
                        If optReviewDFMReport.Checked = True Then
                            strWhatToDoNext = "ReviewDFMReport"
                        Else
                            MessageBox.Show("Still need to add code")
                        End If
                End Select
            Case Else
                MessageBox.Show("Additional cases need to be handled in PRISAVIO_Review_DFM_Results; btnButton_Click;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Select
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
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' CheckedChanged fires on the button being cleared as well as the one being checked. The early
    ''' exit stops the cleared button from overwriting the choice, so moving from Continue to Review
    ''' fires twice but only Review's event sets the value.
    ''' </summary>
    Private Sub optRadioButton_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        Dim optSender As RadioButton = CType(sender, RadioButton)
        If optSender.Checked = False Then Exit Sub
        Dim optSenderName As String = optSender.Name
        Select Case optSenderName
            Case "optReviewDFMReport"
                strWhatToDoNext = "ReviewDFMReport"
            Case "optRerunDFMRulesWithErrors"
                strWhatToDoNext = "RerunDFMRulesWithErrors"
            Case "optContinueToReportGeneration"
                strWhatToDoNext = "ContinueToReportGeneration"
            Case Else
        End Select
    End Sub

    Private Sub PRIROVEX_Review_DFM_Results_Load( _
                                ByVal sender As Object, _
                                ByVal e As System.EventArgs) Handles Me.Load
    End Sub

    ''' <summary>
    ''' Rebuilds the lists on every call so ErrorQty matches the current report, for example 2 when
    ''' two rules have the status Error.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        ' The host reads ErrorQty right after this load, before StartDFMStep runs PerformCheck.
        CreateRulesWithStatusCollections()
        ErrorQty = cstrRulesWithStatus_Error.Count
        If blnMeLoadedAlready = False Then
            'Sets Event Handlers only once
            AddEventHandlers()
            optContinueToReportGeneration.Checked = True
            ' Set here as well, because checking a button that is already checked raises no
            ' CheckedChanged event.
            strWhatToDoNext = "ContinueToReportGeneration"
            blnMeLoadedAlready = True
        End If
    End Sub

    ''' <summary>
    ''' Ignores its three arguments.
    ''' </summary>
    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)
        PerformCheck()
    End Sub

    Private Sub PerformCheck()
        If strRerunDFMRulesWithErrorsText Is Nothing Then
            strRerunDFMRulesWithErrorsText = optRerunDFMRulesWithErrors.Text
        End If
        optRerunDFMRulesWithErrors.Text = strRerunDFMRulesWithErrorsText
        ' Turned back on because the Question branch turns them off, and a later check with
        ' another status needs them usable.
        grpWhatWouldYouLikeToDoNext.Enabled = True
        btnOK.Enabled = True
        CreateRulesWithStatusCollections()
        strWorstCaseStatus = DetermineWorstCaseStatus()
        ' The worst status decides the label text, whether the rerun option is shown, which option
        ' starts checked, and whether the host's Next button is enabled.
        Select Case strWorstCaseStatus
            Case "Error"
                lblReviewDFMResults_Details.Text = "The DFM Review Found Errors"
                optRerunDFMRulesWithErrors.Visible = True
                ' Once the handlers are attached, this check sets strWhatToDoNext to
                ' "ReviewDFMReport" through the radio handler.
                optReviewDFMReport.Checked = True
            Case "Warning"
                lblReviewDFMResults_Details.Text = "The DFM Review Found Warnings"
                optRerunDFMRulesWithErrors.Visible = False
                optContinueToReportGeneration.Checked = True
                SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
            Case "Question"
                lblReviewDFMResults_Details.Text = "The DFM Review Did Not Complete Properly." & vbCrLf & _
                                                   "Please contact TeldeVan Technical Support."
                optRerunDFMRulesWithErrors.Text = "Contact TeldeVan Technical Support"
                grpWhatWouldYouLikeToDoNext.Enabled = False
                btnOK.Enabled = False
            Case "OK"
                ' Review is checked first and Continue last, so strWhatToDoNext ends as
                ' "ContinueToReportGeneration".
                optReviewDFMReport.Checked = True
                lblReviewDFMResults_Details.Text = "All DFM Rules Passed"
                optRerunDFMRulesWithErrors.Visible = False
                optContinueToReportGeneration.Checked = True
                SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        End Select

    End Sub

    ''' <summary>
    ''' A Name child starts a new entry and the Status child after it completes the entry. For
    ''' example, Name "Drill" and Status "Error" become "Drill, Error", so "Drill" goes into the
    ''' Error list.
    ''' </summary>
    Private Sub CreateRulesWithStatusCollections()
        If cstrDFMRuleNameAndStatus.Count <> 0 Then cstrDFMRuleNameAndStatus.Clear()
        Dim xmlSourceDoc As New XmlDocument
        xmlSourceDoc = GetXMLDocument(XMZFormName)
        Dim xmlRulesNode As XmlNode = XMLReportFile.GetXMLNode(xmlSourceDoc, "DFMRules, Run_DFM_Review")
        ' Each child of the rules node is one rule. A Status with no Name before it is paired with
        ' the last name stored in strDFMRuleNameAndStatus.
        For Each xmlNextRule As XmlNode In xmlRulesNode.ChildNodes
            For Each xmlNextChild As XmlNode In xmlNextRule.ChildNodes
                Select Case xmlNextChild.Name
                    Case "Name"
                        strDFMRuleNameAndStatus = xmlNextChild.InnerText
                    Case "Status"
                        strDFMRuleNameAndStatus &= ", " & xmlNextChild.InnerText
                        cstrDFMRuleNameAndStatus.Add(strDFMRuleNameAndStatus)
                End Select
            Next
        Next
        If cstrRulesWithStatus_OK.Count <> 0 Then cstrRulesWithStatus_OK.Clear()
        If cstrRulesWithStatus_Question.Count <> 0 Then cstrRulesWithStatus_Question.Clear()
        If cstrRulesWithStatus_Warning.Count <> 0 Then cstrRulesWithStatus_Warning.Clear()
        If cstrRulesWithStatus_Error.Count <> 0 Then cstrRulesWithStatus_Error.Clear()
        For Each strNext As String In cstrDFMRuleNameAndStatus
            'This creates astrNextParts
            Dim astrNextParts() As String = {}
            astrNextParts = strNext.Split(","c)

            ' Part 0 is the name and part 1 is the status. Trim removes the space that the ", "
            ' separator added.
            strRuleName = astrNextParts(0).Trim
            strRuleStatus = astrNextParts(1).Trim
            ' Status matching is exact and case-sensitive. Any other value shows the alert, and
            ' that rule goes into none of the lists.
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
                    MessageBox.Show("Additional cases need to be handled in PRISAVIO_Review_DFM_Results; LoadDFMControlFromDFMReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Error ranks above Warning, which ranks above Question, which ranks above OK. Empty lists
    ''' give "OK", and 1 warning with 3 OK rules gives "Warning". The result is also written to the
    ''' field.
    ''' </summary>
    Private Function DetermineWorstCaseStatus() As String
        strWorstCaseStatus = "OK"
        If cstrRulesWithStatus_Error.Count <> 0 Then
            strWorstCaseStatus = "Error"
        ElseIf cstrRulesWithStatus_Warning.Count <> 0 Then
            strWorstCaseStatus = "Warning"
        ElseIf cstrRulesWithStatus_Question.Count <> 0 Then
            strWorstCaseStatus = "Question"
        ElseIf cstrRulesWithStatus_OK.Count <> 0 Then
            strWorstCaseStatus = "OK"
        End If
        Return strWorstCaseStatus
    End Function

End Class
