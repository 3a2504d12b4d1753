' Shows the outcome of a DFM review and lets the user pick the next step. Rule results are read
' from the form's XML report into per-status collections. This happens when the host loads the
' control, which also sets ErrorQty and wires the event handlers once, and again on each
' StartDFMStep. PerformCheck reduces those collections to one worst status and adapts the label,
' the option buttons and the enabled controls to it. Radio selections and the OK click both write
' the shared strWhatToDoNext field, and the OK click then hands that choice to the host through
' SetEZPCBQuoteProperty.
Option Explicit On
Option Strict On

Imports System.Collections.ObjectModel
Imports System.Xml
Imports TeldeVan.Comm

Public Class SCCM_Review_Results
    Inherits DFMUserControl

    Private MyWebComm As New TeldeVan.Comm.WebComm.WebServices
    ''' <summary>
    ''' Set after the first load, so handlers are attached and the default choice is set only once
    ''' per instance.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' Holds the last result of DetermineWorstCaseStatus; it stays empty until StartDFMStep has
    ''' run, and the OK click reads it to decide how to treat the radio buttons.
    ''' </summary>
    Private strWorstCaseStatus As String = ""
    ''' <summary>
    ''' Pending action name; the radio handler, the OK click and the load defaults all write it, but
    ''' only the OK click acts on it.
    ''' </summary>
    Private strWhatToDoNext As String = ""

    Private strRuleName As String = ""
    Private strRuleStatus As String = ""
    ''' <summary>
    ''' Nothing until PerformCheck first runs, then the rerun option's designer text, kept so it can
    ''' be restored after the Question case overwrites that text.
    ''' </summary>
    Private strRerunDFMRulesWithErrorsText As String = Nothing
    ''' <summary>
    ''' Rebuilt on each pass as "Name, Status" strings, one for each rule node that has a Status
    ''' element.
    ''' </summary>
    Private cstrDFMRuleNameAndStatus As New Collection(Of String)
    ''' <summary>
    ''' Carries a value across loop iterations: a Name element starts it and the following Status
    ''' element completes it.
    ''' </summary>
    Private strDFMRuleNameAndStatus As String = ""

    ''' <summary>
    ''' Rule names grouped by status; DetermineWorstCaseStatus ranks these, and the Error count
    ''' becomes ErrorQty.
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

    Private Sub btnButton_Click(ByVal sender As System.Object, ByVal ea As System.EventArgs)

        Dim btn As Button
        ' Only btnOK is wired to this handler, so the cast holds for every event it receives.
        btn = CType(sender, Button)

        Select Case btn.Name
            Case "btnOK"

                ' For OK and Warning, strWhatToDoNext keeps whatever the radio handler or the load
                ' defaults last set.
                Select Case strWorstCaseStatus
                    Case "OK", "Warning"
                        '--Nothing Set with these status's
                        '--Maybe they are not possible now.

                    Case "Question"
                        If optReviewDFMReport.Checked = True Then
                            strWhatToDoNext = "ReviewDFMReport"
                        End If
                        If optContinueToReportGeneration.Checked = True Then
                            strWhatToDoNext = "ContinueToReportGeneration"
                        End If

                    Case "Error"
                        If optReviewDFMReport.Checked = True Then
                            strWhatToDoNext = "ReviewDFMReport"
                        End If
                        If optContinueToReportGeneration.Checked = True Then
                            strWhatToDoNext = "ContinueToReportGeneration"
                        End If

                End Select

            ' After the alert, the dispatch below still runs with the current strWhatToDoNext.
            Case Else
                MessageBox.Show("Additional cases need to be handled in SCQT_Review_DFM_Results; btnButton_Click;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Select

        ' Values with no case here, such as RerunDFMRulesWithErrors, send nothing to the host.
        Select Case strWhatToDoNext
            Case "GetAQuote"
                DFMStatus = "OK"
                ' This choice also marks the DFM step as passed before notifying the host.
                SetEZPCBQuoteProperty("DFMReviewResults", "GetAQuote")
            Case "ReviewDFMReport"
                SetEZPCBQuoteProperty("DFMReviewResults", "ReviewDFMReport")
            Case "ContinueToReportGeneration"
                SetEZPCBQuoteProperty("DFMReviewResults", "ContinueToReportGeneration")
            Case "SaveBinFile"
                SetEZPCBQuoteProperty("SaveDecryptedBinFile", EZPCBQuoteFileName)

        End Select

    End Sub

    Private Sub optRadioButton_Click(ByVal sender As System.Object, ByVal ea As System.EventArgs)

        Dim rbo As RadioButton
        rbo = CType(sender, RadioButton)

        ' CheckedChanged fires on both the button being cleared and the one being selected; only
        ' the newly checked button updates the choice.
        If rbo.Checked = True Then
            Select Case rbo.Name
                Case "optReviewDFMReport"
                    strWhatToDoNext = "ReviewDFMReport"
                Case "optRerunDFMRulesWithErrors"
                    strWhatToDoNext = "RerunDFMRulesWithErrors"
                Case "optContinueToReportGeneration"
                    strWhatToDoNext = "ContinueToReportGeneration"
            End Select
        End If

    End Sub

    Private Sub SCCM_Review_DFM_Results_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        ' The host reads ErrorQty right after this load, before StartDFMStep runs PerformCheck.
        CreateRulesWithStatusCollections()
        ErrorQty = cstrRulesWithStatus_Error.Count

        ' Without this guard, each load would attach another copy of every handler, and one click
        ' would then run the handler several times.
        If blnMeLoadedAlready = False Then

            Call AddEventHandlers()

            ' The handlers are already wired, so this raises CheckedChanged; the explicit
            ' assignment below covers the case where the button was already checked and no event
            ' fires.
            optContinueToReportGeneration.Checked = True
            strWhatToDoNext = "ContinueToReportGeneration"

            blnMeLoadedAlready = True

        End If

    End Sub

    ''' <summary>
    ''' The arguments play no part; each call rebuilds the status from the current XML report.
    ''' </summary>
    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)

        Call PerformCheck()

    End Sub

    Private Sub PerformCheck()
        If strRerunDFMRulesWithErrorsText Is Nothing Then
            strRerunDFMRulesWithErrorsText = optRerunDFMRulesWithErrors.Text
        End If
        ' Restores the original text in case an earlier Question result replaced it.
        optRerunDFMRulesWithErrors.Text = strRerunDFMRulesWithErrorsText
        grpWhatWouldYouLikeToDoNext.Enabled = True
        btnOK.Enabled = True

        Call CreateRulesWithStatusCollections()

        strWorstCaseStatus = DetermineWorstCaseStatus()

        Select Case strWorstCaseStatus
            Case "Error"
                lblReviewDFMResults_Details.Text = "The DFM Review Found Errors"
                optRerunDFMRulesWithErrors.Visible = True

                ' With handlers wired, checking this also sets strWhatToDoNext to ReviewDFMReport.
                optReviewDFMReport.Checked = True

            Case "Warning"
                lblReviewDFMResults_Details.Text = "The DFM Review Found Warnings"

                optRerunDFMRulesWithErrors.Visible = False

                optContinueToReportGeneration.Checked = True

                SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")

            Case "Question"
                lblReviewDFMResults_Details.Text = "The DFM Review Did Not Complete Properly." & vbNewLine & _
                                            "Please contact TeldeVan Technical Support."
                optRerunDFMRulesWithErrors.Text = "Contact TeldeVan Technical Support"

                ' The group and the OK button are disabled and NextButtonStatus is left unset, so
                ' the user cannot move on from this control.
                grpWhatWouldYouLikeToDoNext.Enabled = False
                btnOK.Enabled = False

            Case "OK"
                ' The later check of optContinueToReportGeneration wins, so the OK case ends with
                ' ContinueToReportGeneration selected.
                optReviewDFMReport.Checked = True

                lblReviewDFMResults_Details.Text = "All DFM Rules Passed"
                optRerunDFMRulesWithErrors.Visible = False

                optContinueToReportGeneration.Checked = True

                SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")

        End Select

    End Sub

    Private Sub CreateRulesWithStatusCollections()

        '--Lets create a collection of Rules-With-Status so we can easily use the DFM statuses.

        Dim xdoc As New XmlDocument

        Dim xnod As XmlNode

        Dim astrNextParts() As String

        ' This method runs on each load and each StartDFMStep; without clearing, every rule would
        ' be counted again.
        If cstrDFMRuleNameAndStatus.Count <> 0 Then
            cstrDFMRuleNameAndStatus.Clear()
        End If

        xdoc = GetXMLDocument(XMZFormName)

        xnod = XMLReportFile.GetXMLNode(xdoc, "DFMRules, Run_DFM_Review")

        For Each Node As Xml.XmlNode In xnod.ChildNodes
            For Each ChildNode As Xml.XmlNode In Node.ChildNodes

                ' Order matters: a Status element before its Name would be appended to the
                ' previous rule's string, and a Name with no Status is overwritten by the next
                ' rule and never added.
                Select Case ChildNode.Name
                    Case "Name"
                        strDFMRuleNameAndStatus = ChildNode.InnerText
                    Case "Status"
                        strDFMRuleNameAndStatus &= ", " & ChildNode.InnerText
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

        For Each strNext As String In cstrDFMRuleNameAndStatus

            ' The status follows the last comma, so a rule name may itself hold commas.
            ' Example: "Trace Width, Warning" gives "Trace
            ' Width" and "Warning".
            astrNextParts = strNext.Split(CChar(","))
            ' Every string built above contains ", ", so LastIndexOf never returns -1 here.
            strRuleName = strNext.Substring(0, strNext.LastIndexOf(",")).Trim
            strRuleStatus = astrNextParts(astrNextParts.Length - 1).Trim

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
                    ' A rule with an unrecognised status goes into no collection, so it has no
                    ' effect on the worst-case status.
                    MessageBox.Show("Additional cases need to be handled in SCQT_Review_DFM_Results; LoadDFMControlFromDFMReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Select

        Next

    End Sub

    ''' <summary>
    ''' Ranks Error over Warning over Question over OK and also stores the result in
    ''' strWorstCaseStatus; for example, two Warning rules and one Question rule give "Warning".
    ''' With every collection empty, the result is "OK".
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
