' Shows the outcome of a DFM rule review and records what the user chooses to do next. Rule names
' and statuses are read from the Run_DFM_Review branch of the report XML into four per-status
' collections, which are rebuilt on every load and every check. The host first calls
' LoadDFMControlFromFormReport, which fills the collections, publishes ErrorQty and wires the
' handlers once. StartDFMStep then runs PerformCheck, which rebuilds the collections, picks the
' worst status and sets the label and options to match. The radio-button handlers keep
' strWhatToDoNext current, and the OK button turns it into a DFMReviewResults quote property.
#Region "   Imports"

Option Explicit On
Option Strict On

Imports System.IO
Imports System.Xml
Imports System.Collections.ObjectModel

#End Region
Public Class PCCM_Review_Results
#Region "Window Variables"

    Private MyWebComm As New TeldeVan.Comm.WebComm.WebServices
    ''' <summary>
    ''' Guards the one-time setup so the handlers are attached only once; attaching them twice would
    ''' run each handler twice per event.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' Holds the last result of DetermineWorstCaseStatus ("OK", "Warning", "Question" or "Error");
    ''' the OK button reads it to decide whether to read the radio buttons again.
    ''' </summary>
    Private strWorstCaseStatus As String = ""
    ''' <summary>
    ''' Holds the pending choice, written by the radio handlers, the first load and the OK button,
    ''' and read by the OK button's dispatch.
    ''' </summary>
    Private strWhatToDoNext As String = ""
    Private strRuleName As String = ""
    Private strRuleStatus As String = ""
    ''' <summary>
    ''' Stays Nothing until PerformCheck first runs, then keeps the option's designer text so it can
    ''' be restored after the Question case replaces it.
    ''' </summary>
    Private strRerunDFMRulesWithErrorsText As String = Nothing

    Private cstrDFMRuleNameAndStatus As New Collection(Of String)
    ''' <summary>
    ''' A working string built across XML nodes: a Name node starts it and the Status node that
    ''' follows completes it as "name, status".
    ''' </summary>
    Private strDFMRuleNameAndStatus As String = ""

    ''' <summary>
    ''' Rule names sorted by status; they are cleared and refilled on each rebuild, so the counts
    ''' reflect only the latest report read.
    ''' </summary>
    Private cstrRulesWithStatus_OK As New Collection(Of String)
    Private cstrRulesWithStatus_Question As New Collection(Of String)
    Private cstrRulesWithStatus_Warning As New Collection(Of String)
    Private cstrRulesWithStatus_Error As New Collection(Of String)


#End Region

#Region "Functions"

#Region "Add Event Handlers Function"

    Private Sub AddEventHandlers()
        AddHandler btnOK.Click, AddressOf Me.btnButton_Click
        AddHandler optRerunDFMRulesWithErrors.CheckedChanged, AddressOf Me.optRadioButton_Click
        AddHandler optReviewDFMReport.CheckedChanged, AddressOf Me.optRadioButton_Click

        'THIS IS THE EZPCB VERSION
        AddHandler optContinueToReportGeneration.CheckedChanged, AddressOf Me.optRadioButton_Click
    End Sub
#End Region

#Region "btnButton Event Handlers"

    Private Sub btnButton_Click(ByVal sender As System.Object, ByVal ea As System.EventArgs)

        Dim btnYouPushedMe As Button = CType(sender, System.Windows.Forms.Button)

        Select Case btnYouPushedMe.Name
            Case "btnOK"
                ' For Question and Error the choice is read back from the radio buttons at click
                ' time; for OK and Warning the value already set by the radio handlers is used as
                ' it is.
                Select Case strWorstCaseStatus
                    Case "OK", "Warning"

                    Case "Question"
                        If Me.optReviewDFMReport.Checked = True Then strWhatToDoNext = "ReviewDFMReport"

                        'THIS IS THE EZPCB VERSION
                        If Me.optContinueToReportGeneration.Checked = True Then strWhatToDoNext = "ContinueToReportGeneration"
                    Case "Error"
                        If Me.optReviewDFMReport.Checked = True Then strWhatToDoNext = "ReviewDFMReport"

                        'THIS IS THE EZPCB VERSION
                        If Me.optContinueToReportGeneration.Checked = True Then strWhatToDoNext = "ContinueToReportGeneration"
                End Select

            Case Else
                MessageBox.Show("Additional cases need to be handled in SCQT_Review_DFM_Results; btnButton_Click;", _
                                "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Select

        ' Each recognised choice becomes a quote property; a value with no case here, such as
        ' RerunDFMRulesWithErrors, sets nothing.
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

#End Region

#Region "optRadioButton Event Handlers"

    Private Sub optRadioButton_Click(ByVal sender As System.Object, ByVal ea As System.EventArgs)

        Dim optRadioButtonYouClicked As RadioButton = CType(sender, System.Windows.Forms.RadioButton)

        ' CheckedChanged fires for the button losing its check as well as the one gaining it, so
        ' leaving early here means only the newly selected button writes strWhatToDoNext.
        If optRadioButtonYouClicked.Checked = False Then Exit Sub

        Select Case optRadioButtonYouClicked.Name


            Case "optReviewDFMReport"
                strWhatToDoNext = "ReviewDFMReport"

            Case "optRerunDFMRulesWithErrors"
                strWhatToDoNext = "RerunDFMRulesWithErrors"

                'THIS IS THE EZPCB VERSION
            Case "optContinueToReportGeneration"
                strWhatToDoNext = "ContinueToReportGeneration"

            Case Else
        End Select

    End Sub

#End Region

    Private Sub PCCM_Review_DFM_Results_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

    End Sub

#Region "LoadDFMControlFromFormReport Function"
    ''' <summary>
    ''' Rebuilds the rule collections so that ErrorQty reflects the current report, then does the
    ''' one-time setup.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        ' The host reads ErrorQty right after this load, before StartDFMStep runs PerformCheck.
        CreateRulesWithStatusCollections()
        ErrorQty = cstrRulesWithStatus_Error.Count
        If blnMeLoadedAlready = False Then
            ' The handlers are attached before the default option is checked, so the check below
            ' can reach optRadioButton_Click.
            AddEventHandlers()

            'THIS IS THE EZPCB PART
            optContinueToReportGeneration.Checked = True
            ' Set directly as well as by checking the option, because no CheckedChanged fires if
            ' the option was already checked.
            strWhatToDoNext = "ContinueToReportGeneration"

            blnMeLoadedAlready = True
        End If

    End Sub
