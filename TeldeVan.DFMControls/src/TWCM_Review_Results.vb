' Reads the DFM rule results from the form's XML report, sorts rule names into collections by
' status, and shows the worst status with a choice of what to do next.
' LoadDFMControlFromFormReport builds the collections and sets ErrorQty, wiring the handlers on
' the first call only. StartDFMStep then runs PerformCheck, which rebuilds the collections, ranks
' Error over Warning over Question over OK, and sets the label, radio buttons and enabled state.
' The radio buttons record the choice in strWhatToDoNext, and the OK button passes that choice to
' the host through SetEZPCBQuoteProperty. The collections and strWorstCaseStatus are shared
' fields, rewritten on every rebuild.
Imports System.Collections.ObjectModel
Imports System.Xml
Imports TeldeVan.Comm.WebComm

Public Class TWCM_Review_Results
    Inherits DFMUserControl

    Private MyWebComm As New WebServices
    ''' <summary>
    ''' Guards AddEventHandlers so repeated loads do not attach the same handler twice, which would
    ''' run each handler twice per event.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False
    Private strWorstCaseStatus As String = ""
    Private strWhatToDoNext As String = ""
    Private strRuleName As String = ""
    Private strRuleStatus As String = ""
    ''' <summary>
    ''' Nothing means the designer caption has not been saved yet, so PerformCheck can save it once
    ''' and restore it after the Question case renames the option.
    ''' </summary>
    Private strRerunDFMRulesWithErrorsText As String = Nothing
    ''' <summary>
    ''' Holds flat "Name, Status" strings read from the XML, which are later split into the four
    ''' per-status collections.
    ''' </summary>
    Private cstrDFMRuleNameAndStatus As New Collection(Of String)
    ''' <summary>
    ''' Carries one entry while it is built across a rule's Name and Status child nodes.
    ''' </summary>
    Private strDFMRuleNameAndStatus As String = ""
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
        Dim btn As Button = CType(sender, Button)

        ' Only btnOK is wired to this handler, so the Case Else branch is reached only if another
        ' button is wired later.
        Select Case btn.Name
            Case "btnOK"
                ' strWorstCaseStatus holds the result of the last PerformCheck. Before any check it
                ' is "" and matches no case, so strWhatToDoNext keeps the radio button choice.
                Select Case strWorstCaseStatus
                    ' No change is made here, so strWhatToDoNext keeps whatever the radio buttons
                    ' last recorded.
                    Case "OK", "Warning"
          'If DFM is OK, allow user to continue on to report; noting that there might be "Warnings"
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

        ' This class assigns only ReviewDFMReport, ContinueToReportGeneration and
        ' RerunDFMRulesWithErrors, and the last of these matches no case, so nothing is sent to
        ' the host for it.
        Select Case strWhatToDoNext
            Case "GetAQuote"
                ' Marks the DFM step as passed before the host is told to quote, and skips the
                ' rest of the handler.
                DFMStatus = "OK"
                SetEZPCBQuoteProperty("DFMReviewResults", "GetAQuote")
                Exit Sub
            Case "ReviewDFMReport"
                SetEZPCBQuoteProperty("DFMReviewResults", "ReviewDFMReport")
            Case "ContinueToReportGeneration"
                SetEZPCBQuoteProperty("DFMReviewResults", "ContinueToReportGeneration")
            Case "SaveBinFile"
                SetEZPCBQuoteProperty("SaveDecryptedBinFile", EZPCBQuoteFileName)
        End Select
    End Sub

    Private Sub optRadioButton_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        Dim rb As RadioButton = CType(sender, RadioButton)

        ' CheckedChanged fires for both the button losing its check and the one gaining it, so
        ' only the newly checked button updates the choice.
        If Not rb.Checked Then
            Exit Sub
        End If

        Select Case rb.Name
            Case "optReviewDFMReport"
                strWhatToDoNext = "ReviewDFMReport"
            Case "optContinueToReportGeneration"
                strWhatToDoNext = "ContinueToReportGeneration"
            Case "optRerunDFMRulesWithErrors"
                strWhatToDoNext = "RerunDFMRulesWithErrors"
        End Select
    End Sub

    Private Sub TWCM_Review_DFM_Results_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        ' The host reads ErrorQty right after this load, before StartDFMStep runs PerformCheck.
        CreateRulesWithStatusCollections()
        ' Counts only rules whose status text is exactly "Error".
        ErrorQty = cstrRulesWithStatus_Error.Count

        'If the form reports that the control was already created, do not reload it 
        If blnMeLoadedAlready Then
            Exit Sub
        Else
            AddEventHandlers()
            ' Setting Checked here fires the handler that was just attached, which already records
            ' the same choice as the next line.
            optContinueToReportGeneration.Checked = True
            strWhatToDoNext = "ContinueToReportGeneration"
            blnMeLoadedAlready = True
        End If
    End Sub

    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)

        ' The three arguments are not used, so every call runs the same check.
        PerformCheck()
    End Sub

    Private Sub PerformCheck()
        If strRerunDFMRulesWithErrorsText Is Nothing Then
            strRerunDFMRulesWithErrorsText = optRerunDFMRulesWithErrors.Text
        End If
        ' Restores the saved caption on every check, undoing the "Contact ... Support" text left
        ' by an earlier Question result.
        optRerunDFMRulesWithErrors.Text = strRerunDFMRulesWithErrorsText
        ' Re-enabled here because a Question result disables the group and the button, and a later
        ' check must undo that.
        grpWhatWouldYouLikeToDoNext.Enabled = True
        btnOK.Enabled = True
        'Create strWorstCaseStatus; will always initialize to OK; OK = no errors, no warnings
        'Then collect strings of rule names, indexed by status: OK, Warning, Error and Question
        'Then choose the WorstCaseStatus as Error > Warning > Question > OK

        CreateRulesWithStatusCollections()

        strWorstCaseStatus = DetermineWorstCaseStatus()

        Select Case strWorstCaseStatus
            Case "Error"
                lblReviewDFMResults_Details.Text = "The DFM Review Found Errors"
                optRerunDFMRulesWithErrors.Visible = True

                ' Errors preselect reviewing the report and show the rerun option.
                optReviewDFMReport.Checked = True

            Case "Warning"
                lblReviewDFMResults_Details.Text = "The DFM Review Found Warnings"
                optRerunDFMRulesWithErrors.Visible = False

                optContinueToReportGeneration.Checked = True

                'Allow the user to continue
                SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")

            Case "Question"
                ' For a Question result the rerun option's caption is replaced, but its Visible
                ' state is left as the last check set it.
                lblReviewDFMResults_Details.Text = "The DFM Review Did Not Complete Properly." & ControlChars.NewLine & "Please contact TeldeVan Technical Support."
                optRerunDFMRulesWithErrors.Text = "Contact TeldeVan Technical Support"

                'Don't allow the user to continue
                grpWhatWouldYouLikeToDoNext.Enabled = False
                btnOK.Enabled = False
            Case "OK"
                ' Both assignments fire the radio handler, and the later Continue check wins, so
                ' strWhatToDoNext ends as ContinueToReportGeneration.
                optReviewDFMReport.Checked = True
                lblReviewDFMResults_Details.Text = "All DFM Rules Passed"
                optRerunDFMRulesWithErrors.Visible = False

                optContinueToReportGeneration.Checked = True

                'Allow the user to continue
                SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        End Select
    End Sub

    Private Sub CreateRulesWithStatusCollections()
        ' Cleared before rebuilding so that repeated calls do not add the same rules again.
        If cstrDFMRuleNameAndStatus.Count <> 0 Then
            cstrDFMRuleNameAndStatus.Clear()
        End If
        Dim xmlDoc As New XmlDocument
        Dim mXMLRulesNode As XmlNode

        xmlDoc = GetXMLDocument(XMZFormName)
        ' Each child of this node is one rule, and that rule's own children hold its properties.
        mXMLRulesNode = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, Run_DFM_Review")

        For Each mXMLRuleNode As XmlNode In mXMLRulesNode.ChildNodes
            For Each mXMLRulePropNode As XmlNode In mXMLRuleNode.ChildNodes
                Select Case mXMLRulePropNode.Name
                    Case "Name"
                        ' A Name node starts a new entry and a Status node completes and stores
                        ' it, so Name "Drill" and Status "Warning" give "Drill, Warning". A rule
                        ' with no Status node adds nothing.
                        strDFMRuleNameAndStatus = mXMLRulePropNode.InnerText
                    Case "Status"
                        strDFMRuleNameAndStatus &= ", " & mXMLRulePropNode.InnerText

                        cstrDFMRuleNameAndStatus.Add(strDFMRuleNameAndStatus)
                End Select
            Next mXMLRulePropNode
        Next mXMLRuleNode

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

        'Separate each "Name, Status" entry into the RuleName & RuleStatus
        For Each strNext In cstrDFMRuleNameAndStatus
            ' Splits on commas and takes the first two parts, so "Drill, Warning" gives "Drill"
            ' and "Warning". A rule name containing a comma would move part of the name into the
            ' status slot.
            astrNextParts = strNext.Split(",")

            strRuleName = astrNextParts(0).Trim()
            strRuleStatus = astrNextParts(1).Trim()

            ' The match is exact and case-sensitive, so "error" falls to Case Else.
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
                    ' The dialog appears once for each unknown entry, and that rule is left out of
                    ' all four collections.
                    MessageBox.Show("Additional cases need to be handled in SCQT_Review_DFM_Results; LoadDFMControlFromDFMReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Select

        Next strNext

    End Sub

    ''' <summary>
    ''' Checks the collections from worst to best and returns the first that is not empty. For
    ''' example, 0 errors, 2 warnings and 1 question give "Warning". It also writes the result into
    ''' the shared field.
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
        ' If all four collections are empty, such as when the report lists no rules, the result is
        ' still "OK".
        If cstrRulesWithStatus_OK.Count <> 0 Then
            strWorstCaseStatus = "OK"
        End If
        Return strWorstCaseStatus
    End Function
End Class
