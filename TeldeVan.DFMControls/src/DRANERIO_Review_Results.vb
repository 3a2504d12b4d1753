' Reads the DFM rule results from an XML report, sorts the rule names into buckets by status, and
' sets up this control's label, radio options and OK button from the worst status found. The host
' calls LoadDFMControlFromFormReport first, which builds the buckets, publishes ErrorQty and wires
' the event handlers once; StartDFMStep then runs PerformCheck, which rebuilds the buckets and
' picks the worst status. Changes to the radio buttons record the chosen action in
' strWhatToDoNext. Clicking OK combines that action with the worst status and passes the result on
' through SetEZPCBQuoteProperty.
Imports System.Collections.ObjectModel
Imports TeldeVan.Comm.WebComm

Public Class DRANERIO_Review_Results

    '------------------------------------------------------------------------------ Module Level Variables
    Private MyWebComm As New WebServices
    ''' <summary>
    ''' Guards the one-time setup in LoadDFMControlFromFormReport, so that a reload does not add the
    ''' handlers again and fire each handler more than once.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' Set by DetermineWorstCaseStatus; it stays empty until PerformCheck runs, so an OK click
    ''' before then matches no status case.
    ''' </summary>
    Private strWorstCaseStatus As String = ""
    Private strWhatToDoNext As String = ""
    Private strRuleName As String = ""
    Private strRuleStatus As String = ""
    ''' <summary>
    ''' Nothing means the radio button's designer text has not been captured yet; PerformCheck saves
    ''' it once so it can undo the text change made in the "Question" case.
    ''' </summary>
    Private strRerunDFMRulesWithErrorsText As String = Nothing
    ''' <summary>
    ''' Holds one "name, status" string per rule; CreateRulesWithStatusCollections splits these
    ''' strings again to fill the four status buckets.
    ''' </summary>
    Private cstrDFMRuleNameAndStatus As New Collection(Of String)
    Private strDFMRuleNameAndStatus As String = ""
    ''' <summary>
    ''' Each bucket holds rule names only, and all four are cleared and refilled on every
    ''' CreateRulesWithStatusCollections call.
    ''' </summary>
    Private cstrRulesWithStatus_OK As New Collection(Of String)
    Private cstrRulesWithStatus_Question As New Collection(Of String)
    Private cstrRulesWithStatus_Warning As New Collection(Of String)
    Private cstrRulesWithStatus_Error As New Collection(Of String)

    Private Sub AddEventHandlers()
        '-----------------------------------------------------------------------------------
        '---- AddHandler for <control>.
        '-----------------------------------------------------------------------------------
        AddHandler btnOK.Click, AddressOf btnButton_Click

        ' One handler serves all three radio buttons; CheckedChanged fires for both the button
        ' being cleared and the one being set, hence the Checked test in the handler.
        AddHandler optRerunDFMRulesWithErrors.CheckedChanged, AddressOf optRadioButton_Click
        AddHandler optReviewDFMReport.CheckedChanged, AddressOf optRadioButton_Click
        AddHandler optContinueToReportGeneration.CheckedChanged, AddressOf optRadioButton_Click

    End Sub

    Private Sub btnButton_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        Dim btn As System.Windows.Forms.Button
        btn = CType(sender, System.Windows.Forms.Button)
        Select Case btn.Name
            Case "btnOK"
                ' For "OK" and "Warning" the action chosen with the radio buttons stands
                ' unchanged; for "Question" and "Error" only the review option sets an action
                ' here.
                Select Case strWorstCaseStatus
                    Case "OK"
                    Case "Warning"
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
                MessageBox.Show("Additional cases need to be handled in PRISAVIO_Review_DFM_Results; btnButton_Click;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)

        End Select

        ' The radio buttons set only ReviewDFMReport, RerunDFMRulesWithErrors or
        ' ContinueToReportGeneration, and RerunDFMRulesWithErrors matches no case below, so
        ' choosing it sends nothing.
        Select Case strWhatToDoNext 'OK, Questions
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

    Private Sub optRadioButton_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        Dim r As RadioButton = CType(sender, RadioButton)
        ' Skips the event raised by the button being cleared, so only the newly selected option
        ' decides strWhatToDoNext.
        If r.Checked Then
            Select Case r.Name

                Case "optReviewDFMReport"
                    strWhatToDoNext = "ReviewDFMReport"

                Case "optRerunDFMRulesWithErrors"
                    strWhatToDoNext = "RerunDFMRulesWithErrors"

                Case "optContinueToReportGeneration"
                    strWhatToDoNext = "ContinueToReportGeneration"

            End Select
        End If
    End Sub

    Private Sub DRANERIO_Review_DFM_Results_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

    End Sub

    '------------------------------------------------------------------------------ Overridden Methods
    '---------------------------- LoadDFMControlFromFormReport

    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        ' The host reads ErrorQty right after this load, before StartDFMStep runs PerformCheck.
        CreateRulesWithStatusCollections()
        ' The count comes from buckets rebuilt on the line above, so it reflects the current
        ' report even though PerformCheck has not run yet.
        ErrorQty = cstrRulesWithStatus_Error.Count
        If blnMeLoadedAlready = False Then
            '-----------------------------------------------------------------------------------
            '---- AddHandler for DFM Report frame
            '-----------------------------------------------------------------------------------
            AddEventHandlers()
            'Set Defaults
            optContinueToReportGeneration.Checked = True
            ' Setting Checked above already fires the handler once it is wired; this line also
            ' makes the default hold if the button was already checked and no event fired.
            strWhatToDoNext = "ContinueToReportGeneration"
            blnMeLoadedAlready = True
        End If

    End Sub

    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)
        PerformCheck()

    End Sub

    Private Sub PerformCheck()
        ' The first call stores the original text, and every later call restores it, undoing the
        ' "Question" branch's replacement text.
        If strRerunDFMRulesWithErrorsText Is Nothing Then
            strRerunDFMRulesWithErrorsText = optRerunDFMRulesWithErrors.Text
        End If
        optRerunDFMRulesWithErrors.Text = strRerunDFMRulesWithErrorsText
        grpWhatWouldYouLikeToDoNext.Enabled = True
        btnOK.Enabled = True
        CreateRulesWithStatusCollections()
        strWorstCaseStatus = DetermineWorstCaseStatus()
        ' Example: rules A "OK" and B "Warning" give "Warning": the rerun option is hidden,
        ' continue is preselected and the host's Next button is enabled.
        Select Case strWorstCaseStatus
            Case "Error"
                lblReviewDFMResults_Details.Text = "The DFM Review Found Errors"
                optRerunDFMRulesWithErrors.Visible = True
                optReviewDFMReport.Checked = True
            Case "Warning"
                lblReviewDFMResults_Details.Text = "The DFM Review Found Warnings"
                optRerunDFMRulesWithErrors.Visible = False
                optContinueToReportGeneration.Checked = True
                SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
            Case "Question"
                lblReviewDFMResults_Details.Text = "The DFM Review Did Not Complete Properly." & vbCrLf & _
                                                   "Please contact TeldeVan Technical Support."
                ' In the "Question" case the choice group and OK button are disabled, so the user
                ' cannot proceed from this control until a later check finds another status.
                optRerunDFMRulesWithErrors.Text = "Contact TeldeVan Technical Support"
                grpWhatWouldYouLikeToDoNext.Enabled = False
                btnOK.Enabled = False

            Case "OK"
                ' The review option is checked first, then continue; each change fires the
                ' handler, so strWhatToDoNext ends as ContinueToReportGeneration.
                optReviewDFMReport.Checked = True
                lblReviewDFMResults_Details.Text = "All DFM Rules Passed"
                optRerunDFMRulesWithErrors.Visible = False
                optContinueToReportGeneration.Checked = True
                SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        End Select

    End Sub

    Private Sub CreateRulesWithStatusCollections()

        ' The buckets are cleared before the rebuild so that repeated loads and checks do not add
        ' duplicate entries.
        If cstrDFMRuleNameAndStatus.Count <> 0 Then
            cstrDFMRuleNameAndStatus.Clear()
        End If
        Dim xmlDoc As New Xml.XmlDocument
        xmlDoc = GetXMLDocument(XMZFormName)
        Dim xNode As Xml.XmlNode
        xNode = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, Run_DFM_Review")
        ' Each child of the Run_DFM_Review node is a rule, and each rule's children are its
        ' properties.
        For Each xNodeRule As System.Xml.XmlNode In xNode.ChildNodes
            For Each xRuleProperty As System.Xml.XmlNode In xNodeRule.ChildNodes
                ' "Name" starts a new entry and "Status" completes and stores it, giving for
                ' example "R1, OK"; a rule with no Status element adds nothing.
                Select Case xRuleProperty.Name      'PtifixTopBottom, ECN_Table_11_Percent_2_Days, etc
                    Case "Name"
                        strDFMRuleNameAndStatus = xRuleProperty.InnerText
                    Case "Status"
                        strDFMRuleNameAndStatus &= ", " & xRuleProperty.InnerText
                        cstrDFMRuleNameAndStatus.Add(strDFMRuleNameAndStatus)
                End Select
            Next
        Next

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
            ' The status is taken from the second comma-separated part, so a name that contains a
            ' comma yields the wrong status.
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
                Case Else
                    ' An unknown status goes into no bucket, so that rule has no effect on the
                    ' worst-case status.
                    MessageBox.Show("Additional cases need to be handled in PRISAVIO_Review_DFM_Results; LoadDFMControlFromDFMReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Select
        Next

    End Sub

    ''' <summary>
    ''' Priority runs Error, then Warning, then Question, then OK; the function also stores its
    ''' result in strWorstCaseStatus.
    ''' </summary>
    Private Function DetermineWorstCaseStatus() As String
        strWorstCaseStatus = "OK"
        If cstrRulesWithStatus_Error.Count <> 0 Then
            strWorstCaseStatus = "Error"
        ElseIf cstrRulesWithStatus_Warning.Count <> 0 Then
            strWorstCaseStatus = "Warning"
        ElseIf cstrRulesWithStatus_Question.Count <> 0 Then
            strWorstCaseStatus = "Question"
        Else
            ' With no rules at all, the result stays "OK", the same as when every rule passed.
            If cstrRulesWithStatus_OK.Count <> 0 Then
                strWorstCaseStatus = "OK"
            End If
        End If
        Return strWorstCaseStatus
    End Function

End Class
