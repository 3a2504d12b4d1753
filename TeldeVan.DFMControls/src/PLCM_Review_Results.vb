''' <summary>
''' Reads each DFM rule's name and status from the form's XML, sorts the rule names into four status
''' buckets, and adapts the label and the "what next" options to the worst status found. The host
''' calls LoadDFMControlFromFormReport first, which builds the buckets, publishes ErrorQty and wires
''' the handlers once; StartDFMStep then runs PerformCheck, which rebuilds the buckets, picks the
''' worst status and presets the radio buttons. Radio button changes record the chosen action in
''' strWhatToDoNext. The OK handler combines that choice with strWorstCaseStatus and passes the
''' result to the host through SetEZPCBQuoteProperty.
''' </summary>
Public Class PLCM_Review_Results
    Inherits DFMUserControl

    Private MyWebComm As New TeldeVan.Comm.WebComm.WebServices


    ''' <summary>
    ''' Ensures handlers are attached only once; without it each reload would add another handler,
    ''' and one click would run btnButton_Click several times.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' Written by PerformCheck and DetermineWorstCaseStatus; it stays "" until StartDFMStep has
    ''' run, so an OK click before then matches no status branch.
    ''' </summary>
    Private strWorstCaseStatus As String = ""

    Private strWhatToDoNext As String = ""
    Private strRuleName As String = ""
    Private strRuleStatus As String = ""
    ''' <summary>
    ''' Stays Nothing until PerformCheck caches the designer caption, so the caption the Question
    ''' case overwrites is restored on the next run.
    ''' </summary>
    Private strRerunDFMRulesWithErrorsText As String = Nothing
    ''' <summary>
    ''' Holds "Name, Status" strings built from the XML, which are later split on the comma.
    ''' </summary>
    Private cstrDFMRuleNameAndStatus As New Collections.ObjectModel.Collection(Of String)
    ''' <summary>
    ''' Accumulator across sibling XML nodes: a Name node restarts it and a Status node appends to
    ''' it.
    ''' </summary>
    Private strDFMRuleNameAndStatus As String = ""

    ''' <summary>
    ''' Rule names grouped by status, cleared and refilled on each CreateRulesWithStatusCollections
    ''' call.
    ''' </summary>
    Private cstrRulesWithStatus_OK As New Collections.ObjectModel.Collection(Of String)
    Private cstrRulesWithStatus_Question As New Collections.ObjectModel.Collection(Of String)
    Private cstrRulesWithStatus_Warning As New Collections.ObjectModel.Collection(Of String)
    Private cstrRulesWithStatus_Error As New Collections.ObjectModel.Collection(Of String)

    Private Sub AddEventHandlers()



        AddHandler btnOK.Click, AddressOf btnButton_Click

        ' CheckedChanged fires both for the option being unchecked and for the one being checked,
        ' so the handler ignores the unchecked one.
        AddHandler optRerunDFMRulesWithErrors.CheckedChanged, AddressOf optRadioButton_Click
        AddHandler optReviewDFMReport.CheckedChanged, AddressOf optRadioButton_Click
        AddHandler optContinueToReportGeneration.CheckedChanged, AddressOf optRadioButton_Click


    End Sub

    ''' <summary>
    ''' Works in two stages: it first maps the worst status and the selected option to
    ''' strWhatToDoNext, then dispatches on strWhatToDoNext. For OK and Warning the first stage
    ''' leaves the value set by the radio handler, for example "ContinueToReportGeneration".
    ''' </summary>
    Private Sub btnButton_Click(ByVal sender As Object, ByVal ea As System.EventArgs)

        Dim btn As Button = DirectCast(sender, Button)
        Select Case btn.Name
            Case Is = "btnOK"
                Select Case strWorstCaseStatus
                    Case Is = "OK"

                    Case Is = "Warning"

                    Case Is = "Question"
                        If optReviewDFMReport.Checked Then
                            strWhatToDoNext = "ReviewDFMReport"
                        Else
                            MessageBox.Show("Still need to add code")
                        End If
                    Case Is = "Error"
                        If optReviewDFMReport.Checked Then
                            strWhatToDoNext = "ReviewDFMReport"
                        Else
                            MessageBox.Show("Still need to add code")
                        End If
                End Select
            Case Else
                MessageBox.Show("Additional cases need to be handled in SCQT_Review_DFM_Results; btnButton_Click;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select

        ' Each recognized key becomes a host property; GetAQuote also sets DFMStatus to "OK"
        ' before notifying the host.
        Select Case strWhatToDoNext
            Case Is = "GetAQuote"
                DFMStatus = "OK"
                SetEZPCBQuoteProperty("DFMReviewResults", "GetAQuote")

            Case Is = "ReviewDFMReport"
                SetEZPCBQuoteProperty("DFMReviewResults", "ReviewDFMReport")
            Case Is = "ContinueToReportGeneration"

                SetEZPCBQuoteProperty("DFMReviewResults", "ContinueToReportGeneration")
            Case Is = "SaveBinFile"
                SetEZPCBQuoteProperty("SaveDecryptedBinFile", EZPCBQuoteFileName)
        End Select

    End Sub

    ''' <summary>
    ''' When the selection moves from Continue to Review, the first event (Continue unchecked) exits
    ''' early and the second sets "ReviewDFMReport".
    ''' </summary>
    Private Sub optRadioButton_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        Dim rdoButton As RadioButton = DirectCast(sender, RadioButton)
        If rdoButton.Checked = False Then
            Exit Sub
        End If
        Select Case rdoButton.Name
            Case Is = "optReviewDFMReport"
                strWhatToDoNext = "ReviewDFMReport"
            Case Is = "optRerunDFMRulesWithErrors"
                strWhatToDoNext = "RerunDFMRulesWithErrors"
            Case Is = "optContinueToReportGeneration"
                strWhatToDoNext = "ContinueToReportGeneration"
        End Select

    End Sub

    Private Sub PLCM_Review_DFM_Results_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        ' The host reads ErrorQty right after this load, before StartDFMStep runs PerformCheck.
        CreateRulesWithStatusCollections()
        ErrorQty = cstrRulesWithStatus_Error.Count
        If blnMeLoadedAlready = False Then
            AddEventHandlers()
            optContinueToReportGeneration.Checked = True
            strWhatToDoNext = "ContinueToReportGeneration"

            blnMeLoadedAlready = True
        End If

    End Sub

    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)
        'Perform PCB Form Checks
        PerformCheck()

    End Sub

    Private Sub PerformCheck()
        ' The caption is cached only once, before any case can replace it.
        If strRerunDFMRulesWithErrorsText Is Nothing Then
            strRerunDFMRulesWithErrorsText = optRerunDFMRulesWithErrors.Text
        End If
        optRerunDFMRulesWithErrors.Text = strRerunDFMRulesWithErrorsText
        ' The Question case disables these controls, so each run starts with them enabled.
        grpWhatWouldYouLikeToDoNext.Enabled = True
        btnOK.Enabled = True
        ' Rebuilt rather than reused from the load, so statuses written to the XML since then are
        ' picked up.
        CreateRulesWithStatusCollections()

        strWorstCaseStatus = DetermineWorstCaseStatus()
        Select Case strWorstCaseStatus
            Case Is = "Error"

                lblReviewDFMResults_Details.Text = "The DFM Review Found Errors"
                optRerunDFMRulesWithErrors.Visible = True
                ' Once the handlers are wired by LoadDFMControlFromFormReport, this also sets
                ' strWhatToDoNext to "ReviewDFMReport" through CheckedChanged.
                optReviewDFMReport.Checked = True

            Case Is = "Warning"

                lblReviewDFMResults_Details.Text = "The DFM Review Found Warnings"
                optRerunDFMRulesWithErrors.Visible = False
                optContinueToReportGeneration.Checked = True
                ' Only the Warning and OK outcomes enable the host's Next button.
                SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")

            Case Is = "Question"

                'Force the user to contact TeldeVan
                lblReviewDFMResults_Details.Text = "The DFM Review Did Not Complete Properly." & vbNewLine & "Please contact TeldeVan Technical Support."
                ' The rerun option is reused as a message, and its visibility is left as the
                ' previous run set it.
                optRerunDFMRulesWithErrors.Text = "Contact TeldeVan Technical Support"
                grpWhatWouldYouLikeToDoNext.Enabled = False
                btnOK.Enabled = False

            Case Is = "OK"
                optReviewDFMReport.Checked = True

                lblReviewDFMResults_Details.Text = "All DFM Rules Passed"
                optRerunDFMRulesWithErrors.Visible = False
                optContinueToReportGeneration.Checked = True

                SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")

        End Select

    End Sub

    ''' <summary>
    ''' Works in two passes: it flattens the XML into "Name, Status" strings, then splits them into
    ''' the four buckets.
    ''' </summary>
    Private Sub CreateRulesWithStatusCollections()

        If cstrDFMRuleNameAndStatus.Count <> 0 Then
            cstrDFMRuleNameAndStatus.Clear()
        End If

        Dim xmlDoc As New Xml.XmlDocument

        xmlDoc = GetXMLDocument(XMZFormName)

        Dim xmlDFMRules2 As Xml.XmlNode
        Dim xmlDFMRules3 As Xml.XmlNode

        ' Each child of this node is one rule, whose Name and Status children are read.
        xmlDFMRules2 = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, Run_DFM_Review")

        For Each xmlDFMRules3 In xmlDFMRules2.ChildNodes
            ' Only a Status node adds an entry, so Name must come before Status, and a rule with
            ' no Status adds nothing.
            For Each xmlNode As Xml.XmlNode In xmlDFMRules3.ChildNodes
                Select Case xmlNode.Name
                    Case Is = "Name"
                        strDFMRuleNameAndStatus = xmlNode.InnerText
                    Case Is = "Status"
                        strDFMRuleNameAndStatus &= ", " & xmlNode.InnerText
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

        ' Example: "Drill Size, Error" splits into the name "Drill Size" and the status "Error",
        ' and the name goes to the Error bucket.
        For Each strNext As String In cstrDFMRuleNameAndStatus
            astrNextParts = strNext.Split(","c)
            strRuleName = astrNextParts(0).Trim
            strRuleStatus = astrNextParts(1).Trim
            Select Case strRuleStatus
                Case Is = "OK"
                    cstrRulesWithStatus_OK.Add(strRuleName)
                Case Is = "Question"
                    cstrRulesWithStatus_Question.Add(strRuleName)
                Case Is = "Warning"
                    cstrRulesWithStatus_Warning.Add(strRuleName)
                Case Is = "Error"
                    cstrRulesWithStatus_Error.Add(strRuleName)
                ' A rule with any other status shows this message box and joins no bucket.
                Case Else
                    MessageBox.Show("Additional cases need to be handled in SCQT_Review_DFM_Results; LoadDFMControlFromDFMReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Select
        Next


    End Sub

    ''' <summary>
    ''' Checks buckets in order Error, Warning, Question, OK and returns at the first non-empty one.
    ''' For example, 3 OK, 1 Question and 1 Warning give "Warning"; all buckets empty give "OK". It
    ''' also writes the field directly.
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
        If cstrRulesWithStatus_OK.Count <> 0 Then
            strWorstCaseStatus = "OK"
        End If
        Return strWorstCaseStatus

    End Function

End Class