#End Region

    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, _
                                      ByVal strStopAfter As String, _
                                      ByVal strDFMTitle As String)

        '-----------------------------------------------------
        '   "At this point in a DFMScheduleStep any needed user inputs
        '   have been obtained.  Now based on those inputs and any other
        '   information that this control gathers chooseing buttons, etc., the DFMStep is
        '   performed."
        '
        PerformCheck()

    End Sub

#Region "PerformCheck Function"

    ''' <summary>
    ''' Resets the controls that the Question case changes, then reads the report again and applies
    ''' the worst status. The handlers are attached during the first load, so the Checked
    ''' assignments below update strWhatToDoNext only once that load has run.
    ''' </summary>
    Private Sub PerformCheck()
        ' The first call captures the designer text and later calls restore it, undoing the
        ' replacement text set by the Question case.
        If strRerunDFMRulesWithErrorsText Is Nothing Then
            strRerunDFMRulesWithErrorsText = optRerunDFMRulesWithErrors.Text
        End If
        optRerunDFMRulesWithErrors.Text = strRerunDFMRulesWithErrorsText
        ' The Question case disables both controls; enabling them first means a later run with a
        ' better status leaves them usable.
        grpWhatWouldYouLikeToDoNext.Enabled = True
        btnOK.Enabled = True

        CreateRulesWithStatusCollections()

        strWorstCaseStatus = DetermineWorstCaseStatus()
        Select Case strWorstCaseStatus
            Case "Error"
                lblReviewDFMResults_Details.Text = "The DFM Review Found Errors"
                optRerunDFMRulesWithErrors.Visible = True
                optReviewDFMReport.Checked = True
            Case "Warning"
                lblReviewDFMResults_Details.Text = "The DFM Review Found Warnings"
                optRerunDFMRulesWithErrors.Visible = False

                optContinueToReportGeneration.Checked = True

                ' Warnings still allow moving on, so the next button is enabled here just as in
                ' the OK case.
                SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
            Case "Question"
                lblReviewDFMResults_Details.Text = "The DFM Review Did Not Complete Properly." & ControlChars.NewLine & "Please contact TeldeVan Technical Support."
                optRerunDFMRulesWithErrors.Text = "Contact TeldeVan Technical Support"
                ' No choice is offered for an incomplete review, so both the options and the OK
                ' button are disabled.
                grpWhatWouldYouLikeToDoNext.Enabled = False
                btnOK.Enabled = False
            Case "OK"
                optReviewDFMReport.Checked = True
                lblReviewDFMResults_Details.Text = "All DFM Rules Passed"
                optRerunDFMRulesWithErrors.Visible = False

                ' This option is checked last, so its handler runs last and strWhatToDoNext ends
                ' as ContinueToReportGeneration, even though ReviewDFMReport was checked just
                ' before.
                optContinueToReportGeneration.Checked = True

                SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")

        End Select

    End Sub

#End Region

#Region "CreateRulesWithStatusCollections Function"

    Private Sub CreateRulesWithStatusCollections()

        'The most important single thing that needs to happen here is that a collection of DFM rules with their
        'status should be created.

        If Not cstrDFMRuleNameAndStatus.Count = 0 Then cstrDFMRuleNameAndStatus.Clear()

        'Load XML doc from XMLReport File.
        Dim xmldocXMLReportFile As New XmlDocument
        xmldocXMLReportFile = GetXMLDocument(XMZFormName)

        'Get the Run_DFM_Review branch of the xml report file.
        Dim xmlnodeRun_DFM_Review As XmlNode = XMLReportFile.GetXMLNode(xmldocXMLReportFile, "DFMRules, Run_DFM_Review")

        ' Each child is one rule, and within it the Name node must come before the Status node,
        ' because Status is appended to whatever name was read last.
        For Each xmlnodechildnodeRun_DFM_Review As XmlNode In xmlnodeRun_DFM_Review.ChildNodes

            Dim xmlnodegrandchildren As XmlNode
            For Each xmlnodegrandchildren In xmlnodechildnodeRun_DFM_Review.ChildNodes

                Select Case xmlnodegrandchildren.Name
                    Case "Name"
                        strDFMRuleNameAndStatus = xmlnodegrandchildren.InnerText

                    ' For example, Name "Drill Size" followed by Status "Error" gives "Drill Size,
                    ' Error".
                    Case "Status"
                        strDFMRuleNameAndStatus += ", " & xmlnodegrandchildren.InnerText
                        cstrDFMRuleNameAndStatus.Add(strDFMRuleNameAndStatus)
                End Select
            Next
        Next

        ' The per-status lists are emptied before they are refilled, so a second call (the load
        ' and then PerformCheck) does not count any rule twice.
        If Not cstrRulesWithStatus_OK.Count = 0 Then cstrRulesWithStatus_OK.Clear()
        If Not cstrRulesWithStatus_Question.Count = 0 Then cstrRulesWithStatus_Question.Clear()
        If Not cstrRulesWithStatus_Warning.Count = 0 Then cstrRulesWithStatus_Warning.Clear()
        If Not cstrRulesWithStatus_Error.Count = 0 Then cstrRulesWithStatus_Error.Clear()

        For Each strNext In cstrDFMRuleNameAndStatus
            ' The string is split on every comma, with the first part taken as the name and the
            ' second as the status, so rule names must not contain commas.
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
                ' A status outside the four known values puts the rule in no collection, so it
                ' does not affect ErrorQty or the worst-case result.
                Case Else
                    MessageBox.Show("Additional cases need to be handled in SCQT_Review_DFM_Results; LoadDFMControlFromDFMReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            End Select
        Next


    End Sub
#End Region

#Region "DetermineWorstCaseStatus Function"

    ''' <summary>
    ''' Checks the collections from most to least severe and returns at the first one that is not
    ''' empty, so one error outweighs any number of warnings. For example, 5 OK, 2 Warning and 0
    ''' Error gives "Warning". With all four collections empty the result stays "OK". The result is
    ''' also stored in strWorstCaseStatus.
    ''' </summary>
    Private Function DetermineWorstCaseStatus() As String
        strWorstCaseStatus = "OK"
        If Not cstrRulesWithStatus_Error.Count = 0 Then
            strWorstCaseStatus = "Error"
            Return strWorstCaseStatus
        End If

        If Not cstrRulesWithStatus_Warning.Count = 0 Then
            strWorstCaseStatus = "Warning"
            Return strWorstCaseStatus
        End If

        If Not cstrRulesWithStatus_Question.Count = 0 Then
            strWorstCaseStatus = "Question"
            Return strWorstCaseStatus
        End If

        If Not cstrRulesWithStatus_OK.Count = 0 Then strWorstCaseStatus = "OK"

        Return strWorstCaseStatus
    End Function

#End Region

#End Region

End Class
