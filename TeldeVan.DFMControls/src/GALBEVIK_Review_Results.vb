' Shows the outcome of a DFM rule review and records what the user wants to do next. Rule results
' are read from the form's XML report into one list of "name, status" strings, which is then
' sorted into four status collections; the worst status among them decides the label text, which
' options are shown and which is preselected. LoadDFMControlFromFormReport must run first, because
' it wires the event handlers and sets the default choice. StartDFMStep then rebuilds the
' collections and updates the display. The OK button passes the chosen next step to the host
' through SetEZPCBQuoteProperty.
Imports TeldeVan.Comm.WebFileTransfer

Partial Public Class GALBEVIK_Review_Results
    Inherits TeldeVan.DFMControls.DFMUserControl

    ' Instantiate WebComm interface when control is initialized
    Private MyWebComm As Comm.WebComm.WebServices = New Comm.WebComm.WebServices

    ''' <summary>
    ''' Guards the one-time setup in LoadDFMControlFromFormReport so that handlers are not attached
    ''' twice when the control is reloaded.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False
    Private strWorstCaseStatus As String = ""
    Private strWhatToDoNext As String = ""
    Private strRuleName As String = ""
    Private strRuleStatus As String = ""
    ''' <summary>
    ''' Stays Nothing until PerformCheck first caches the designer text of the rerun option, which
    ''' the Question case later overwrites.
    ''' </summary>
    Private strRerunDFMRulesWithErrorsText As String = Nothing
    ''' <summary>
    ''' Holds one "name, status" string per rule, in document order, and is refilled on each call to
    ''' CreateRulesWithStatusCollections.
    ''' </summary>
    Dim cstrDFMRuleNameAndStatus As New Collection(Of String)
    Dim strDFMRuleNameAndStatus As String = ""

    ''' <summary>
    ''' The four buckets hold rule names only, and DetermineWorstCaseStatus reads nothing but their
    ''' counts.
    ''' </summary>
    Dim cstrRulesWithStatus_OK As New Collection(Of String)
    Dim cstrRulesWithStatus_Question As New Collection(Of String)
    Dim cstrRulesWithStatus_Warning As New Collection(Of String)
    Dim cstrRulesWithStatus_Error As New Collection(Of String)

    Private Sub AddEventHandlers()
        AddHandler btnOK.Click, AddressOf btnButton_Click
        AddHandler optRerunDFMRulesWithErrors.CheckedChanged, AddressOf optRadioButton_Click
        AddHandler optReviewDFMReport.CheckedChanged, AddressOf optRadioButton_Click
        AddHandler optContinueToReportGeneration.CheckedChanged, AddressOf optRadioButton_Click
    End Sub


    ''' <summary>
    ''' Only btnOK is wired to this handler. The step sent to the host is normally whatever
    ''' optRadioButton_Click last recorded in strWhatToDoNext.
    ''' </summary>
    Private Sub btnButton_Click(ByVal sender As Object, ByVal ea As EventArgs)


        Dim b As Button = CType(sender, Button)
        Dim strName As String = b.Name


        Select Case strName

            Case "btnOK"

                Select Case strWorstCaseStatus

                    ' strWhatToDoNext is left as the checked option set it.
                    Case "OK", "Warning"

                        'No Need For Event Hadler

                    Case "Question"

                        ' For Question or Error, the review choice is set again here, so it holds
                        ' even if the radio handler has not recorded it.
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
                    "Alert to programmer!", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)


        End Select

        ' Each recognised step becomes a "DFMReviewResults" property value; any other value sends
        ' nothing to the host.
        Select Case strWhatToDoNext

            Case "GetAQuote"

                DFMStatus = "OK"

                SetEZPCBQuoteProperty("DFMReviewResults", "GetAQuote")

            Case "ReviewDFMReport"

                SetEZPCBQuoteProperty("DFMReviewResults", "ReviewDFMReport")

            Case "ContinueToReportGeneration"

                SetEZPCBQuoteProperty("DFMReviewResults", "ContinueToReportGeneration")

            Case "SaveBinFile"

                ' Passes the current file name rather than a step name.
                SetEZPCBQuoteProperty("SaveDecryptedBinFile", Me.EZPCBQuoteFileName)

            Case Else

                'Nothing

        End Select
    End Sub

    Private Sub optRadioButton_Click(ByVal sender As Object, ByVal ea As EventArgs)


        Dim rb As RadioButton = CType(sender, RadioButton)

        ' CheckedChanged fires for the option being cleared as well as the one being set, so only
        ' the newly checked button records a choice.
        If Not rb.Checked Then

            Return

        End If

        Dim strName As String = rb.Name

        Select Case strName
            Case "optReviewDFMReport"

                strWhatToDoNext = "ReviewDFMReport"

            Case "optRerunDFMRulesWithErrors"

                strWhatToDoNext = "RerunDFMRulesWithErrors"

            Case "optContinueToReportGeneration"

                strWhatToDoNext = "ContinueToReportGeneration"

            Case Else

        End Select
    End Sub

    Private Sub GALBEVIK_Review_DFM_Results_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        ' The host reads ErrorQty right after this load, before StartDFMStep runs PerformCheck.
        CreateRulesWithStatusCollections()
        ErrorQty = cstrRulesWithStatus_Error.Count

        ' Populate Me form controls from form control value string
        '  Called every time the DFM Form is loaded.

        If Not blnMeLoadedAlready Then

            'This section is processed the first time this control is loaded
            ' This section is skipped if the control is re-initialized

            AddEventHandlers()

            ' Handlers are already attached at this point, so this check also runs
            ' optRadioButton_Click; the next line sets the same value directly.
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
        ' Caching the text only once keeps the designer text. Later calls then undo the Question
        ' case's change through the next line.
        If strRerunDFMRulesWithErrorsText Is Nothing Then
            strRerunDFMRulesWithErrorsText = optRerunDFMRulesWithErrors.Text
        End If
        optRerunDFMRulesWithErrors.Text = strRerunDFMRulesWithErrorsText
        ' Re-enabling here undoes what an earlier Question result disabled.
        grpWhatWouldYouLikeToDoNext.Enabled = True
        btnOK.Enabled = True

        CreateRulesWithStatusCollections()

        strWorstCaseStatus = DetermineWorstCaseStatus()

        ' For example, with rule A "OK", B "Warning" and C "Error", the worst status is "Error",
        ' so the rerun option is shown and the review option is preselected.
        Select Case strWorstCaseStatus

            Case "Error"

                lblReviewDFMResults_Details.Text = "The DFM Review Found Errors"
                optRerunDFMRulesWithErrors.Visible = True
                ' Through the radio handler, this makes "ReviewDFMReport" the pending step.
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
                ' With the group and button disabled, the user cannot send any next step.
                grpWhatWouldYouLikeToDoNext.Enabled = False
                btnOK.Enabled = False

            Case "OK"

                ' Both checks fire the radio handler; the second one wins, so the pending step
                ' ends as "ContinueToReportGeneration".
                optReviewDFMReport.Checked = True
                lblReviewDFMResults_Details.Text = "All DFM Rules Passed"
                optRerunDFMRulesWithErrors.Visible = False
                optContinueToReportGeneration.Checked = True
                SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")

        End Select

    End Sub

    Private Sub CreateRulesWithStatusCollections()

        ' Clearing first means repeated loads do not pile up duplicate entries.
        If cstrDFMRuleNameAndStatus.Count <> 0 Then
            cstrDFMRuleNameAndStatus.Clear()
        End If

        Dim xmlDFMReviewResults As Xml.XmlDocument = New Xml.XmlDocument
        xmlDFMReviewResults = GetXMLDocument(Me.XMZFormName)

        ' Find DFMRules > Run_DFM_Review?
        Dim xmlDFMRulesResults As Xml.XmlNode = XMLReportFile.GetXMLNode(xmlDFMReviewResults, _
            "DFMRules, Run_DFM_Review")

        ' Find DFMRules > Run_DFM_Review > Rule?
        For Each xmlRuleResults As Xml.XmlNode In xmlDFMRulesResults.ChildNodes

            ' A Status element adds the most recent Name, so each rule's Name must come before its
            ' Status.
            For Each xnl As Xml.XmlNode In xmlRuleResults.ChildNodes

                Select Case xnl.Name

                    Case "Name"

                        strDFMRuleNameAndStatus = xnl.InnerText


                    Case "Status"

                        strDFMRuleNameAndStatus &= ", " & xnl.InnerText
                        cstrDFMRuleNameAndStatus.Add(strDFMRuleNameAndStatus)


                    Case Else

                        ' skip unrecognized case
                End Select

            Next xnl
        Next xmlRuleResults

        ' The buckets are cleared so that only the current report's results are counted.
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

        For Each strNext In cstrDFMRuleNameAndStatus

            ' Every entry contains ", " added at the Status step. "Via Size, Warning" splits into
            ' "Via Size" and " Warning", and trimming gives the name and the status.
            astrNextParts = strNext.Split(CType(",", Char))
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

                    ' An unknown status puts the rule in no bucket, so it has no effect on the
                    ' worst case.
                    MessageBox.Show("Additional cases need to be handled in SCQT_Review_DFM_Results; LoadDFMControlFromDFMReport;", _
                        "Alert to programmer!", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)

            End Select

        Next

    End Sub

    ''' <summary>
    ''' The precedence is Error, then Warning, then Question, then OK. With empty buckets, for
    ''' example when the report has no rules, the result is "OK". The field is also updated as a
    ''' side effect.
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

        ElseIf cstrRulesWithStatus_OK.Count <> 0 Then
            strWorstCaseStatus = "OK"

        End If

        Return strWorstCaseStatus
    End Function

End Class
