' Shows the result of a design-for-manufacture review in a user control and passes that result on
' to a quote request. StartDFMStep runs PerformCheck, which reads rule names and statuses from the
' DFM report XML into four status lists and picks the worst status to set the label and buttons.
' It also cuts the assembly version out of the full name and sends the requests whose replies
' ProcessDFMResults parses for a user ID and a version. Button clicks and the
' AutomaticallyGetAnInstantQuote flag lead through GetANewQuote to GetAQuote. GetAQuote rewrites
' the report's Request_Quote node and builds QuoteParameters.xmz in two passes: an empty skeleton
' is saved, read back, filled from board queries and report nodes, then saved again. Fields set
' during the check (worst status, versions, user ID, parameters file name) are read later by the
' quote path, so a check has to run before a quote is built.
Option Strict On
Imports System.Xml
Imports TeldeVan.Comm.WebComm
Imports TeldeVan.IO.FileTransfer
Imports System.Collections.ObjectModel
Imports System.Reflection


''' <summary>
''' The class works through overrides of the base control's DFM step methods. StartDFMStep starts
''' the review, ProcessDFMResults receives replies by event argument, and UpdateFormReport rewrites
''' the report. Requests to the surrounding application go out as a property name plus one string
''' value through SetEZPCBQuoteProperty.
''' </summary>
Public Class CMST_Review_DFM_Results
    Inherits DFMUserControl

    Dim MyWebComm As New WebServices
    ''' <summary>
    ''' Lines returned by ReadDFMResultsFile for the latest reply. Each reply replaces the list
    ''' rather than adding to it. ProcessDFMResults expects item 0 to hold version text and item 1
    ''' the user ID.
    ''' </summary>
    Dim cstrDFMResults As New Collection(Of String)
    ''' <summary>
    ''' Guards LoadDFMControlFromFormReport so the click handlers are attached only once. Attaching
    ''' them a second time would make btnButton_Click run twice for every click.
    ''' </summary>
    Dim blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' Worst status among all rules: Error, Warning, Question or OK. PerformCheck sets it,
    ''' GetANewQuote branches on it, and the DFMStatus quote parameter is filled from it.
    ''' </summary>
    Dim strWorstCaseStatus As String = ""
    Dim strWhatToDoNext As String = ""
    Dim strQuoteWindowWidth As String = ""
    ''' <summary>
    ''' Scratch values for one rule while CreateRulesWithStatusCollections splits its name-status
    ''' pair.
    ''' </summary>
    Dim strRuleName As String = ""
    Dim strRuleStatus As String = ""
    Dim strEZPCBQuoteVersionNumber As String = ""
    ''' <summary>
    ''' Text before the first comma of the first reply line to the GetExeVersion request. It stays
    ''' at its old value when that reply has no lines.
    ''' </summary>
    Dim strVMEZVersionNumber As String = ""
    ''' <summary>
    ''' User ID taken from the GetUserID reply. It holds TBD until a reply with at least two lines
    ''' arrives, and UpdateFormReport writes it into the report's Request_Quote node.
    ''' </summary>
    Dim strVMEZUserID As String = ""
    ''' <summary>
    ''' One "name, status" string per rule read from the report. The list is emptied and rebuilt on
    ''' every call to CreateRulesWithStatusCollections.
    ''' </summary>
    Dim cstrDFMRuleNameAndStatus As New Collection(Of String)
    ''' <summary>
    ''' Accumulator that receives a rule name when its Name node is read and gets ", status"
    ''' appended when the Status node follows.
    ''' </summary>
    Dim strDFMRuleNameAndStatus As String = ""
    ''' <summary>
    ''' Rule names sorted by status, cleared and refilled on every check. The Error and Warning
    ''' lists also feed the rerun button, which uses only their first entry.
    ''' </summary>
    Dim cstrRulesWithStatus_OK, cstrRulesWithStatus_Question, _
        cstrRulesWithStatus_Warning, cstrRulesWithStatus_Error _
        As New Collection(Of String)
    ''' <summary>
    ''' Ordered list of top-level QuoteParameters element names. InitializeQuoteParametersXMLFile
    ''' fills it and PopulateQuoteParametersXMLFile walks it again, so the populate pass depends on
    ''' the initialize pass having run first in the same call.
    ''' </summary>
    Dim cstrQuoteParameters As New Collection(Of String)
    ''' <summary>
    ''' Full path of QuoteParameters.xmz under the temp directory. PerformCheck sets it, so it is
    ''' empty until a check has run.
    ''' </summary>
    Dim strQuoteParametersFileName As String = ""
    ''' <summary>
    ''' Unit texts split off measured values. Each is set while its size or thickness node is filled
    ''' and is read by the matching _Units node, which comes later in the child order.
    ''' </summary>
    Dim strBoardSize_Units As String = ""
    Dim strBoardThickness_Units As String = ""
    Dim strCopperThickness_Units As String = ""

    ''' <summary>
    ''' InitializeComponent has to run first, because the buttons and label this class uses are
    ''' created there.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
#Region "Add Event Handlers"
    ''' <summary>
    ''' Wires all five buttons to the single btnButton_Click handler, which tells them apart by
    ''' control name.
    ''' </summary>
    Private Sub AddEventHandlers()
        AddHandler btnReviewDFMReport.Click, AddressOf btnButton_Click
        AddHandler btnRerunDFMCheck.Click, AddressOf btnButton_Click
        AddHandler btnSaveData.Click, AddressOf btnButton_Click
        AddHandler btnGetAQuote.Click, AddressOf btnButton_Click
        AddHandler btnStartNewJob.Click, AddressOf btnButton_Click
    End Sub
#End Region

#Region "Event Handlers"
    Private Sub btnButton_Click(ByVal sender As System.Object, ByVal ea As System.EventArgs)
        ' The cast assumes the sender is a Button, which holds for every handler attached in
        ' AddEventHandlers.
        Dim btn As Button = CType(sender, Button)
        ' Dispatches on the button's Name property, so a renamed button falls through to the Case
        ' Else alert.
        Select Case btn.Name
            Case "btnReviewDFMReport"
                ' Asks the surrounding application to show the DFM report through the
                ' DFMReviewResults property.
                SetEZPCBQuoteProperty("DFMReviewResults", "ReviewDFMReport")
            Case "btnRerunDFMCheck"
                ' Picks the first rule with an Error, or the first with a Warning when there are
                ' no errors. With only OK or Question rules nothing is sent.
                Dim strRerunDFMCheck As String = ""
                If cstrRulesWithStatus_Error.Count <> 0 Then
                    strRerunDFMCheck = cstrRulesWithStatus_Error(0)
                ElseIf cstrRulesWithStatus_Warning.Count <> 0 Then
                    strRerunDFMCheck = cstrRulesWithStatus_Warning(0)
                End If
                If strRerunDFMCheck <> "" Then
                    ' Underscores become spaces, so a rule named Minimum_Trace_Width is requested
                    ' as Minimum Trace Width.
                    SetEZPCBQuoteProperty("RunDFMRule", strRerunDFMCheck.Replace("_", " "))
                End If
            Case "btnSaveData"
                Dim sfd As New SaveFileDialog
                sfd.InitialDirectory = MyBinFilesDirectory
                ' Proposes a .bin name based on the current quote file, so Board7.xmz gives
                ' Board7.bin. New Quote.bin is used when no quote file is set.
                If EZPCBQuoteFileName <> "" Then
                    sfd.FileName = System.IO.Path.GetFileNameWithoutExtension(EZPCBQuoteFileName) & ".bin"
                Else
                    sfd.FileName = "New Quote.bin"
                End If

                ' ShowDialog blocks until the user closes the dialog. Only OK leads to any
                ' request.
                Dim sfdResult As DialogResult = sfd.ShowDialog
                Select Case sfdResult
                    Case System.Windows.Forms.DialogResult.OK
                        ' The chosen folder is passed back as MyBinFilesDirectory, the property
                        ' this dialog opens in, before the save of the full path is requested.
                        SetEZPCBQuoteProperty("MyBinFilesDirectory", System.IO.Path.GetDirectoryName(sfd.FileName))
                        SetEZPCBQuoteProperty("SaveDecryptedBinFile", sfd.FileName)
                End Select
            Case "btnGetAQuote"
                ' Setting the flag first is what lets GetANewQuote go on to request a quote.
                ' GetANewQuote clears the flag again before it dispatches.
                AutomaticallyGetAnInstantQuote = True
                GetANewQuote()
            Case "btnStartNewJob"
                ' The new-job request carries this control's class name as its value.
                SetEZPCBQuoteProperty("StartNewJob", "CMST_Review_DFM_Results")
            ' Listed so that this name does not reach the Case Else alert. It does nothing.
            Case "btnShowQuoteFlow"
            ' Any button name not listed above raises a programmer alert instead of acting.
            Case Else
                MessageBox.Show("Additional cases need to be handled in SCQT_Review_DFM_Results; btnButton_Click;", _
                                "Alert to programmer!", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)
        End Select
    End Sub
    Private Sub SCQT_Review_DFM_Results_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        ' Setup runs only on the first call. In both branches of the editor-name check, the save
        ' button ends up hidden and disabled.
        If blnMeLoadedAlready = False Then
            AddEventHandlers()
            Select Case EditorName
                Case "ViewMate Pro"
                    btnSaveData.Enabled = False
                    btnSaveData.Visible = False
                Case Else
                    btnSaveData.Enabled = False
                    btnSaveData.Visible = False
            End Select
            ' Set after the handlers are attached, so later calls skip AddEventHandlers entirely.
            blnMeLoadedAlready = True
        End If

    End Sub
    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, _
                                      ByVal strStopAfter As String, _
                                      ByVal strDFMTitle As String)
        ' The review itself runs synchronously inside PerformCheck.
        Me.PerformCheck()
    End Sub
    Private Sub PerformCheck()
        ' Hides the quote button for one vendor name only. The visibility set here stays in force,
        ' while Enabled is reset below and decided again by the worst status.
        Select Case VendorName
            Case "BralaRel GmbH"
                btnGetAQuote.Visible = False
                btnGetAQuote.Enabled = False
            Case Else
                btnGetAQuote.Visible = True
                btnGetAQuote.Enabled = True
        End Select

        'Parse the DFM report, creating (4) collections
        '  which contain the rules with each status.
        CreateRulesWithStatusCollections()

        ' All four buttons start disabled, so only the ones the worst-status branch turns on are
        ' usable.
        btnReviewDFMReport.Enabled = False
        btnRerunDFMCheck.Enabled = False
        btnStartNewJob.Enabled = False
        btnGetAQuote.Enabled = False

        'only report worst case status on screen.
        strWorstCaseStatus = DetermineWorstCaseStatus()
        ' Only the worst status is shown. A single Error rule outranks any number of Warnings and
        ' OKs, so the label reports errors even when most rules passed.
        Select Case strWorstCaseStatus
            Case "Error"
                lblReviewDFMResults_Details.Text = _
                    "The DFM Review Found Errors"
                btnReviewDFMReport.Enabled = True
                btnRerunDFMCheck.Enabled = True
                btnStartNewJob.Enabled = True
                ' With errors the quote button is enabled for every vendor except the one hidden
                ' above. The review is not marked finished here, unlike in the Warning and OK
                ' branches.
                Select Case VendorName
                    Case "BralaRel GmbH"
                        btnGetAQuote.Enabled = False
                    Case Else
                        btnGetAQuote.Enabled = True
                End Select
            Case "Warning"
                lblReviewDFMResults_Details.Text = _
                    "The DFM Review Found Warnings"
                btnReviewDFMReport.Enabled = True
                btnRerunDFMCheck.Enabled = True
                btnStartNewJob.Enabled = True
                btnGetAQuote.Enabled = True
                ' In the Warning and OK branches, the running-review flag is cleared, automatic
                ' advance is turned off and the Next button is enabled.
                SetEZPCBQuoteProperty("SetblnRunningDFMReview", "False")
                SetEZPCBQuoteProperty("Advance", "False")
                SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
            Case "Question"
                lblReviewDFMResults_Details.Text = _
                    "The DFM Review Did Not Complete Properly." & vbCrLf & _
                    "Please contact TeldeVan Technical Support."
                ' Question means the review did not finish, so starting a new job is the only
                ' action offered.
                btnStartNewJob.Enabled = True
            Case "OK"
                ' OK leaves the rerun button disabled, since there is no failing rule to rerun.
                lblReviewDFMResults_Details.Text = "All DFM Rules Passed"
                btnReviewDFMReport.Enabled = True
                btnStartNewJob.Enabled = True
                btnGetAQuote.Enabled = True
                SetEZPCBQuoteProperty("SetblnRunningDFMReview", "False")
                SetEZPCBQuoteProperty("Advance", "False")
                SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        End Select

        'This is the name of the file we write all of the
        '  quote parameters into.  The file is read when
        '  the ShowQuote form is displayed.
        strQuoteParametersFileName = TempDirectory & _
            "\QuoteParameters.xmz"

        'Get info only known by PCB Editor to write to
        '  QuoteParameters.xmz.
        Dim AS_PCBEditor As [Assembly] = [Assembly].GetExecutingAssembly()
        ' The standard assembly full name has the form Name, Version=..., Culture=...,
        ' PublicKeyToken=..., so the version is the second comma field.
        strEZPCBQuoteVersionNumber = AS_PCBEditor.FullName
        'May look something like this now: 
        '  PCBEditor, Version=1.22.0.1, Culture=neutral, 
        '  PublicKeyToken=null processorArchitecture=MSIL
        astrNextParts = strEZPCBQuoteVersionNumber.Split(","c)
        strEZPCBQuoteVersionNumber = astrNextParts(1).Trim
        'Now looks something like this now: Version=1.22.0.1
        astrNextParts = strEZPCBQuoteVersionNumber.Split("="c)
        strEZPCBQuoteVersionNumber = astrNextParts(1).Trim
        'Now looks something like this now: 1.22.0.1

        WF_DFMResults("No", "GetUserID")
        ' Requests named GetUserID and GetExeVersion are sent, followed by one with Yes and no
        ' name. ProcessDFMResults dispatches on the same argument strings.
        WF_DFMResults("", "GetExeVersion")
        WF_DFMResults("Yes", "")

        ' When AutomaticallyGetAnInstantQuote is already set, the quote is requested as soon as
        ' the status, buttons, file name and version are in place.
        If AutomaticallyGetAnInstantQuote Then
            GetANewQuote()
        End If
    End Sub
    ''' <summary>
    ''' Handles replies by event argument. The argument may carry extra comma-separated parts and
    ''' only the first is used, so "GetUserID, 3" is handled as GetUserID.
    ''' </summary>
    Public Overrides Sub ProcessDFMResults(ByVal Status As String, _
                                           ByVal DoDFM_EventArgument As String, _
                                           ByVal strReturnedFromVMEZQ As String)
        Dim strTheDoDFM_EventArgument As String = ""
        If DoDFM_EventArgument.IndexOf(","c) <> -1 Then
            Dim astrNextParts() As String
            astrNextParts = DoDFM_EventArgument.Split(","c)
            strTheDoDFM_EventArgument = astrNextParts(0).Trim
        Else
            strTheDoDFM_EventArgument = DoDFM_EventArgument
        End If
        ' Each case refreshes cstrDFMResults from the reply text before reading it.
        Select Case strTheDoDFM_EventArgument
            Case "GetUserID"
                ' Reset to TBD first, so a failed read never leaves the ID from an earlier reply.
                strVMEZUserID = "TBD"
                If cstrDFMResults.Count <> 0 Then cstrDFMResults.Clear()
                ' The reply is read as a results file, and the old list is replaced rather than
                ' merged.
                cstrDFMResults = Me.ReadDFMResultsFile(strReturnedFromVMEZQ)
                ' At least two lines are needed because the ID is on the second line. A one-line
                ' reply counts as having no ID.
                If cstrDFMResults.Count > 1 Then
                    'field 0 is the DFM version info.
                    'field 1 is the User ID.
                    strVMEZUserID = cstrDFMResults.Item(1).Trim
                    ' ??? marks a missing or invalid ID. The user is warned, but the value is kept
                    ' and later written into the report.
                    If strVMEZUserID = "???" Then
                        MessageBox.Show(
                            "Your copy of EZPCBQuote does not contain a " & _
                            "valid User ID.  You will need a valid User " & _
                            "ID before you can request a Quote.  Please " & _
                            "contact TeldeVan and request a valid User ID.", _
                            "Invalid User ID or User ID Not Installed", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
                    End If
                Else
                    ' Without an ID, one editor name gets a fixed placeholder ID. Any other editor
                    ' gets an error box, and the ID stays TBD.
                    Select Case EditorName
                        Case "ViewMate"
                            strVMEZUserID = "ViewMate User"
                        Case Else
                            MessageBox.Show(
                                "Could not retrieve " & _
                                EditorName & " User ID", _
                                "Error retrieving " & _
                                EditorName & " User ID", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)
                    End Select
                End If
            Case "GetExeVersion"
                If cstrDFMResults.Count <> 0 Then cstrDFMResults.Clear()
                cstrDFMResults = Me.ReadDFMResultsFile(strReturnedFromVMEZQ)
                If cstrDFMResults.Count <> 0 Then
                    ' Keeps the text before the first comma of the first line. A line with no
                    ' comma is kept whole.
                    Dim s() As String = cstrDFMResults.Item(0).Trim.Split(","c)
                    strVMEZVersionNumber = s(0).Trim
                End If
            ' A recognized argument that needs no handling here.
            Case "SaveBinFile"
            ' Any other argument raises a programmer alert and changes no state.
            Case Else
                MessageBox.Show(
                    "Additional cases need to be handled " & _
                    "in CMST_Request_Quote; ProcessDFMResults;", _
                    "Alert to programmer!", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
        End Select
    End Sub
    ''' <summary>
    ''' Rebuilds the four status lists from the children of the Run_DFM_Review node in the report
    ''' named by XMZFormName. Each child is one rule whose Name child must come before its Status
    ''' child, because the pair is stored only when Status is reached. A rule with no Status adds
    ''' nothing.
    ''' </summary>
    Private Sub CreateRulesWithStatusCollections()
        'This is where Smart DFM reads the DFM messages
        '  that were saved in the dfm report file.
        'This means the relationship between the name
        '  of a rule and its status is hardcoded to
        '  be the xml node name followed by an
        '  xml node status.  
        If cstrDFMRuleNameAndStatus.Count <> 0 Then _
            cstrDFMRuleNameAndStatus.Clear()
        ' The report is loaded fresh on each call, so edits saved since the last check are picked
        ' up.
        Dim xmlDoc_ActiveDFMReport As New XmlDocument
        xmlDoc_ActiveDFMReport = _
            GetXMLDocument(XMZFormName)
        ' GetXMLNode takes a comma-separated path of element names, here DFMRules and then
        ' Run_DFM_Review.
        Dim xmlNode_ActiveDFMReport As XmlNode = _
            XMLReportFile.GetXMLNode(xmlDoc_ActiveDFMReport, _
                                "DFMRules, Run_DFM_Review")
        For Each nodeAnXML_DFMRule As XmlNode In _
            xmlNode_ActiveDFMReport.ChildNodes
            'This loop has records for each of the
            'rules shortcircuit or Smart DFM executed.
            ' nodeAnXML_DFMRule may be a rule on the
            '  Standard or Advanced tab.
            For Each nodeMessage As XmlNode In _
                nodeAnXML_DFMRule.ChildNodes
                'This loop has all the child nodes of
                '  one message.  One of those child nodes
                '  is "Status".
                Select Case nodeMessage.Name
                    ' Name starts a new pair and overwrites whatever the accumulator held from the
                    ' previous rule.
                    Case "Name"
                        strDFMRuleNameAndStatus = _
                            nodeMessage.InnerText
                    ' Status completes the pair and commits it. A second Status in the same rule
                    ' would add a second pair with the status appended again.
                    Case "Status"
                        strDFMRuleNameAndStatus &= _
                            ", " & nodeMessage.InnerText
                        'Add rule name and the status to the 
                        '  collection cstrDFMRuleNameAndStatus.
                        cstrDFMRuleNameAndStatus.Add( _
                            strDFMRuleNameAndStatus)
                End Select
            Next
        Next
        'Create 4 collections which contain
        'the rules and the status associated
        'with each of those rules.
        If cstrRulesWithStatus_OK.Count <> 0 Then _
            cstrRulesWithStatus_OK.Clear()
        ' All four lists are cleared before sorting, so results never mix with an earlier check.
        If cstrRulesWithStatus_Question.Count <> 0 Then _
            cstrRulesWithStatus_Question.Clear()
        If cstrRulesWithStatus_Warning.Count <> 0 Then _
            cstrRulesWithStatus_Warning.Clear()
        If cstrRulesWithStatus_Error.Count <> 0 Then _
            cstrRulesWithStatus_Error.Clear()
        For Each strNext In cstrDFMRuleNameAndStatus
            ' Splits each pair at the comma, so "Minimum_Trace_Width, Warning" gives the name
            ' Minimum_Trace_Width and the status Warning.
            astrNextParts = strNext.Split(","c)
            strRuleName = astrNextParts(0).Trim
            strRuleStatus = astrNextParts(1).Trim
            ' Status matching is exact and case-sensitive, so "error" would reach the alert below.
            Select Case strRuleStatus
                Case "OK"
                    cstrRulesWithStatus_OK.Add(strRuleName)
                Case "Question"
                    cstrRulesWithStatus_Question.Add(strRuleName)
                Case "Warning"
                    cstrRulesWithStatus_Warning.Add(strRuleName)
                Case "Error"
                    cstrRulesWithStatus_Error.Add(strRuleName)
                ' An unknown status shows an alert and leaves that rule out of all four lists, so
                ' it cannot affect the worst-status result.
                Case Else
                    MessageBox.Show(
                        "Additional cases need to be handled " & _
                        "in SCQT_Review_DFM_Results; " & _
                        "LoadDFMControlFromDFMReport;", _
                        "Alert to programmer!", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
            End Select
        Next
    End Sub
    ''' <summary>
    ''' Checks the lists from most to least severe and returns at the first one that is not empty.
    ''' With no rules, or with only unknown statuses, the result is OK. The result is also stored in
    ''' strWorstCaseStatus.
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
        ' This branch only repeats the OK default that is already set.
        If cstrRulesWithStatus_OK.Count <> 0 Then
            strWorstCaseStatus = "OK"
        End If
        Return strWorstCaseStatus
    End Function
    ''' <summary>
    ''' Empties the report's Request_Quote rule node and refills it: JobName and Revision empty, the
    ''' user ID from the GetUserID reply, and QuoteNumber set to TBD. It then asks for the whole
    ''' report to be saved.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)
        'Reset the "Request Quote" rule in the DFM report.
        Dim xmlDoc_ActiveDFMReport As New XmlDocument
        xmlDoc_ActiveDFMReport = _
            GetXMLDocument(XMZFormName)
        Dim xmlNode_ActiveDFMReport As XmlNode = _
            XMLReportFile.GetXMLNode(xmlDoc_ActiveDFMReport, _
                    "DFMRules, Request_Quote")

        ' A result equal to DocumentElement means the path was not found. The report is then left
        ' unchanged and is not saved.
        If xmlNode_ActiveDFMReport Is xmlDoc_ActiveDFMReport.DocumentElement Then
            Exit Sub
        End If

        ' RemoveAll drops attributes as well as children. The node is rebuilt from scratch, so
        ' repeated calls do not pile up duplicate children.
        If xmlNode_ActiveDFMReport.HasChildNodes = True Then
            xmlNode_ActiveDFMReport.RemoveAll()
        End If

        'Add child nodes to xmlNode_ActiveDFMReport.
        Dim xmlElement_DOSChild As XmlElement = _
            xmlDoc_ActiveDFMReport.CreateElement("JobName")
        xmlElement_DOSChild.InnerText = ""
        xmlNode_ActiveDFMReport.AppendChild(xmlElement_DOSChild)

        xmlElement_DOSChild = _
            xmlDoc_ActiveDFMReport.CreateElement("Revision")
        xmlElement_DOSChild.InnerText = ""
        xmlNode_ActiveDFMReport.AppendChild(xmlElement_DOSChild)

        xmlElement_DOSChild = _
            xmlDoc_ActiveDFMReport.CreateElement("EZPCBQuoteUserID")
        ' The user ID is whatever the last GetUserID reply left, which may be TBD or ???.
        xmlElement_DOSChild.InnerText = strVMEZUserID
        xmlNode_ActiveDFMReport.AppendChild(xmlElement_DOSChild)

        xmlElement_DOSChild = _
            xmlDoc_ActiveDFMReport.CreateElement("QuoteNumber")
        ' QuoteNumber is a placeholder text, not a real number.
        xmlElement_DOSChild.InnerText = "TBD"
        xmlNode_ActiveDFMReport.AppendChild(xmlElement_DOSChild)

        ' The save request packs the target file name and the full document text into one value,
        ' separated by a pipe character.
        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & _
                          xmlDoc_ActiveDFMReport.InnerXml)
    End Sub
    ''' <summary>
    ''' The order matters: the skeleton must be saved before the populate pass reads it back by file
    ''' name.
    ''' </summary>
    Private Sub CreateQuoteParametersFile()
        InitializeQuoteParametersXMLFile()
        PopulateQuoteParametersXMLFile()
    End Sub
    Private Sub InitializeQuoteParametersXMLFile()
        Dim xmlDoc_QuoteParameters As New XmlDocument
        ' Builds the skeleton in memory: an XML declaration, a QuoteParameters root, one empty
        ' element per parameter and, under each, empty elements for its child names.
        Dim xmlDeclaration As XmlDeclaration = _
            xmlDoc_QuoteParameters.CreateXmlDeclaration("1.0", "UTF-8", "yes")
        xmlDoc_QuoteParameters.AppendChild(xmlDeclaration)

        Dim xmlElement_QuoteParameters As XmlElement = _
            xmlDoc_QuoteParameters.CreateElement("QuoteParameters")

        ' The list is rebuilt on every call. Its order sets both the order of elements in the file
        ' and the order of the populate pass.
        If cstrQuoteParameters.Count <> 0 Then cstrQuoteParameters.Clear()
        cstrQuoteParameters.Add("CultureInfo")
        cstrQuoteParameters.Add("PCBSource")
        cstrQuoteParameters.Add("QuoteWindowWidth")
        cstrQuoteParameters.Add("PCBVendorName")
        cstrQuoteParameters.Add("DFMRuleSetName")
        cstrQuoteParameters.Add("EZPCBQuoteVersionNumber")
        cstrQuoteParameters.Add("VMEZVersionNumber")
        cstrQuoteParameters.Add("JobNumber")
        cstrQuoteParameters.Add("DFMStatus")
        cstrQuoteParameters.Add("GeneralPCBInfo")
        cstrQuoteParameters.Add("MinimumTraceWidth")
        cstrQuoteParameters.Add("MinimumSpacing")
        cstrQuoteParameters.Add("PlatedDrills")
        cstrQuoteParameters.Add("NonPlatedDrills")
        cstrQuoteParameters.Add("BoardOutlineRouts")
        cstrQuoteParameters.Add("NonPlatedInternalRouts")
        cstrQuoteParameters.Add("PlatedInternalRouts")
        cstrQuoteParameters.Add("ElectricalTestPoints")

        For Each strNext In cstrQuoteParameters
            'Create xml element for strNext, add to xmlElement_QuoteParameters.
            Dim xmlElement_ParentNode As XmlElement = _
                xmlDoc_QuoteParameters.CreateElement(strNext)
            xmlElement_ParentNode.InnerText = ""

            ' Scalar parameters get an empty list from GetQuoteParameterChildNodes, so they have
            ' no child elements.
            Dim cstrQuoteParameterChildNodes As New Collection(Of String)
            cstrQuoteParameterChildNodes = _
                GetQuoteParameterChildNodes(strNext)

            'Create xml elements for each child node, add each child node
            '  to xmlElement_ParentNode.
            For Each strNext2 In cstrQuoteParameterChildNodes
                Dim xmlElement_ChildNode As XmlElement = _
                    xmlDoc_QuoteParameters.CreateElement(strNext2)
                xmlElement_ChildNode.InnerText = ""
                xmlElement_ParentNode.AppendChild(xmlElement_ChildNode)
            Next

            'Add node to QuoteParameters.
            xmlElement_QuoteParameters.AppendChild(xmlElement_ParentNode)

        Next

        'Add xmlElement_QuoteParameters to empty xmlDoc_QuoteParameters.
        xmlDoc_QuoteParameters.AppendChild(xmlElement_QuoteParameters)

        'Save empty QuoteParameters XMLDoc to file.
        SetEZPCBQuoteProperty("SaveXMZFile", _
                              strQuoteParametersFileName & "|" & _
                              xmlDoc_QuoteParameters.InnerXml)

    End Sub
    ''' <summary>
    ''' Reads the saved skeleton and the DFM report back through GetXMLString, which leaves the text
    ''' in m_XMLString, then fills each parameter and saves the file again. A missing top-level
    ''' node, or a missing trace-width or spacing source, stops the method before the final save.
    ''' </summary>
    Private Sub PopulateQuoteParametersXMLFile()
        'Load QuoteParameters.xmz, stores it in
        '  XMLString, add as XML file to XMLDoc.
        Dim xmlDoc_QuoteParameters As New XmlDocument
        Try
            ' m_XMLString is read right after each GetXMLString request, so every request has to
            ' stay directly paired with its LoadXml call.
            SetEZPCBQuoteProperty("GetXMLString", strQuoteParametersFileName)
            xmlDoc_QuoteParameters.LoadXml(m_XMLString)
        Catch ex As System.Xml.XmlException
            ' A parse error is shown to the user and the method carries on with the next step.
            MessageBox.Show(ex.Message)
        End Try

        'Load XMZFormName, which is DFM report the user will
        '  send to PCBQuoteManager server when they Request a Quote.
        SetEZPCBQuoteProperty("GetXMLString", XMZFormName)
        ' This document is the source for the trace-width, spacing, drill and rout parameters
        ' below.
        Dim xmlDoc_DFMResults As New XmlDocument
        Try
            xmlDoc_DFMResults.LoadXml(m_XMLString)
        Catch ex As System.Exception
            MessageBox.Show(ex.Message)
        End Try

        'Loop through the strQuoteParameters collection.
        For Each strNext In cstrQuoteParameters
            'strNext must be a node name found in
            '  QuoteParameters.  Get the xmlNode for
            '  the parameter being populated.
            Dim xmlNode_DFMResults As XmlNode = _
                XMLReportFile.GetXMLNode(xmlDoc_QuoteParameters, strNext)

            'The node for this parameter was not found.
            If xmlNode_DFMResults Is xmlDoc_QuoteParameters.DocumentElement Then
                ' Every name in cstrQuoteParameters must exist in the skeleton. If one is missing,
                ' the user is told and nothing more is filled or saved.
                MessageBox.Show("Could not find XML node called: " & strNext, _
                                "XML Node not found.", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)
                Exit Sub
            End If

            'Populate the child node of the PCB rule 
            '  found in the DFM Results file.
            Select Case strNext
                ' Scalar nodes are cleared and then set from the control's state or from fields
                ' computed by PerformCheck and ProcessDFMResults.
                Case "CultureInfo"
                    xmlNode_DFMResults.InnerText = ""
                    xmlNode_DFMResults.InnerText = _
                        m_DFMRuleSetCulture.Name
                Case "PCBSource"
                    xmlNode_DFMResults.InnerText = ""
                    ' Four known vendor names map to a fixed source label. Any other vendor name
                    ' is used as the source text itself.
                    Select Case VendorName
                        Case "BralaRel GmbH"
                            xmlNode_DFMResults.InnerText = "Germany"
                        Case "RalneRio"
                            xmlNode_DFMResults.InnerText = "China"
                        Case "Advanced Circuits"
                            xmlNode_DFMResults.InnerText = "US"
                        Case "RB Design"
                            xmlNode_DFMResults.InnerText = "USQuickTurn"
                        Case Else
                            xmlNode_DFMResults.InnerText = VendorName
                    End Select
                Case "QuoteWindowWidth"
                    xmlNode_DFMResults.InnerText = ""
                    xmlNode_DFMResults.InnerText = _
                        strQuoteWindowWidth
                Case "PCBVendorName"
                    xmlNode_DFMResults.InnerText = ""
                    xmlNode_DFMResults.InnerText = VendorName
                Case "DFMRuleSetName"
                    xmlNode_DFMResults.InnerText = ""
                    xmlNode_DFMResults.InnerText = RuleSetName
                Case "EZPCBQuoteVersionNumber"
                    xmlNode_DFMResults.InnerText = ""
                    'Should look something like 1.22.0.1
                    xmlNode_DFMResults.InnerText = strEZPCBQuoteVersionNumber
                Case "VMEZVersionNumber"
                    xmlNode_DFMResults.InnerText = ""
                    xmlNode_DFMResults.InnerText = strVMEZVersionNumber
                Case "DFMStatus"
                    xmlNode_DFMResults.InnerText = ""
                    ' Holds the worst status from the last check.
                    xmlNode_DFMResults.InnerText = strWorstCaseStatus
                Case "JobNumber"
                    xmlNode_DFMResults.InnerText = ""
                    ' Filled from the JobNumber property at the time this pass runs.
                    xmlNode_DFMResults.InnerText = JobNumber
                Case "GeneralPCBInfo"
                    'we need to create a collection of children
                    '  of GeneralPCBInfo.
                    Dim cstrGeneralPCBInfo As New Collection(Of String)
                    ' Each child is looked up by a two-part path such as "GeneralPCBInfo,
                    ' BoardWidth". A child that is not found is skipped.
                    cstrGeneralPCBInfo = GetQuoteParameterChildNodes(strNext)

                    'For each of these children, get the xmlNode for
                    '  for the rule being tested.
                    For Each strNext2 In cstrGeneralPCBInfo
                        Dim xmlNode_Source As XmlNode = _
                            XMLReportFile.GetXMLNode(xmlDoc_QuoteParameters, _
                                                     strNext & ", " & strNext2)

                        If xmlNode_Source Is xmlDoc_QuoteParameters.DocumentElement Then
                            Continue For
                        End If

                        'Populate the child node of GeneralPCBInfo.
                        Select Case xmlNode_Source.Name
                            Case "NumberOfBoardLayers"
                                xmlNode_Source.InnerText = ""
                                xmlNode_Source.InnerText = _
                                    Me.GetNumberOfBoardLayers.ToString
                            Case "BoardWidth"
                                xmlNode_Source.InnerText = ""
                                ' The board query returns a value and a unit separated by a space,
                                ' so "4.5 in" becomes 4.5 here, with "in" kept for
                                ' BoardSize_Units.
                                xmlNode_Source.InnerText = _
                                    Me.GetBoardWidth()
                                Dim astrWith_Units() As String = _
                                    xmlNode_Source.InnerText.Split(" "c)
                                xmlNode_Source.InnerText = astrWith_Units(0).Trim
                                strBoardSize_Units = astrWith_Units(1).Trim
                            Case "BoardHeight"
                                xmlNode_Source.InnerText = ""
                                xmlNode_Source.InnerText = _
                                    Me.GetBoardHeight()
                                ' Height keeps only the number. The units node uses the unit taken
                                ' from the width.
                                Dim astrWith_Units() As String = _
                                    xmlNode_Source.InnerText.Split(" "c)
                                xmlNode_Source.InnerText = astrWith_Units(0).Trim
                            Case "BoardArea"
                                xmlNode_Source.InnerText = ""
                                ' Area is written exactly as returned, with no unit split.
                                xmlNode_Source.InnerText = _
                                    Me.GetBoardArea()
                            Case "BoardSize_Units"
                                xmlNode_Source.InnerText = ""
                                xmlNode_Source.InnerText = _
                                    strBoardSize_Units
                            Case "SurfaceFinish"
                                xmlNode_Source.InnerText = ""
                                xmlNode_Source.InnerText = _
                                    Me.GetSurfaceFinish()
                            Case "BoardThickness"
                                xmlNode_Source.InnerText = ""
                                ' Thickness is split the same way, so "1.6 mm" gives 1.6 and the
                                ' unit mm for BoardThickness_Units.
                                xmlNode_Source.InnerText = _
                                    Me.GetBoardThickness()
                                Dim astrWith_Units() As String = _
                                    xmlNode_Source.InnerText.Split(" "c)
                                xmlNode_Source.InnerText = astrWith_Units(0).Trim
                                strBoardThickness_Units = astrWith_Units(1).Trim
                            Case "BoardThickness_Units"
                                xmlNode_Source.InnerText = ""
                                xmlNode_Source.InnerText = _
                                    strBoardThickness_Units
                            Case "CopperThicknessInner"
                                xmlNode_Source.InnerText = ""
                                ' The copper weight holds either one value for all layers or
                                ' several layer entries separated by pipes.
                                xmlNode_Source.InnerText = _
                                    Me.GetCopperWeight()
                                If xmlNode_Source.InnerText.Contains("|") = True Then
                                    'Could be an asymmetric rule, or not.
                                    Dim astrLayers() As String = _
                                        xmlNode_Source.InnerText.Split("|"c)
                                    ' For "Inner 1 oz|Outer 2 oz" each entry splits on spaces into
                                    ' a layer label, a value and a unit, so Inner gives 1 with
                                    ' unit oz. Without an Inner entry, the node keeps the unsplit
                                    ' text.
                                    For i As Integer = 0 To astrLayers.GetUpperBound(0)
                                        Dim astrLayerParts() As String = _
                                            astrLayers(i).Trim.Split(" "c)
                                        If astrLayerParts(0).Trim = "Inner" Then
                                            xmlNode_Source.InnerText = astrLayerParts(1).Trim
                                            strCopperThickness_Units = astrLayerParts(2).Trim
                                            Exit For
                                        End If
                                    Next
                                Else
                                    'Assume it is a symmetric rule and use it.
                                    Dim astrWith_Units() As String = xmlNode_Source.InnerText.Split(" "c)
                                    xmlNode_Source.InnerText = astrWith_Units(0).Trim
                                    strCopperThickness_Units = astrWith_Units(1).Trim
                                End If
                            Case "CopperThicknessOuter"
                                xmlNode_Source.InnerText = ""
                                ' The outer value comes from the same copper text. In the
                                ' per-layer case only the value is taken, so CopperThickness_Units
                                ' keeps whatever unit the inner pass set.
                                xmlNode_Source.InnerText = _
                                    Me.GetCopperWeight()
                                If xmlNode_Source.InnerText.Contains("|") = True Then
                                    'Could be an asymmetric rule, or not.
                                    Dim astrLayers() As String = _
                                        xmlNode_Source.InnerText.Split("|"c)
                                    For i2 As Integer = 0 To astrLayers.GetUpperBound(0)
                                        Dim astrLayerParts() As String = _
                                            astrLayers(i2).Trim.Split(" "c)
                                        If astrLayerParts(0).Trim = "Outer" Then
                                            xmlNode_Source.InnerText = astrLayerParts(1).Trim
                                            Exit For
                                        End If
                                    Next
                                Else
                                    'Assume it is a symmetric rule and use it.
                                    Dim astrWith_Units() As String = xmlNode_Source.InnerText.Split(" "c)
                                    xmlNode_Source.InnerText = astrWith_Units(0).Trim
                                    strCopperThickness_Units = astrWith_Units(1).Trim
                                End If
                            ' Filled after both copper nodes because of the child order, so it
                            ' holds the last unit they set.
                            Case "CopperThickness_Units"
                                xmlNode_Source.InnerText = ""
                                xmlNode_Source.InnerText = _
                                    strCopperThickness_Units
                            Case "SilkScreenColorTop"
                                xmlNode_Source.InnerText = ""
                                ' Colour and mask queries take the side, Top or Bottom, as their
                                ' argument.
                                xmlNode_Source.InnerText = _
                                    Me.GetSilkScreenColor("Top")
                            Case "SilkScreenColorBottom"
                                xmlNode_Source.InnerText = ""
                                xmlNode_Source.InnerText = _
                                    Me.GetSilkScreenColor("Bottom")
                            Case "SolderMaskTop"
                                xmlNode_Source.InnerText = ""
                                xmlNode_Source.InnerText = _
                                    Me.GetSolderMask("Top")
                            Case "SolderMaskBottom"
                                xmlNode_Source.InnerText = ""
                                xmlNode_Source.InnerText = _
                                    Me.GetSolderMask("Bottom")
                            ' A child name with no case here shows an alert and is left empty.
                            Case Else
                                MessageBox.Show(
                                    "Additional cases need to be handled " & _
                                    "in CMST_Review_DFM_Results; " & _
                                    "PopulateQuoteParametersXMLFile;", _
                                    "Alert to programmer!", _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Error)
                        End Select
                    Next
                Case "MinimumTraceWidth"
                    'For each of these children, get the xmlNode for
                    '  for the rule being tested.
                    Dim cstrMinimumTraceWidth As New Collection(Of String)
                    ' Each cost level is copied whole from the report node of the same name, so
                    ' HighestCost receives the inner XML of DFMRules, Minimum_Trace_Width,
                    ' HighestCost.
                    cstrMinimumTraceWidth = GetQuoteParameterChildNodes(strNext)
                    For Each strNext2 In cstrMinimumTraceWidth
                        Dim xmlNode_Source As XmlNode = _
                            XMLReportFile.GetXMLNode(xmlDoc_QuoteParameters, _
                                                     strNext & ", " & strNext2)

                        If xmlNode_Source Is xmlDoc_QuoteParameters.DocumentElement Then
                            Continue For
                        End If

                        'Populate the child node of MinimumTraceWidth.
                        Select Case xmlNode_Source.Name
                            Case "HighestCost"
                                'If it has children delete them.
                                If xmlNode_Source.HasChildNodes = True Then
                                    ' RemoveAll also clears attributes before the copied inner XML
                                    ' is put in place.
                                    xmlNode_Source.RemoveAll()
                                End If
                                Dim xmlNode_SourceChildNode = _
                                    XMLReportFile.GetXMLNode(xmlDoc_DFMResults, _
                                                             "DFMRules, " & _
                                                             "Minimum_Trace_Width, " & _
                                                             xmlNode_Source.Name)

                                ' A missing source level is fatal. The method exits at once, and
                                ' the parameters file on disk keeps the empty skeleton.
                                If xmlNode_SourceChildNode IsNot _
                                        xmlDoc_DFMResults.DocumentElement Then
                                    xmlNode_Source.InnerXml = xmlNode_SourceChildNode.InnerXml
                                Else
                                    MessageBox.Show(
                                        "Could not retrieve " & _
                                        "the xml_MTWRequirement_HC node.  " & vbCrLf & vbCrLf & _
                                        "This is a fatal error.  Please contact " & _
                                        "TeldeVan Technical Support.", _
                                        "Node Not Found", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Error)
                                    Exit Sub
                                End If
                            ' Same copy as HighestCost, for the medium level.
                            Case "MediumCost"
                                If xmlNode_Source.HasChildNodes = True Then
                                    xmlNode_Source.RemoveAll()
                                End If
                                Dim xmlNode_SourceChildNode = _
                                    XMLReportFile.GetXMLNode(xmlDoc_DFMResults, _
                                                             "DFMRules, " & _
                                                             "Minimum_Trace_Width, " & _
                                                             xmlNode_Source.Name)

                                If xmlNode_SourceChildNode IsNot _
                                        xmlDoc_DFMResults.DocumentElement Then
                                    xmlNode_Source.InnerXml = xmlNode_SourceChildNode.InnerXml
                                Else
                                    MessageBox.Show(
                                        "Could not retrieve " & _
                                        "the xml_MTWRequirement_MC node.  " & vbCrLf & vbCrLf & _
                                        "This is a fatal error.  Please contact " & _
                                        "TeldeVan Technical Support.", _
                                        "Node Not Found", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Error)
                                    Exit Sub
                                End If
                            ' Same copy, for the lowest level.
                            Case "LowestCost"
                                If xmlNode_Source.HasChildNodes = True Then
                                    xmlNode_Source.RemoveAll()
                                End If
                                Dim xmlNode_SourceChildNode = _
                                    XMLReportFile.GetXMLNode(xmlDoc_DFMResults, _
                                                             "DFMRules, " & _
                                                             "Minimum_Trace_Width, " & _
                                                             xmlNode_Source.Name)

                                If xmlNode_SourceChildNode IsNot _
                                        xmlDoc_DFMResults.DocumentElement Then
                                    xmlNode_Source.InnerXml = xmlNode_SourceChildNode.InnerXml
                                Else
                                    MessageBox.Show(
                                        "Could not retrieve " & _
                                        "the xml_MTWRequirement_LC node.  " & vbCrLf & vbCrLf & _
                                        "This is a fatal error.  Please contact " & _
                                        "TeldeVan Technical Support.", _
                                        "Node Not Found", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Error)
                                    Exit Sub
                                End If
                        End Select
                    Next
                Case "MinimumSpacing"
                    'For each of these children, get the xmlNode for
                    '  for the rule being tested.
                    Dim cstrMinimumSpacing As New Collection(Of String)
                    ' Mirrors the trace-width block but copies from the report's Minimum_Spacing
                    ' rule, with the same exit-without-saving when a level is missing.
                    cstrMinimumSpacing = GetQuoteParameterChildNodes(strNext)
                    For Each strNext2 In cstrMinimumSpacing
                        Dim xmlNode_Source As XmlNode = _
                            XMLReportFile.GetXMLNode(xmlDoc_QuoteParameters, _
                                                     strNext & ", " & strNext2)

                        If xmlNode_Source Is xmlDoc_QuoteParameters.DocumentElement Then
                            Continue For
                        End If

                        'Populate the child node of MinimumSpacing.
                        Select Case xmlNode_Source.Name
                            Case "HighestCost"
                                'If it has children delete them.
                                If xmlNode_Source.HasChildNodes = True Then
                                    xmlNode_Source.RemoveAll()
                                End If
                                Dim xmlNode_SourceChildNode = _
                                    XMLReportFile.GetXMLNode(xmlDoc_DFMResults, _
                                                             "DFMRules, " & _
                                                             "Minimum_Spacing, " & _
                                                             xmlNode_Source.Name)

                                If xmlNode_SourceChildNode IsNot _
                                        xmlDoc_DFMResults.DocumentElement Then
                                    xmlNode_Source.InnerXml = xmlNode_SourceChildNode.InnerXml
                                Else
                                    MessageBox.Show(
                                        "Could not retrieve " & _
                                        "the xml_MSRequirement_HC node.  " & vbCrLf & vbCrLf & _
                                        "This is a fatal error.  Please contact " & _
                                        "TeldeVan Technical Support.", _
                                        "Node Not Found", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Error)
                                    Exit Sub
                                End If
                            Case "MediumCost"
                                If xmlNode_Source.HasChildNodes = True Then
                                    xmlNode_Source.RemoveAll()
                                End If
                                Dim xmlNode_SourceChildNode = _
                                    XMLReportFile.GetXMLNode(xmlDoc_DFMResults, _
                                                             "DFMRules, " & _
                                                             "Minimum_Spacing, " & _
                                                             xmlNode_Source.Name)
                                If xmlNode_SourceChildNode IsNot _
                                        xmlDoc_DFMResults.DocumentElement Then
                                    xmlNode_Source.InnerXml = xmlNode_SourceChildNode.InnerXml
                                Else
                                    MessageBox.Show(
                                        "Could not retrieve " & _
                                        "the xml_MSRequirement_MC node.  " & vbCrLf & vbCrLf & _
                                        "This is a fatal error.  Please contact " & _
                                        "TeldeVan Technical Support.", _
                                        "Node Not Found", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Error)
                                    Exit Sub
                                End If
                            Case "LowestCost"
                                If xmlNode_Source.HasChildNodes = True Then
                                    xmlNode_Source.RemoveAll()
                                End If
                                Dim xmlNode_SourceChildNode = _
                                    XMLReportFile.GetXMLNode(xmlDoc_DFMResults, _
                                                             "DFMRules, " & _
                                                             "Minimum_Spacing, " & _
                                                             xmlNode_Source.Name)

                                If xmlNode_SourceChildNode IsNot _
                                        xmlDoc_DFMResults.DocumentElement Then
                                    xmlNode_Source.InnerXml = xmlNode_SourceChildNode.InnerXml
                                Else
                                    MessageBox.Show(
                                        "Could not retrieve " & _
                                        "the xml_MSRequirement_LC node.  " & vbCrLf & vbCrLf & _
                                        "This is a fatal error.  Please contact " & _
                                        "TeldeVan Technical Support.", _
                                        "Node Not Found", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Error)
                                    Exit Sub
                                End If
                        End Select
                    Next
                ' Drill and rout parameters are not filled child by child. The whole node is
                ' replaced by the inner XML of one report node, under Only_Preset_Sizes for drills
                ' and Format_Rout_Data for routs. If that report node is missing, the parameter is
                ' left empty and the loop carries on.
                Case "PlatedDrills"
                    Dim xmlNode_ThisStandardDFMSpecFromQuoteParameters = _
                        XMLReportFile.GetXMLNode(xmlDoc_QuoteParameters, strNext)
                    If xmlNode_ThisStandardDFMSpecFromQuoteParameters IsNot _
                            xmlDoc_QuoteParameters.DocumentElement Then
                        If xmlNode_ThisStandardDFMSpecFromQuoteParameters.HasChildNodes = True Then
                            xmlNode_ThisStandardDFMSpecFromQuoteParameters.RemoveAll()
                        End If
                        Dim xmlNode_SourceChildNode = _
                            XMLReportFile.GetXMLNode(xmlDoc_DFMResults, _
                                                     "DFMRules, " & _
                                                     "Only_Preset_Sizes, " & _
                                                     "PlatedDrills")
                        If xmlNode_SourceChildNode IsNot _
                                xmlDoc_DFMResults.DocumentElement Then
                            xmlNode_ThisStandardDFMSpecFromQuoteParameters.InnerXml = xmlNode_SourceChildNode.InnerXml
                        End If
                    End If
                ' Same copy, from the NonPlatedDrills node under Only_Preset_Sizes.
                Case "NonPlatedDrills"
                    Dim xmlNode_ThisStandardDFMSpecFromQuoteParameters = _
                        XMLReportFile.GetXMLNode(xmlDoc_QuoteParameters, strNext)
                    If xmlNode_ThisStandardDFMSpecFromQuoteParameters IsNot _
                            xmlDoc_QuoteParameters.DocumentElement Then
                        If xmlNode_ThisStandardDFMSpecFromQuoteParameters.HasChildNodes = True Then
                            xmlNode_ThisStandardDFMSpecFromQuoteParameters.RemoveAll()
                        End If
                        Dim xmlNode_SourceChildNode = _
                            XMLReportFile.GetXMLNode(xmlDoc_DFMResults, _
                                                     "DFMRules, " & _
                                                     "Only_Preset_Sizes, " & _
                                                     "NonPlatedDrills")
                        If xmlNode_SourceChildNode IsNot _
                                xmlDoc_DFMResults.DocumentElement Then
                            xmlNode_ThisStandardDFMSpecFromQuoteParameters.InnerXml = xmlNode_SourceChildNode.InnerXml
                        End If
                    End If
                ' Board outline rout data comes from the Format_Rout_Data rule.
                Case "BoardOutlineRouts"
                    Dim xmlNode_ThisStandardDFMSpecFromQuoteParameters = _
                        XMLReportFile.GetXMLNode(xmlDoc_QuoteParameters, strNext)
                    If xmlNode_ThisStandardDFMSpecFromQuoteParameters IsNot _
                            xmlDoc_QuoteParameters.DocumentElement Then
                        If xmlNode_ThisStandardDFMSpecFromQuoteParameters.HasChildNodes = True Then
                            xmlNode_ThisStandardDFMSpecFromQuoteParameters.RemoveAll()
                        End If
                        Dim xmlNode_SourceChildNode = _
                            XMLReportFile.GetXMLNode(xmlDoc_DFMResults, _
                                                     "DFMRules, " & _
                                                     "Format_Rout_Data, " & _
                                                     "BoardOutlineRouts")
                        If xmlNode_SourceChildNode IsNot _
                                xmlDoc_DFMResults.DocumentElement Then
                            xmlNode_ThisStandardDFMSpecFromQuoteParameters.InnerXml = xmlNode_SourceChildNode.InnerXml
                        End If
                    End If
                ' Non-plated internal routs come from the same Format_Rout_Data rule.
                Case "NonPlatedInternalRouts"
                    Dim xmlNode_ThisStandardDFMSpecFromQuoteParameters = _
                        XMLReportFile.GetXMLNode(xmlDoc_QuoteParameters, strNext)
                    If xmlNode_ThisStandardDFMSpecFromQuoteParameters IsNot _
                            xmlDoc_QuoteParameters.DocumentElement Then
                        If xmlNode_ThisStandardDFMSpecFromQuoteParameters.HasChildNodes = True Then
                            xmlNode_ThisStandardDFMSpecFromQuoteParameters.RemoveAll()
                        End If
                        Dim xmlNode_SourceChildNode = _
                            XMLReportFile.GetXMLNode(xmlDoc_DFMResults, _
                                                     "DFMRules, " & _
                                                     "Format_Rout_Data, " & _
                                                     "NonPlatedInternalRouts")
                        If xmlNode_SourceChildNode IsNot _
                                xmlDoc_DFMResults.DocumentElement Then
                            xmlNode_ThisStandardDFMSpecFromQuoteParameters.InnerXml = xmlNode_SourceChildNode.InnerXml
                        End If
                    End If
                ' Plated internal routs come from the same Format_Rout_Data rule.
                Case "PlatedInternalRouts"
                    Dim xmlNode_ThisStandardDFMSpecFromQuoteParameters = _
                        XMLReportFile.GetXMLNode(xmlDoc_QuoteParameters, strNext)
                    If xmlNode_ThisStandardDFMSpecFromQuoteParameters IsNot _
                            xmlDoc_QuoteParameters.DocumentElement Then
                        If xmlNode_ThisStandardDFMSpecFromQuoteParameters.HasChildNodes = True Then
                            xmlNode_ThisStandardDFMSpecFromQuoteParameters.RemoveAll()
                        End If
                        Dim xmlNode_SourceChildNode = _
                            XMLReportFile.GetXMLNode(xmlDoc_DFMResults, _
                                                     "DFMRules, " & _
                                                     "Format_Rout_Data, " & _
                                                     "PlatedInternalRouts")
                        If xmlNode_SourceChildNode IsNot _
                            xmlDoc_DFMResults.DocumentElement Then
                            xmlNode_ThisStandardDFMSpecFromQuoteParameters.InnerXml = xmlNode_SourceChildNode.InnerXml
                        End If
                    End If
                Case "ElectricalTestPoints"
                    Dim cstrElectricalTestPoints As New Collection(Of String)
                    cstrElectricalTestPoints = GetQuoteParameterChildNodes(strNext)
                    For Each strNext2 In cstrElectricalTestPoints
                        Dim xmlNode_Source As XmlNode = _
                            XMLReportFile.GetXMLNode(xmlDoc_QuoteParameters, _
                                                  strNext & ", " & strNext2)

                        If xmlNode_Source Is xmlDoc_QuoteParameters.DocumentElement Then
                            Continue For
                        End If

                        'Populate the child node of ElectricalTestPoints.
                        Select Case xmlNode_Source.Name
                            ' Test point counts are set to fixed texts, not read from the report.
                            Case "TopCopperQty"
                                xmlNode_Source.InnerText = "553"
                            Case "BottomCopperQty"
                                xmlNode_Source.InnerText = "0"
                        End Select
                    Next
            End Select
        Next

        'Save QuoteParameters.xmz file.
        SetEZPCBQuoteProperty("SaveXMZFile", _
                              strQuoteParametersFileName & "|" & _
                              xmlDoc_QuoteParameters.InnerXml)
    End Sub
    ''' <summary>
    ''' Maps a top-level parameter name to the names of its child elements.
    ''' InitializeQuoteParametersXMLFile uses the list to build the skeleton, and
    ''' PopulateQuoteParametersXMLFile uses it again to find children. A new child name has to be
    ''' added here and handled in the populate pass, or it is left without a value.
    ''' </summary>
    Private Function _
        GetQuoteParameterChildNodes(ByVal strParentNodeName As String) _
            As Collection(Of String)
        ' Starts empty, so scalar and unknown names return no children.
        Dim cstrQuoteParameterChildNodes As New Collection(Of String)
        Select Case strParentNodeName
            Case "CultureInfo", _
                "PCBSource", _
                "QuoteWindowWidth", _
                "PCBVendorName", _
                "DFMRuleSetName", _
                "EZPCBQuoteVersionNumber", _
                "VMEZVersionNumber", _
                "DFMStatus", _
                "JobNumber"
                'These nodes have no child nodes.
            Case "GeneralPCBInfo"
                ' The order matters: BoardWidth, BoardThickness and both copper entries come
                ' before their _Units entries, because filling them sets the unit fields those
                ' entries read.
                cstrQuoteParameterChildNodes.Add("NumberOfBoardLayers")
                cstrQuoteParameterChildNodes.Add("BoardWidth")
                cstrQuoteParameterChildNodes.Add("BoardHeight")
                cstrQuoteParameterChildNodes.Add("BoardArea")
                cstrQuoteParameterChildNodes.Add("BoardSize_Units")
                cstrQuoteParameterChildNodes.Add("SurfaceFinish")
                cstrQuoteParameterChildNodes.Add("BoardThickness")
                cstrQuoteParameterChildNodes.Add("BoardThickness_Units")
                cstrQuoteParameterChildNodes.Add("CopperThicknessInner")
                cstrQuoteParameterChildNodes.Add("CopperThicknessOuter")
                cstrQuoteParameterChildNodes.Add("CopperThickness_Units")
                cstrQuoteParameterChildNodes.Add("SilkScreenColorTop")
                cstrQuoteParameterChildNodes.Add("SilkScreenColorBottom")
                cstrQuoteParameterChildNodes.Add("SolderMaskTop")
                cstrQuoteParameterChildNodes.Add("SolderMaskBottom")
            Case "MinimumTraceWidth"
                ' Trace width and spacing share the same three cost levels, each matched by name
                ' to a report node.
                cstrQuoteParameterChildNodes.Add("HighestCost")
                cstrQuoteParameterChildNodes.Add("MediumCost")
                cstrQuoteParameterChildNodes.Add("LowestCost")
            Case "MinimumSpacing"
                cstrQuoteParameterChildNodes.Add("HighestCost")
                cstrQuoteParameterChildNodes.Add("MediumCost")
                cstrQuoteParameterChildNodes.Add("LowestCost")
            Case "PlatedDrills", _
                "NonPlatedDrills"
                ' Drill and rout children only shape the empty skeleton. The populate pass
                ' replaces these nodes with report content.
                cstrQuoteParameterChildNodes.Add("ToolList")
                cstrQuoteParameterChildNodes.Add("SmallestDrillSize")
                cstrQuoteParameterChildNodes.Add("TotalHoleCount")
            Case "BoardOutlineRouts", _
                "NonPlatedInternalRouts"
                cstrQuoteParameterChildNodes.Add("ToolList")
                cstrQuoteParameterChildNodes.Add("SmallestRoutSize")
                cstrQuoteParameterChildNodes.Add("TotalNumberOfPaths")
                cstrQuoteParameterChildNodes.Add("TotalPathLength")
            Case "PlatedInternalRouts"
                cstrQuoteParameterChildNodes.Add("ToolList")
                cstrQuoteParameterChildNodes.Add("SmallestRoutSize")
                cstrQuoteParameterChildNodes.Add("TotalNumberOfPaths")
                cstrQuoteParameterChildNodes.Add("TotalPathLength")
            Case "ElectricalTestPoints"
                cstrQuoteParameterChildNodes.Add("TopCopperQty")
                cstrQuoteParameterChildNodes.Add("BottomCopperQty")
            ' An unknown name shows an alert and returns no children.
            Case Else
                MessageBox.Show("Additional cases need to be handled " & _
                                "in CMST_Request_Quote; GetQuoteParameterChildNodes;", _
                                "Alert to programmer!", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)
        End Select
        Return cstrQuoteParameterChildNodes
    End Function
    ''' <summary>
    ''' Reacts to the worst status first, then requests a quote only while
    ''' AutomaticallyGetAnInstantQuote is set. The Error and Question actions run even when no quote
    ''' follows, and neither one stops the quote when the flag is set.
    ''' </summary>
    Private Sub GetANewQuote()
        Select Case strWorstCaseStatus
            Case "Error"
                ' With errors, sending the file is enabled and the budgetary-quote-only form is
                ' requested.
                SetEZPCBQuoteProperty("EnableSendMyFileToTeldeVan", "True")
                SetEZPCBQuoteProperty("ShowBudgetaryQuoteOnlyForm", "")
            Case "Question"
                ' Question only shows a message. It does not clear the flag or prevent the quote
                ' below.
                MessageBox.Show(
                    "An unexpected fatal error occurred in Smart DFM." & vbCrLf & vbCrLf & _
                    "Please contact TeldeVan Technical Support.", _
                    "Fatal Error", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
            Case Else

        End Select

        If AutomaticallyGetAnInstantQuote Then
            'GetANewQuote only get the new quote if
            '  AutomaticallyGetAnInstantQuote is true.
            '  Set it to false so the user doesn't automatically
            '  get another quote for any other reason.
            AutomaticallyGetAnInstantQuote = False
            ' One vendor name is routed to its own short path. Every other vendor goes through the
            ' full quote build.
            Select Case VendorName
                Case "BralaRel GmbH"
                    GetAQuoteFromBralaRel()
                Case Else
                    GetAQuote()
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Builds everything the quote window needs, in order: the report's Request_Quote node is
    ''' rewritten and saved, a new job number is requested, the parameters file is built, and the
    ''' quote window is opened on that file.
    ''' </summary>
    Private Sub GetAQuote()
        'Turn off the automatic get-a-quote flag.
        AutomaticallyGetAnInstantQuote = False

        ' Runs before the parameters file is built, and that build reads the report back by its
        ' name.
        UpdateFormReport(XMZFormName)

        'Display RFQ form.
        SetEZPCBQuoteProperty("AssignNewJobNumber", EZPCBQuoteFileName)
        ' The JobNumber parameter is read during this build, after the new job number has been
        ' requested.
        CreateQuoteParametersFile()
        ' DFMStatus is set only after the parameters file is written, and that file's DFMStatus
        ' node holds the worst status from the check.
        DFMStatus = "OK"
        SetEZPCBQuoteProperty("Advance", "False")
        ' The quote window is pointed at the parameters file that was just saved.
        SetEZPCBQuoteProperty("ShowQuoteWindow", strQuoteParametersFileName)

    End Sub

    ''' <summary>
    ''' Skips the report rewrite and the parameters file, and instead sends a GetAQuote request
    ''' through the DFMReviewResults property.
    ''' </summary>
    Private Sub GetAQuoteFromBralaRel()
        DFMStatus = "OK"
        SetEZPCBQuoteProperty("DFMReviewResults", "GetAQuote")
    End Sub
#End Region
End Class
