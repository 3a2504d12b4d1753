' Implements a wizard step that collects a job name, revision and user ID and writes a
' quote-parameters XML file describing the board. It then asks a web service for a job number,
' saves the encoded job file and either uploads it or moves it into a locked-files folder.
' StartDFMStep is the entry point: on first entry it restores fields from the Request_Quote node
' of the form file and wires the buttons, and on every entry PerformCheck rebuilds the
' quote-parameters file. RequestQuote, reached from the Request Quote button, runs form update,
' user-data build, job-number request, master file save and transfer in that order, stopping at
' the first failure. Host task results come back through ProcessDFMResults, and files are read and
' written through SetEZPCBQuoteProperty, with m_XMLString carrying loaded text back.
Imports TeldeVan.Utilities
Imports TeldeVan.Comm.WebComm
Imports TeldeVan.Comm.WebFile

Imports System.ComponentModel
Imports System.IO
Imports System.Globalization
Imports System.Threading.Thread

Imports System.Drawing.Printing
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Xml
Imports System.Xml.XPath

''' <summary>
''' Fields carry state across the whole flow: strQuoteParametersFileName is set in PerformCheck and
''' used by every later step, MyWebUserData is rebuilt on each request, and MyWebJobData with the
''' symmetric key and IV come from the job-number reply and feed the save and transfer steps.
''' </summary>
Public Class PUCM_Request_Quote_2

    ''' <summary>
    ''' Guards the one-time work in StartDFMStep; it is never reset, so the form report is read and
    ''' the handlers attached once per instance of this control.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' Holds the entries returned by ReadDFMResultsFile for the most recent host task; for
    ''' GetUserID the user ID is expected at index 1, the second entry.
    ''' </summary>
    Private cstrDFMResults As New Collections.ObjectModel.Collection(Of String)

    Private MyWebComm As New WebServices
    Private MyWebUserData As WebServices.WebUserData
    Private MyWebJobData As WebServices.WebJobData
    Private MyWebFileTransfer As WebFileTransfer
    ''' <summary>
    ''' Filled from the job-number reply in RetrieveMyWebJobData and passed together with the IV to
    ''' SaveEncodedMasterFile when the job file is saved.
    ''' </summary>
    Private MySymmetricKey As Byte()
    Private MySymmetricIV As Byte()
    ''' <summary>
    ''' Set by TransferFileToWebServer when the job file could not be uploaded or moved, so
    ''' RequestQuote stops.
    ''' </summary>
    Private blnTransferFailed As Boolean = False
    Private encoding As System.Text.Encoding = System.Text.Encoding.UTF8

    ''' <summary>
    ''' Ordered list of the top-level element names of the quote-parameters file, filled by
    ''' InitializeQuoteParametersXMLFile and walked in the same order by
    ''' PopulateQuoteParametersXMLFile, so the two must run in that order.
    ''' </summary>
    Private cstrQuoteParameters As New Collections.ObjectModel.Collection(Of String)
    ''' <summary>
    ''' Set by PerformCheck to QuoteParameters.xmz in the temp directory; it stays empty until
    ''' StartDFMStep has run once, and both the fill step and BuildMyWebUserData read this path.
    ''' </summary>
    Private strQuoteParametersFileName As String = ""


    ''' <summary>
    ''' Called only from StartDFMStep under the first-load guard; calling it a second time would
    ''' attach every handler again and run each click twice.
    ''' </summary>
    Private Sub AddEventHandlers()
        AddHandler btnEmail_Edit.Click, AddressOf btnButton_Click
        AddHandler btnFax_Edit.Click, AddressOf btnButton_Click
        AddHandler btnCallMe_Edit.Click, AddressOf btnButton_Click

        AddHandler btnAddMessage.Click, AddressOf btnButton_Click
        AddHandler btnOptions.Click, AddressOf btnButton_Click
        AddHandler btnShowQuoteFlow.Click, AddressOf btnButton_Click
        AddHandler btnRequestQuote.Click, AddressOf btnButton_Click

    End Sub

    ''' <summary>
    ''' Shared click handler for all buttons wired in AddEventHandlers; it dispatches on the
    ''' control's Name, so renaming a button in the designer stops its case from matching without
    ''' any error. The cast to Button holds for every control registered in AddEventHandlers.
    ''' </summary>
    Private Sub btnButton_Click(ByVal sender As Object, ByVal ea As EventArgs)
        Dim btnButton As Button = sender
        Dim strName As String = btnButton.Name

        Select Case strName
            Case "btnEmail_Edit"

            Case "btnFax_Edit"

            Case "btnCallMe_Edit"

            Case "btnAddMessage"

            Case "btnOptions"

            Case "btnShowQuoteFlow"
                Dim sqf As New ShowQuoteFlow

                ' ShowDialog blocks this step until the flow window is closed.
                sqf.ShowDialog()

            Case "btnRequestQuote"
                RequestQuote()
        End Select

    End Sub

    ''' <summary>
    ''' Stores the check box state as its enum name, such as Checked or Unchecked; PerformCheck
    ''' matches those same two strings when it sets the box on the next entry.
    ''' </summary>
    Private Sub chkUploadJobToTeldeVan_CheckedChanged(ByVal sendera As System.Object, ByVal e As System.EventArgs)

        SetEZPCBQuoteProperty("UploadJobToTeldeVan", chkUploadJobToTeldeVan.CheckState.ToString)

    End Sub

    Private Sub PUCM_Request_Quote_2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' This will load the controls from the EZXML.XMZ file.  There is another method
    ''' that will load controls from the report.  The report is just for the Enterprise version
    ''' and there usually are not any controls that require a load from the report.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        Dim xmlDFMRuleSet As New XmlDocument
        ' The document returned for XMZFormName is searched only for its Request_Quote section;
        ' every other section is left untouched.
        xmlDFMRuleSet = GetXMLDocument(XMZFormName)

        '1) Get the DFMRules, Request_Quote node (xmlMainNode)
        Dim xmlMainNode As XmlNode = XMLReportFile.GetXMLNode(xmlDFMRuleSet, "DFMRules, Request_Quote")

        'Check to see if some type of error occured (not found node, multiple nodes by that
        '   name, etc.)
        If xmlMainNode Is xmlDFMRuleSet.DocumentElement Then

        Else
            ' Children are matched by element name, so their order in the file does not matter and
            ' unknown elements are skipped; a name that appears twice is applied twice and the
            ' last one wins.
            If xmlMainNode.HasChildNodes Then
                '2) Go through each of the child nodes of xmlMainNode and 
                '   assign its values to the appropriate controls
                Dim xmlChildNodeList As XmlNodeList = xmlMainNode.ChildNodes
                For Each xmlNextChildNode As XmlNode In xmlChildNodeList
                    Select Case xmlNextChildNode.Name
                        Case "JobName"
                            ' An empty JobName keeps whatever the text box already holds;
                            ' PerformCheck then fills it from the job file name if it is still
                            ' blank.
                            If xmlNextChildNode.InnerText <> "" Then
                                txtJobName.Text = xmlNextChildNode.InnerText
                            End If
                        Case "Revision"
                            ' Revision falls back to A when the stored value is empty, so a fresh
                            ' form always shows a revision and passes the blank check in
                            ' BuildMyWebUserData.
                            If xmlNextChildNode.InnerText <> "" Then
                                txtRevision.Text = xmlNextChildNode.InnerText
                            Else
                                txtRevision.Text = "A"
                            End If


                        ' The stored user ID is written by UpdateFormReport but not read back
                        ' here; the label is filled from the host reply in ProcessDFMResults
                        ' instead.
                        Case "EZPCBQuoteUserID"

                        Case "QuoteNumber"
                            ' A saved quote number is shown again, so a reopened job displays the
                            ' number it was given on an earlier request.
                            If xmlNextChildNode.InnerText <> "" Then
                                lblQuoteNumber.Text = xmlNextChildNode.InnerText
                            End If

                    End Select
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' The form report is read and the handlers are added only on the first start, so entering the
    ''' step again keeps what the user typed and does not double each click.
    ''' </summary>
    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)

        ' These three values are read later by RequestQuote to decide whether the wizard advances
        ' on its own after a successful request.
        AutoOrManual = strAutoOrManual
        StopAfter = strStopAfter
        DFMTitle = strDFMTitle

        If blnMeLoadedAlready = False Then
            LoadDFMControlFromFormReport("")
            AddEventHandlers()
            blnMeLoadedAlready = True
        End If


        ' PerformCheck runs on every entry, not only the first, so the quote-parameters file is
        ' rebuilt from the current board data each time the step starts.
        PerformCheck()

    End Sub
    ''' <summary>
    ''' Refreshes per-entry state: the upload check box, the quote-parameters path, the user ID and
    ''' version requests, a default job name and the quote-parameters file, then reports Yes through
    ''' WF_DFMResults.
    ''' </summary>
    Private Sub PerformCheck()
        ' Only the exact string Unchecked turns the upload off; Checked, an empty value or
        ' anything else leaves the box on.
        Select Case UploadJobToTeldeVan
            Case "Checked" : chkUploadJobToTeldeVan.Checked = True
            Case "Unchecked" : chkUploadJobToTeldeVan.Checked = False
            Case Else : chkUploadJobToTeldeVan.Checked = True
        End Select

        ' Must be set before the quote-parameters file is initialized below and before any
        ' RequestQuote, which reads the same path.
        strQuoteParametersFileName = TempDirectory & "\QuoteParameters.xmz"

        ' GetUserID and GetExeVersion are the task names that ProcessDFMResults switches on; the
        ' first argument differs between the two calls.
        WF_DFMResults("No", "GetUserID")
        WF_DFMResults("", "GetExeVersion")



        ' Example: with EZPCBQuoteFileName set to C:\Jobs\board.ezq and an empty job name, the box
        ' becomes board.ezq, because GetFileName keeps the extension; focus goes to the job name
        ' then, otherwise to the revision.
        If txtJobName.Text.Length = 0 Then
            If EZPCBQuoteFileName <> "" Then
                txtJobName.Text = Path.GetFileName(EZPCBQuoteFileName)
            End If
            txtJobName.Focus()
        Else
            txtRevision.Focus()
        End If


        ' Initialize writes an empty skeleton and fills cstrQuoteParameters, and Populate reloads
        ' that file and fills it, so swapping the two calls would leave Populate with no names and
        ' no file to load.
        InitializeQuoteParametersXMLFile()
        PopulateQuoteParametersXMLFile()

        WF_DFMResults("Yes", "")

    End Sub

    ''' <summary>
    ''' Handles the reply for a host task. The task name is the text before the first comma of
    ''' DoDFM_EventArgument, trimmed; for example GetUserID, 3 gives GetUserID, and a value with no
    ''' comma is used whole.
    ''' </summary>
    Public Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)
        'Descendants: Place in this Sub any processing that must occur after the component 
        '   DFM step has been executed.  This normally deals with the interpretation of the 
        '   results from the VMEZQ Macro which may actually be contained in the 
        '   strReturnedFromVMEZ variable.
        Dim strTask As String = ""

        'Write any steps here as to how you will process (i.e. act upon) the information near
        '   the end of the DFM_Results.txt file (in the strReturnedFromVMEZ variable).
        If DoDFM_EventArgument.IndexOf(","c) = -1 Then
            strTask = DoDFM_EventArgument
        Else
            Dim strArray() As String
            strArray = DoDFM_EventArgument.Split(","c)
            strTask = strArray(0).Trim
        End If

        Select Case strTask
            Case "GetUserID"
                ' Clear empties the old collection, which is then replaced by the new one that
                ' ReadDFMResultsFile returns.
                If cstrDFMResults.Count <> 0 Then
                    cstrDFMResults.Clear()
                End If
                cstrDFMResults = ReadDFMResultsFile(strReturnedFromVMEZQ)
                ' Two entries are needed because the ID sits at index 1; with zero or one entry
                ' the label keeps its old text and an error is shown.
                If cstrDFMResults.Count <= 1 Then
                    MessageBox.Show("Could not retrieve EZPCBQuote User ID", _
                                    "Error retrieving EZPCBQuote User ID", _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Error)
                Else
                    lblEZPCBQuoteUserID.Text = cstrDFMResults(1).Trim
                    ' ??? marks a missing or invalid ID; it is left in the label, and
                    ' BuildMyWebUserData refuses to request a quote while it is there.
                    If lblEZPCBQuoteUserID.Text = "???" Then
                        MessageBox.Show("Your copy of EZPCBQuote does not contain a valid User ID.  You will need a valid User ID before you can request a Quote.  Please contact TeldeVan and request a valid User ID.", "Invalid User ID or User ID Not Installed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If

            Case "GetExeVersion"
                If cstrDFMResults.Count <> 0 Then
                    cstrDFMResults.Clear()
                End If
                ' The version entries are only stored in cstrDFMResults and not shown; they
                ' replace the user ID results read by the previous task.
                cstrDFMResults = ReadDFMResultsFile(strReturnedFromVMEZQ)

            Case "SaveBinFile"

            ' Any other task name, including a blank one, shows a programmer alert instead of
            ' being ignored.
            Case Else
                MessageBox.Show("Additional cases need to be handled in LOST_Request_Quote; ProcessDFMResults;", _
                                "Alert to programmer!", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)
        End Select

    End Sub

    ''' <summary>
    ''' Builds a fresh quote-parameters document: an XML declaration, a QuoteParameters root, one
    ''' empty element per name in cstrQuoteParameters and under each the empty children listed by
    ''' GetQuoteParameterChildNodes. It is handed to the host as path|xml through SaveXMZFile,
    ''' overwriting the earlier file, so values from a previous entry are discarded.
    ''' </summary>
    Private Sub InitializeQuoteParametersXMLFile()

        Dim xdocQuoteParameters As New XmlDocument
        Dim xdecMain As XmlDeclaration = xdocQuoteParameters.CreateXmlDeclaration("1.0", "UTF-8", "yes")
        xdocQuoteParameters.AppendChild(xdecMain)
        Dim xelRoot As XmlElement = xdocQuoteParameters.CreateElement("QuoteParameters")
        Dim xelChildNode As XmlElement
        Dim xelGrandChildNode As XmlElement

        ' The list is rebuilt on every call so repeated entries into the step do not append
        ' duplicate names.
        If cstrQuoteParameters.Count <> 0 Then
            cstrQuoteParameters.Clear()
        End If
        cstrQuoteParameters.Add("CultureInfo")
        cstrQuoteParameters.Add("PCBVendorName")
        cstrQuoteParameters.Add("DFMRuleSetName")
        cstrQuoteParameters.Add("GeneralPCBInfo")
        cstrQuoteParameters.Add("MinimumTraceWidth")
        cstrQuoteParameters.Add("MinimumSpacing")
        cstrQuoteParameters.Add("PlatedDrills")
        cstrQuoteParameters.Add("NonPlatedDrills")
        cstrQuoteParameters.Add("BoardOutlineRouts")
        cstrQuoteParameters.Add("NonPlatedInternalRouts")
        cstrQuoteParameters.Add("PlatedInternalRouts")
        cstrQuoteParameters.Add("ElectricalTestPoints")

        ' Example: GeneralPCBInfo gets twelve empty children such as NumberOfBoardLayers and
        ' BoardWidth, while CultureInfo gets none because its child list is empty.
        For Each strNext As String In cstrQuoteParameters
            xelChildNode = xdocQuoteParameters.CreateElement(strNext)
            xelChildNode.InnerText = ""

            Dim cstrChildNodes As New Collections.ObjectModel.Collection(Of String)
            cstrChildNodes = GetQuoteParameterChildNodes(strNext)
            For Each strNextChild As String In cstrChildNodes
                xelGrandChildNode = xdocQuoteParameters.CreateElement(strNextChild)
                xelGrandChildNode.InnerText = ""
                xelChildNode.AppendChild(xelGrandChildNode)
            Next
            xelRoot.AppendChild(xelChildNode)

        Next

        ' The root is attached after the declaration, so the declaration stays the first node of
        ' the document as XML requires.
        xdocQuoteParameters.AppendChild(xelRoot)

        SetEZPCBQuoteProperty("SaveXMZFile", strQuoteParametersFileName & "|" & xdocQuoteParameters.InnerXml)

    End Sub

    ''' <summary>
    ''' Reloads the skeleton written just before, loads the form file beside it as the source of
    ''' rule-set values, and fills each top-level parameter in cstrQuoteParameters order. Scalar
    ''' entries get text from getter methods, trace, spacing, drill and rout entries get XML copied
    ''' from DFMRules sections of the form file, and the whole document is saved after each
    ''' parameter.
    ''' </summary>
    Private Sub PopulateQuoteParametersXMLFile()
        Dim xmlQuoteParameters As New XmlDocument
        Try
            ' GetXMLString loads the named file into m_XMLString, which the next line parses; the
            ' form file load below relies on the same side effect.
            SetEZPCBQuoteProperty("GetXMLString", strQuoteParametersFileName)
            xmlQuoteParameters.LoadXml(m_XMLString)

        Catch ex As XmlException
            MessageBox.Show(ex.Message)
        End Try

        ' The form file is parsed into a second document so its DFMRules sections can be copied
        ' into the quote parameters without changing it.
        SetEZPCBQuoteProperty("GetXMLString", XMZFormName)
        Dim xmlNewQuoteParameters As New XmlDocument
        Try
            xmlNewQuoteParameters.LoadXml(m_XMLString)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        For Each strNext As String In cstrQuoteParameters
            ' GetXMLNode signals a missing node by returning the document element, so identity
            ' with it is the not-found test used all through this method.
            Dim xmlNextNode As XmlNode = XMLReportFile.GetXMLNode(xmlQuoteParameters, strNext)
            If xmlNextNode Is xmlQuoteParameters.DocumentElement Then
                MessageBox.Show("Could not find XML node called: " & strNext, "XML Node not found.", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Returning here stops the fill for this and every later parameter; the earlier
                ' ones were already saved at the end of their own iterations.
                Return
            End If


            Select Case strNext
                Case "CultureInfo"
                    ' Setting InnerText replaces all content of the node, including any child
                    ' elements it held.
                    xmlNextNode.InnerText = ""
                    xmlNextNode.InnerText = m_DFMRuleSetCulture.Name
                Case "PCBVendorName"
                    xmlNextNode.InnerText = ""
                    xmlNextNode.InnerText = VendorName
                Case "DFMRuleSetName"
                    xmlNextNode.InnerText = ""
                    xmlNextNode.InnerText = RuleSetName
                Case "GeneralPCBInfo"
                    Dim cstrChildNodes As New Collections.ObjectModel.Collection(Of String)
                    cstrChildNodes = GetQuoteParameterChildNodes(strNext)
                    For Each strNextChild As String In cstrChildNodes
                        ' Child paths are built as parent, comma, space, child, for example
                        ' GeneralPCBInfo, BoardWidth; a child missing from the skeleton is
                        ' skipped.
                        Dim xmlNextQuoteNode As XmlNode = XMLReportFile.GetXMLNode(xmlQuoteParameters, strNext & ", " & strNextChild)
                        If xmlNextQuoteNode Is xmlQuoteParameters.DocumentElement Then
                            'Ignore this node
                        Else
                            Select Case xmlNextQuoteNode.Name
                                Case "NumberOfBoardLayers"
                                    xmlNextQuoteNode.InnerText = ""
                                    xmlNextQuoteNode.InnerText = GetNumberOfBoardLayers.ToString
                                Case "BoardWidth"
                                    xmlNextQuoteNode.InnerText = ""
                                    xmlNextQuoteNode.InnerText = GetBoardWidth()
                                Case "BoardHeight"
                                    xmlNextQuoteNode.InnerText = ""
                                    xmlNextQuoteNode.InnerText = GetBoardHeight()
                                Case "BoardArea"
                                    xmlNextQuoteNode.InnerText = ""
                                    xmlNextQuoteNode.InnerText = GetBoardArea()
                                Case "SurfaceFinish"
                                    xmlNextQuoteNode.InnerText = ""
                                    xmlNextQuoteNode.InnerText = GetSurfaceFinish()
                                Case "BoardThickness"
                                    xmlNextQuoteNode.InnerText = ""
                                    xmlNextQuoteNode.InnerText = GetBoardThickness()
                                Case "CopperThicknessInner"
                                    xmlNextQuoteNode.InnerText = ""
                                    ' Inner and outer copper thickness both take the same
                                    ' GetCopperWeight value.
                                    xmlNextQuoteNode.InnerText = GetCopperWeight()
                                Case "CopperThicknessOuter"
                                    xmlNextQuoteNode.InnerText = ""
                                    xmlNextQuoteNode.InnerText = GetCopperWeight()
                                Case "SilkScreenColorTop"
                                    xmlNextQuoteNode.InnerText = ""
                                    ' The Top and Bottom arguments pick the board side, and each
                                    ' side is written to its own node.
                                    xmlNextQuoteNode.InnerText = GetSilkScreenColor("Top")
                                Case "SilkScreenColorBottom"
                                    xmlNextQuoteNode.InnerText = ""
                                    xmlNextQuoteNode.InnerText = GetSilkScreenColor("Bottom")
                                Case "SolderMaskTop"
                                    xmlNextQuoteNode.InnerText = ""
                                    xmlNextQuoteNode.InnerText = GetSolderMask("Top")
                                Case "SolderMaskBottom"
                                    xmlNextQuoteNode.InnerText = ""
                                    xmlNextQuoteNode.InnerText = GetSolderMask("Bottom")

                                Case Else
                                    ' A child listed by GetQuoteParameterChildNodes without a case
                                    ' here shows a programmer alert, and the loop goes on with the
                                    ' next child.
                                    MessageBox.Show("Additional cases need to be handled in LOST_Request_Quote; PopulateQuoteParametersXMLFile;", _
                                                    "Alert to programmer!", _
                                                    MessageBoxButtons.OK, _
                                                    MessageBoxIcon.Error)

                            End Select
                        End If
                    Next

                Case "MinimumTraceWidth"
                    Dim cstrChildNodes As New Collections.ObjectModel.Collection(Of String)
                    cstrChildNodes = GetQuoteParameterChildNodes(strNext)
                    For Each strNextChild As String In cstrChildNodes
                        Dim xmlNextQuoteNode As XmlNode = XMLReportFile.GetXMLNode(xmlQuoteParameters, strNext & ", " & strNextChild)
                        If xmlNextQuoteNode Is xmlQuoteParameters.DocumentElement Then
                            'Ignore this node
                        Else
                            Select Case xmlNextQuoteNode.Name
                                Case "HighestCost"
                                    ' RemoveAll clears the children and attributes from the
                                    ' skeleton; the node's content is then replaced by the
                                    ' matching HighestCost section under DFMRules,
                                    ' Minimum_Trace_Width.
                                    If xmlNextQuoteNode.HasChildNodes Then
                                        xmlNextQuoteNode.RemoveAll()
                                    End If
                                    Dim mtwRequirement_HC As XmlNode = _
                                    XMLReportFile.GetXMLNode(xmlNewQuoteParameters, "DFMRules, Minimum_Trace_Width, " & xmlNextQuoteNode.Name)
                                    ' Unlike the drill and rout sections, a missing cost level
                                    ' ends the whole fill, since the method returns before this
                                    ' parameter reaches the save at the bottom of the loop.
                                    If mtwRequirement_HC Is xmlNewQuoteParameters.DocumentElement Then
                                        MessageBox.Show("Could not retrieve the xml_MTWRequirement_HC node." & vbNewLine & _
                                                        vbNewLine & _
                                                        "This is a fatal error.  Please contact TeldeVan Technical Support.", _
                                                        "Node Not Found", _
                                                        MessageBoxButtons.OK, _
                                                        MessageBoxIcon.Error)
                                        Return
                                    Else
                                        ' InnerXml copies the markup as text, so the node receives
                                        ' new copies of the source children and the form document
                                        ' stays unchanged.
                                        xmlNextQuoteNode.InnerXml = mtwRequirement_HC.InnerXml
                                    End If

                                ' Same steps as HighestCost, reading the MediumCost section;
                                ' LowestCost below follows the same pattern.
                                Case "MediumCost"
                                    If xmlNextQuoteNode.HasChildNodes Then
                                        xmlNextQuoteNode.RemoveAll()
                                    End If
                                    Dim mtwRequirement_MC As XmlNode = _
                                    XMLReportFile.GetXMLNode(xmlNewQuoteParameters, "DFMRules, Minimum_Trace_Width, " & xmlNextQuoteNode.Name)
                                    If mtwRequirement_MC Is xmlNewQuoteParameters.DocumentElement Then
                                        MessageBox.Show("Could not retrieve the xml_MTWRequirement_MC node." & vbNewLine & _
                                                        vbNewLine & _
                                                        "This is a fatal error.  Please contact TeldeVan Technical Support.", _
                                                        "Node Not Found", _
                                                        MessageBoxButtons.OK, _
                                                        MessageBoxIcon.Error)
                                        Return
                                    Else
                                        xmlNextQuoteNode.InnerXml = mtwRequirement_MC.InnerXml
                                    End If

                                Case "LowestCost"
                                    If xmlNextQuoteNode.HasChildNodes Then
                                        xmlNextQuoteNode.RemoveAll()
                                    End If
                                    Dim mtwRequirement_LC As XmlNode = _
                                    XMLReportFile.GetXMLNode(xmlNewQuoteParameters, "DFMRules, Minimum_Trace_Width, " & xmlNextQuoteNode.Name)
                                    If mtwRequirement_LC Is xmlNewQuoteParameters.DocumentElement Then
                                        MessageBox.Show("Could not retrieve the xml_MTWRequirement_LC node." & vbNewLine & _
                                                        vbNewLine & _
                                                        "This is a fatal error.  Please contact TeldeVan Technical Support.", _
                                                        "Node Not Found", _
                                                        MessageBoxButtons.OK, _
                                                        MessageBoxIcon.Error)
                                        Return
                                    Else
                                        xmlNextQuoteNode.InnerXml = mtwRequirement_LC.InnerXml
                                    End If

                            End Select
                        End If
                    Next

                ' Mirrors MinimumTraceWidth, but the values come from DFMRules, Minimum_Spacing,
                ' where the same three cost levels are expected.
                Case "MinimumSpacing"

                    Dim cstrChildNodes As New Collections.ObjectModel.Collection(Of String)
                    cstrChildNodes = GetQuoteParameterChildNodes(strNext)
                    For Each strNextChild As String In cstrChildNodes
                        Dim xmlNextQuoteNode As XmlNode = XMLReportFile.GetXMLNode(xmlQuoteParameters, strNext & ", " & strNextChild)
                        If xmlNextQuoteNode Is xmlQuoteParameters.DocumentElement Then
                            'Ignore this node
                        Else
                            Select Case xmlNextQuoteNode.Name
                                Case "HighestCost"
                                    If xmlNextQuoteNode.HasChildNodes Then
                                        xmlNextQuoteNode.RemoveAll()
                                    End If
                                    Dim msRequirement_HC As XmlNode = _
                                    XMLReportFile.GetXMLNode(xmlNewQuoteParameters, "DFMRules, Minimum_Spacing, " & xmlNextQuoteNode.Name)
                                    If msRequirement_HC Is xmlNewQuoteParameters.DocumentElement Then
                                        MessageBox.Show("Could not retrieve the xml_MSRequirement_HC node." & vbNewLine & _
                                                        vbNewLine & _
                                                        "This is a fatal error.  Please contact TeldeVan Technical Support.", _
                                                        "Node Not Found", _
                                                        MessageBoxButtons.OK, _
                                                        MessageBoxIcon.Error)
                                        Return
                                    Else
                                        xmlNextQuoteNode.InnerXml = msRequirement_HC.InnerXml
                                    End If

                                Case "MediumCost"
                                    If xmlNextQuoteNode.HasChildNodes Then
                                        xmlNextQuoteNode.RemoveAll()
                                    End If
                                    Dim msRequirement_MC As XmlNode = _
                                    XMLReportFile.GetXMLNode(xmlNewQuoteParameters, "DFMRules, Minimum_Spacing, " & xmlNextQuoteNode.Name)
                                    If msRequirement_MC Is xmlNewQuoteParameters.DocumentElement Then
                                        MessageBox.Show("Could not retrieve the xml_MSRequirement_MC node." & vbNewLine & _
                                                        vbNewLine & _
                                                        "This is a fatal error.  Please contact TeldeVan Technical Support.", _
                                                        "Node Not Found", _
                                                        MessageBoxButtons.OK, _
                                                        MessageBoxIcon.Error)
                                        Return
                                    Else
                                        xmlNextQuoteNode.InnerXml = msRequirement_MC.InnerXml
                                    End If

                                Case "LowestCost"
                                    If xmlNextQuoteNode.HasChildNodes Then
                                        xmlNextQuoteNode.RemoveAll()
                                    End If
                                    Dim msRequirement_LC As XmlNode = _
                                    XMLReportFile.GetXMLNode(xmlNewQuoteParameters, "DFMRules, Minimum_Spacing, " & xmlNextQuoteNode.Name)
                                    If msRequirement_LC Is xmlNewQuoteParameters.DocumentElement Then
                                        MessageBox.Show("Could not retrieve the xml_MSRequirement_LC node." & vbNewLine & _
                                                        vbNewLine & _
                                                        "This is a fatal error.  Please contact TeldeVan Technical Support.", _
                                                        "Node Not Found", _
                                                        MessageBoxButtons.OK, _
                                                        MessageBoxIcon.Error)
                                        Return
                                    Else
                                        xmlNextQuoteNode.InnerXml = msRequirement_LC.InnerXml
                                    End If

                            End Select
                        End If
                    Next


                ' The drill node found above is looked up again by name; its ToolList,
                ' SmallestDrillSize and TotalHoleCount placeholders are removed and replaced by
                ' whatever sits under DFMRules, Only_Preset_Sizes, PlatedDrills.
                Case "PlatedDrills"
                    Dim xmlDrillNode As XmlNode = XMLReportFile.GetXMLNode(xmlQuoteParameters, strNext)
                    If xmlDrillNode Is xmlQuoteParameters.DocumentElement Then
                        'Ignore this node
                    Else
                        If xmlDrillNode.HasChildNodes Then
                            xmlDrillNode.RemoveAll()
                        End If

                        Dim xmlValidateDrills As XmlNode = _
                        XMLReportFile.GetXMLNode(xmlNewQuoteParameters, "DFMRules, Only_Preset_Sizes, PlatedDrills")
                        ' When the rule set has no such section the node stays empty, its
                        ' placeholders already removed, and the fill carries on.
                        If xmlValidateDrills Is xmlNewQuoteParameters.DocumentElement Then
                            'Ignore this XMLNode
                        Else
                            xmlDrillNode.InnerXml = xmlValidateDrills.InnerXml
                        End If
                    End If


                ' Same as PlatedDrills, reading the NonPlatedDrills section of Only_Preset_Sizes.
                Case "NonPlatedDrills"
                    Dim xmlDrillNode As XmlNode = XMLReportFile.GetXMLNode(xmlQuoteParameters, strNext)
                    If xmlDrillNode Is xmlQuoteParameters.DocumentElement Then
                        'Ignore this node
                    Else
                        If xmlDrillNode.HasChildNodes Then
                            xmlDrillNode.RemoveAll()
                        End If

                        Dim xmlValidateDrills As XmlNode = _
                        XMLReportFile.GetXMLNode(xmlNewQuoteParameters, "DFMRules, Only_Preset_Sizes, NonPlatedDrills")
                        If xmlValidateDrills Is xmlNewQuoteParameters.DocumentElement Then
                            'Ignore this XMLNode
                        Else
                            xmlDrillNode.InnerXml = xmlValidateDrills.InnerXml
                        End If
                    End If


                ' Rout entries take the whole matching section under DFMRules, Format_Rout_Data,
                ' so the saved child names are those of the rule set, not the ToolList and path
                ' placeholders from the skeleton.
                Case "BoardOutlineRouts"
                    Dim xmlRoutNode As XmlNode = XMLReportFile.GetXMLNode(xmlQuoteParameters, strNext)
                    If xmlRoutNode Is xmlQuoteParameters.DocumentElement Then
                        'Ignore this node
                    Else
                        If xmlRoutNode.HasChildNodes Then
                            xmlRoutNode.RemoveAll()
                        End If

                        Dim xmlFormatRouts As XmlNode = _
                        XMLReportFile.GetXMLNode(xmlNewQuoteParameters, "DFMRules, Format_Rout_Data, BoardOutlineRouts")
                        If xmlFormatRouts Is xmlNewQuoteParameters.DocumentElement Then
                            'Ignore this XMLNode
                        Else
                            xmlRoutNode.InnerXml = xmlFormatRouts.InnerXml
                        End If

                    End If


                ' Same as BoardOutlineRouts, reading the NonPlatedInternalRouts section;
                ' PlatedInternalRouts below does the same for its own section.
                Case "NonPlatedInternalRouts"
                    Dim xmlRoutNode As XmlNode = XMLReportFile.GetXMLNode(xmlQuoteParameters, strNext)
                    If xmlRoutNode Is xmlQuoteParameters.DocumentElement Then
                        'Ignore this node
                    Else
                        If xmlRoutNode.HasChildNodes Then
                            xmlRoutNode.RemoveAll()
                        End If

                        Dim xmlFormatRouts As XmlNode = _
                        XMLReportFile.GetXMLNode(xmlNewQuoteParameters, "DFMRules, Format_Rout_Data, NonPlatedInternalRouts")
                        If xmlFormatRouts Is xmlNewQuoteParameters.DocumentElement Then
                            'Ignore this XMLNode
                        Else
                            xmlRoutNode.InnerXml = xmlFormatRouts.InnerXml
                        End If

                    End If


                Case "PlatedInternalRouts"
                    Dim xmlRoutNode As XmlNode = XMLReportFile.GetXMLNode(xmlQuoteParameters, strNext)
                    If xmlRoutNode Is xmlQuoteParameters.DocumentElement Then
                        'Ignore this node
                    Else
                        If xmlRoutNode.HasChildNodes Then
                            xmlRoutNode.RemoveAll()
                        End If

                        Dim xmlFormatRouts As XmlNode = _
                        XMLReportFile.GetXMLNode(xmlNewQuoteParameters, "DFMRules, Format_Rout_Data, PlatedInternalRouts")
                        If xmlFormatRouts Is xmlNewQuoteParameters.DocumentElement Then
                            'Ignore this XMLNode
                        Else
                            xmlRoutNode.InnerXml = xmlFormatRouts.InnerXml
                        End If

                    End If


                Case "ElectricalTestPoints"
                    Dim cstrChildNodes As New Collections.ObjectModel.Collection(Of String)
                    cstrChildNodes = GetQuoteParameterChildNodes(strNext)
                    For Each strNextChild As String In cstrChildNodes

                        Dim xmlNextQuoteNode As XmlNode = XMLReportFile.GetXMLNode(xmlQuoteParameters, strNext & ", " & strNextChild)
                        If xmlNextQuoteNode Is xmlQuoteParameters.DocumentElement Then
                            'Ignore this node
                        Else
                            Select Case xmlNextQuoteNode.Name
                                Case "TopCopperQty"
                                    xmlNextQuoteNode.InnerText = "553"
                                Case "BottomCopperQty"
                                    xmlNextQuoteNode.InnerText = "0"

                            End Select
                        End If
                    Next
            End Select

            ' The whole document is written once per parameter, twelve times in a full run, so an
            ' early Return still leaves the parameters filled so far on disk.
            SetEZPCBQuoteProperty("SaveXMZFile", strQuoteParametersFileName & "|" & xmlQuoteParameters.InnerXml)
        Next

    End Sub

    ''' <summary>
    ''' Returns the child element names for one top-level parameter, and both the skeleton builder
    ''' and the fill loop use it. A new collection comes back on each call; it is empty for
    ''' CultureInfo, PCBVendorName and DFMRuleSetName, and an unknown name shows a programmer alert
    ''' and also gets an empty collection. Under GeneralPCBInfo, a name added here without a
    ''' matching case in the fill loop raises the alert there.
    ''' </summary>
    Private Function GetQuoteParameterChildNodes(ByVal strParentNodeName As String) As Collections.ObjectModel.Collection(Of String)
        Dim cstrChildNodes As New Collections.ObjectModel.Collection(Of String)

        Select Case strParentNodeName
            Case "CultureInfo"
                'Ignore this node.
            Case "PCBVendorName"

            Case "DFMRuleSetName"

            Case "GeneralPCBInfo"
                cstrChildNodes.Add("NumberOfBoardLayers")
                cstrChildNodes.Add("BoardWidth")
                cstrChildNodes.Add("BoardHeight")
                cstrChildNodes.Add("BoardArea")
                cstrChildNodes.Add("SurfaceFinish")
                cstrChildNodes.Add("BoardThickness")
                cstrChildNodes.Add("CopperThicknessInner")
                cstrChildNodes.Add("CopperThicknessOuter")
                cstrChildNodes.Add("SilkScreenColorTop")
                cstrChildNodes.Add("SilkScreenColorBottom")
                cstrChildNodes.Add("SolderMaskTop")
                cstrChildNodes.Add("SolderMaskBottom")

            Case "MinimumTraceWidth"
                cstrChildNodes.Add("HighestCost")
                cstrChildNodes.Add("MediumCost")
                cstrChildNodes.Add("LowestCost")

            Case "MinimumSpacing"
                cstrChildNodes.Add("HighestCost")
                cstrChildNodes.Add("MediumCost")
                cstrChildNodes.Add("LowestCost")

            Case "PlatedDrills"
                cstrChildNodes.Add("ToolList")
                cstrChildNodes.Add("SmallestDrillSize")
                cstrChildNodes.Add("TotalHoleCount")

            Case "NonPlatedDrills"
                cstrChildNodes.Add("ToolList")
                cstrChildNodes.Add("SmallestDrillSize")
                cstrChildNodes.Add("TotalHoleCount")

            Case "BoardOutlineRouts"
                cstrChildNodes.Add("ToolList")
                cstrChildNodes.Add("SmallestRoutSize")
                cstrChildNodes.Add("TotalNumberOfPaths")
                cstrChildNodes.Add("TotalPathLength")

            Case "NonPlatedInternalRouts"
                cstrChildNodes.Add("ToolList")
                cstrChildNodes.Add("SmallestRoutSize")
                cstrChildNodes.Add("TotalNumberOfPaths")
                cstrChildNodes.Add("TotalPathLength")

            Case "PlatedInternalRouts"
                cstrChildNodes.Add("ToolList")
                cstrChildNodes.Add("SmallestRoutSize")
                cstrChildNodes.Add("TotalNumberOfPaths")
                cstrChildNodes.Add("TotalPathLength")

            Case "ElectricalTestPoints"
                cstrChildNodes.Add("TopCopperQty")
                cstrChildNodes.Add("BottomCopperQty")

            Case Else
                MessageBox.Show("Additional cases need to be handled in LOST_Request_Quote; GetQuoteParameterChildNodes;", _
                                "Alert to programmer!", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)

        End Select

        Return cstrChildNodes
    End Function

    ''' <summary>
    ''' Each step needs the one before it: the form file must be updated before it is read and
    ''' hashed, the user data must exist before the job number request, and the job number, key and
    ''' IV must exist before the master file is saved and transferred.
    ''' </summary>
    Private Sub RequestQuote()

        ' Writes the current job name, revision, user ID and quote number into the form file, so
        ' BuildMyWebUserData reads and hashes up-to-date values.
        UpdateFormReport(XMZFormName)

        Dim strBuildWebUserData As String = BuildMyWebUserData()
        ' Any result other than OK ends the request with nothing else changed; the reason has
        ' already been shown to the user.
        If strBuildWebUserData = "OK" Then
            'Send a request to the TeldeVan server for a Job Number.
            RetrieveMyWebJobData()
            ' RetrieveMyWebJobData leaves MyWebJobData as Nothing when the service call throws,
            ' which is the failure this line checks.
            If MyWebJobData Is Nothing Then Exit Sub

            'The job data has been successfully assigned a JobNumber and the job data/job parametes forms are now locked.
            SaveMasterBinFile()

            ' With upload unchecked the job file is only saved locally, and the step completes
            ' with no transfer.
            If chkUploadJobToTeldeVan.Checked = True Then
                TransferFileToWebServer()
                If blnTransferFailed Then Exit Sub
            End If

            ' A failed upload or move ends the request above.
            DFMStatus = "OK"
            ' The Next button is enabled and the floating button disabled only once every earlier
            ' step has succeeded.
            SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")


            SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")

            ' In automatic mode the step advances unless it is the one named in StopAfter; when
            ' StopAfter equals DFMTitle the wizard halts here with Next enabled for the user.
            If AutoOrManual = "Auto" Then
                'See if this step is one where the automated process should be stopped.
                If StopAfter = DFMTitle Then
                    'Do Nothing
                Else
                    'Advance to the next DFM Step
                    SetEZPCBQuoteProperty("Advance", "True")
                End If
            End If


        End If

    End Sub

    ''' <summary>
    ''' Fills a new WebUserData from the controls and files and returns OK or Error; each failed
    ''' check or exception shows a message and returns Error, and the Finally blocks restore the
    ''' cursor on both paths. The first Try gathers and checks the fields, the second hashes the
    ''' form file.
    ''' </summary>
    Private Function BuildMyWebUserData() As String
        ' A new object on each request, so fields from an earlier attempt are not sent again.
        MyWebUserData = New WebServices.WebUserData


        Dim objSHA As System.Security.Cryptography.HashAlgorithm = Nothing

        Try
            Cursor = Cursors.WaitCursor

            ' "???" marks a missing or invalid ID, and no quote can be requested with it.
            If Not lblEZPCBQuoteUserID.Text = "???" Then
                MyWebUserData.UserID = lblEZPCBQuoteUserID.Text
            Else
                MessageBox.Show("You will need a valid User ID before you can request a Quote.", "Invalid User ID or User ID Not Installed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return "Error"
            End If


            Dim blnIsVendorLockCode As Boolean
            ' Example: 1004567 is checked with IsVendorLockCode, 2004567 is not. An ID shorter
            ' than three characters makes Substring throw, which the outer Catch reports and turns
            ' into Error.
            If lblEZPCBQuoteUserID.Text.Substring(0, 3) = "100" Then 'user IDs from TeldeVan (such as Demo User) start with 100
                Dim intKeyStatus As WebServices.KeyStatus
                blnIsVendorLockCode = MyWebComm.IsVendorLockCode(lblEZPCBQuoteUserID.Text, intKeyStatus)
                If blnIsVendorLockCode = True Then
                    ' The category chosen here picks the branch in TransferFileToWebServer: upload
                    ' for TeldevanCustomer, move into the locked-files folder for
                    ' BoardShopCustomer.
                    MyWebUserData.UserCatagory = WebServices.UserType.BoardShopCustomer
                Else
                    MyWebUserData.UserCatagory = WebServices.UserType.TeldevanCustomer
                End If
            Else
                MyWebUserData.UserCatagory = WebServices.UserType.TeldevanCustomer
            End If

            'Be sure to add all values below that are to be checked before the "Encryption Section" below.  After the "Encryption Section"
            '   add a condition-based Exit Sub (or use "gotos") in case the program should not continue because the values of the conditions were not met.
            If txtJobName.Text.Length = 0 Then
                MessageBox.Show("The ""Job Name"" text box cannot be blank.  Please enter a Job Name and try again.", "Job Name Cannot Be Blank", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtJobName.Focus()
                Return "Error"
            Else
                ' The job name fills both the job name and the job file name fields of the
                ' request.
                MyWebUserData.JobName = txtJobName.Text
                MyWebUserData.JobFileName = txtJobName.Text
            End If

            If txtRevision.Text.Length = 0 Then
                MessageBox.Show("The ""Revision"" text box cannot be blank.  Please enter a ""Revision Value"" (such as ""A"", ""1"", etc. and try again.", "Revision Cannot Be Blank", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtRevision.Focus()
                Return "Error"
            Else
                MyWebUserData.JobRev = txtRevision.Text
            End If

            ' CInt throws when RuleSetID is not numeric, and the outer Catch turns that into
            ' Error.
            MyWebUserData.VendorRuleSetID = CInt(RuleSetID)

            Dim strStartUpPath As String = Application.StartupPath
            ' The version is read from the DLL in the startup folder through its assembly name; a
            ' missing file throws and gives Error.
            Dim assems As AssemblyName = AssemblyName.GetAssemblyName(strStartUpPath & "\" & "Teldevan.DFMControls.dll")
            MyWebUserData.DLLVersion = assems.Version.ToString

            SetEZPCBQuoteProperty("GetXMLString", XMZFormName)
            Dim form_XMLDoc As New XmlDocument
            Try
                form_XMLDoc.LoadXml(m_XMLString)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
                Return "Error"
            End Try
            ' JobParameters carries the whole form file as XML text, including the Request_Quote
            ' node written by UpdateFormReport.
            MyWebUserData.JobParameters = form_XMLDoc.InnerXml

            Dim xmlQuoteParameters As New XmlDocument

            ' Reads the quote-parameters file that PerformCheck built, so a request sends the
            ' values from the latest entry into this step.
            SetEZPCBQuoteProperty("GetXMLString", strQuoteParametersFileName)

            Try
                xmlQuoteParameters.LoadXml(m_XMLString)

            Catch ex As XmlException
                MessageBox.Show(ex.Message)
                Return "Error"
            End Try
            MyWebUserData.QuoteParameters = xmlQuoteParameters.InnerXml

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return "Error"
        Finally
            Cursor = Cursors.Default
        End Try

        'ENCRYPTION SECTION (Begin)
        '--This is the section that computes a SHA-512 hash code of the form file.  --
        objSHA = Nothing
        ' The hash covers the raw bytes of the form file, not the parsed XML, so any byte
        ' difference, whitespace included, changes the 64-byte SHA-512 value.
        objSHA = New System.Security.Cryptography.SHA512Managed

        Try
            Cursor = Cursors.WaitCursor

            ' FileMode.Open needs the form file to exist; if it is missing or cannot be opened the
            ' Catch returns Error.
            Dim fs As New System.IO.FileStream(XMZFormName, IO.FileMode.Open)
            Dim Hash() As Byte = objSHA.ComputeHash(fs) 'hash the file
            fs.Close()                                            'Important Step!
            ReDim MyWebUserData.JobFileHashCode(Hash.GetUpperBound(0))  'Convert the variables coming out of the "Hash"
            MyWebUserData.JobFileHashCode = Hash                        'into variables that can go into the "JobIDHash"

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return "Error"
        Finally
            Cursor = Cursors.Default
        End Try

        Return "OK"

    End Function

    ''' <summary>
    ''' Asks the web service for a job number with the user data built just before. On success it
    ''' keeps the symmetric key and IV for SaveEncodedMasterFile and shows the job number in the
    ''' quote number label; if any step throws, the error is shown instead.
    ''' </summary>
    Private Sub RetrieveMyWebJobData()
        ' Cleared first so a job from an earlier request cannot pass the Nothing check in
        ' RequestQuote when this call fails.
        MyWebJobData = Nothing

        Try
            Cursor = Cursors.WaitCursor
            MyWebJobData = MyWebComm.RequestJobNumberV2(MyWebUserData)

            MySymmetricKey = MyWebJobData.SymmetricKey
            MySymmetricIV = MyWebJobData.SymmetricIV

            lblQuoteNumber.Text = MyWebJobData.JobNumber.ToString
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Requires MyWebJobData from a successful RetrieveMyWebJobData. The host properties are set in
    ''' order, JobNumber, JobName and then SaveMasterBinFile, before the file is encoded with the
    ''' key and IV from the job-number reply.
    ''' </summary>
    Private Sub SaveMasterBinFile()
        Dim strStep As String = "Request Quote"

        Dim strWorkingJobNumber As String = MyWebJobData.JobNumber.ToString

        'EZPCBQuote then takes over and saves a file to the proper user directory.
        'The file will be encrypted, saved with a "VendorLock Code", and the Encryption Fingerprint and Vendor User ID will be prefaced to the file's contents.
        SetEZPCBQuoteProperty("JobNumber", strWorkingJobNumber & " " & txtJobName.Text)
        ' JobNumber above is the number, a space and the job name, for example 1234 Board7; after
        ' an upload TransferFileToWebServer sets it to the bare number.
        SetEZPCBQuoteProperty("JobName", EZPCBQuoteFileName)
        SetEZPCBQuoteProperty("SaveMasterBinFile", strStep)
        SaveEncodedMasterFile(MySymmetricKey, MySymmetricIV, EZPCBQuoteFileName, strWorkingJobNumber)

    End Sub

    ''' <summary>
    ''' Sends the saved job file on according to the category set in BuildMyWebUserData and sets
    ''' blnTransferFailed when a step throws, so RequestQuote stops. Any other category does nothing
    ''' and leaves the flag False.
    ''' </summary>
    Private Sub TransferFileToWebServer()
        Dim strMsg As String = ""
        Dim strCustDirectory As String = ""
        Dim strVendDirectory As String = ""
        ' Reset at the start so a failure from an earlier request does not stop this one.
        blnTransferFailed = False

        Try

            ' The job file is expected beside EZPCBQuoteFileName, named after the job number: with
            ' C:\Jobs\board.ezq and job 1234 the path is C:\Jobs\1234.ezj.
            Dim strBinFileName As String = IO.Path.GetDirectoryName(EZPCBQuoteFileName)
            strBinFileName = strBinFileName & "\" & MyWebJobData.JobNumber.ToString & ".ezj"

            Dim strUploadMessage As String = ""
            If MyWebUserData.UserCatagory = WebServices.UserType.TeldevanCustomer Then
                'Transfer a copy of the file to the TeldeVan web server.
                Try
                    Dim MyFileTransferForm As New Form
                    MyFileTransferForm.Width = 400
                    MyFileTransferForm.Height = 400
                    MyFileTransferForm.Left = 200
                    MyFileTransferForm.Top = 200

                    ' UploadFile is given the new form; a failed upload surfaces as an exception,
                    ' which sets the flag in the inner Catch.
                    Dim xfer As New WebFileTransfer(MyFileTransferForm, True)
                    xfer.UploadFile(strBinFileName, "")

                    strUploadMessage = "Job details successfully submitted to TeldeVan."

                    MessageBox.Show(strUploadMessage, "Job Details OK", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    ' After a good upload the host gets the bare job number and is asked to show
                    ' the quote window for the quote-parameters file.
                    SetEZPCBQuoteProperty("JobNumber", MyWebJobData.JobNumber.ToString)
                    SetEZPCBQuoteProperty("ShowQuoteWindow", strQuoteParametersFileName)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                    blnTransferFailed = True
                End Try

            ElseIf MyWebUserData.UserCatagory = WebServices.UserType.BoardShopCustomer Then ' VendorType
                ' The folder is asked for only while none is stored; once chosen it is saved
                ' through a host property and reused on later requests.
                If DirectToFloor_LockedFilesDirectoryName = "" Then
                    'select the directory that the software will read and write to.
                    Dim LocateDirectory As New FolderBrowserDialog
                    Dim strDefaultPath As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\TeldeVan\DirectToFloor"
                    ' The dialog starts in the default locked-files folder under local application
                    ' data when that folder exists, otherwise in local application data itself.
                    If System.IO.Directory.Exists(strDefaultPath) Then
                        LocateDirectory.SelectedPath = strDefaultPath
                    Else
                        LocateDirectory.SelectedPath = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
                    End If
                    LocateDirectory.Description = "Please locate ""DirectToFloor"" LockedFolders directory."
                    ' On Cancel the folder name stays empty, so the Exists test below fails and
                    ' the job file is uploaded instead of moved.
                    Select Case LocateDirectory.ShowDialog()
                        Case Windows.Forms.DialogResult.OK
                            DirectToFloor_LockedFilesDirectoryName = LocateDirectory.SelectedPath
                            SetEZPCBQuoteProperty("DirectToFloor_LockedFilesDirectoryName", DirectToFloor_LockedFilesDirectoryName)
                            MessageBox.Show("You have successfully created a link to the ""DirectToFloor"" LockedFiles directory.  You can unlock the job file using the ""DirectToFloor"" program.", "LockedFiles Link Successful", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case Windows.Forms.DialogResult.Cancel
                            MessageBox.Show("You have not identified the ""DirectToFloor"" LockedFiles directory.  You will not be able to use the files generated by EZPCBQuote until you retrieve the files from the TeldeVan server.", "LockedFiles Folder Not Identified", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Select
                End If

                'If the folder for finished files for the Vendor is not blank...
                If System.IO.Directory.Exists(DirectToFloor_LockedFilesDirectoryName) Then
                    'Move the job file to the finished/locked directory.
                    Try
                        ' File.Move fails when a file for this job number is already in the
                        ' folder. The Catch shows the message, the job file stays where it was and
                        ' the request stops.
                        IO.File.Move(strBinFileName, DirectToFloor_LockedFilesDirectoryName & "\" & MyWebJobData.JobNumber.ToString & ".ezj")
                        MessageBox.Show("Job successfully moved to ""DirectToFloor"" LockedFiles directory." & vbNewLine & _
                                        vbNewLine & _
                                        "You can unlock the job using the ""DirectToFloor"" program.", _
                                        "Job Saved To ""DirectToFloor""", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Information)

                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                        blnTransferFailed = True
                    End Try
                Else
                    ' Reached when no existing locked-files folder is known. This upload has no
                    ' inner Try, so a failure goes to the outer Catch, which also sets the flag,
                    ' and this path does not ask the host to show the quote window.
                    Dim MyFileTransferForm As New Form
                    MyFileTransferForm.Width = 400
                    MyFileTransferForm.Height = 400
                    MyFileTransferForm.Left = 200
                    MyFileTransferForm.Top = 200

                    Dim MyFileTransfer As New WebFileTransfer(MyFileTransferForm, True)
                    MyFileTransfer.UploadFile(strBinFileName, "")
                    strUploadMessage = "Job details successfully submitted to TeldeVan." & vbNewLine & _
                                       vbNewLine & _
                                       "You can retrieve and unlock the job files using ""DirectToFloor""."
                    MessageBox.Show(strUploadMessage, "Job Details OK", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            blnTransferFailed = True
        End Try


    End Sub

    ''' <summary>
    ''' Rewrites the Request_Quote node of the form file from the current controls and saves it as
    ''' path|xml through SaveXMZFile. LoadDFMControlFromFormReport reads the same node back on the
    ''' first entry into the step.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)

        Dim xmlDFMRuleSet As New XmlDocument
        xmlDFMRuleSet = GetXMLDocument(XMZFormName)

        Dim xmlNode_RequestQuote As XmlNode = XMLReportFile.GetXMLNode(xmlDFMRuleSet, "DFMRules, Request_Quote")

        ' Without the node there is nothing to update, and the form file is left as it is.
        If xmlNode_RequestQuote Is xmlDFMRuleSet.DocumentElement Then
            Exit Sub
        End If

        If xmlNode_RequestQuote.HasChildNodes Then
            ' Old children and attributes are cleared so each save holds exactly one of each
            ' element instead of piling up copies.
            xmlNode_RequestQuote.RemoveAll()
        End If

        ' Elements are appended in a fixed order, but the reader matches them by name, so the
        ' order is not relied on there.
        Dim xmlNode_JobName As XmlElement = xmlDFMRuleSet.CreateElement("JobName")
        xmlNode_JobName.InnerText = txtJobName.Text
        xmlNode_RequestQuote.AppendChild(xmlNode_JobName)

        Dim xmlNode_Revision As XmlElement = xmlDFMRuleSet.CreateElement("Revision")
        xmlNode_Revision.InnerText = txtRevision.Text
        xmlNode_RequestQuote.AppendChild(xmlNode_Revision)

        Dim xmlNode_EZPCBQuoteUserID As XmlElement = xmlDFMRuleSet.CreateElement("EZPCBQuoteUserID")
        xmlNode_EZPCBQuoteUserID.InnerText = lblEZPCBQuoteUserID.Text
        xmlNode_RequestQuote.AppendChild(xmlNode_EZPCBQuoteUserID)

        Dim xmlNode_QuoteNumber As XmlElement = xmlDFMRuleSet.CreateElement("QuoteNumber")
        xmlNode_QuoteNumber.InnerText = lblQuoteNumber.Text
        xmlNode_RequestQuote.AppendChild(xmlNode_QuoteNumber)

        ' The target is always XMZFormName, the file the form report was read from.
        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & xmlDFMRuleSet.InnerXml)


    End Sub

End Class
