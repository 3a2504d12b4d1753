Imports TeldeVan.Comm.WebComm
Imports TeldeVan.Comm.WebFile

''' <summary>
''' Wizard step that gathers the job name and revision, builds the quote parameters file from board
''' data and vendor rules, requests a job number, saves the encrypted master job file, and then
''' uploads or moves it.
''' </summary>
Public Class PUCM_Request_Quote
#Region "Variables"
    ''' <summary>
    ''' Set after the first load of the form report.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' Each ReadDFMResultsFile result replaces this collection, and GetUserID and GetExeVersion
    ''' share it, so it holds only the results of the most recent request.
    ''' </summary>
    Private cstrDFMResults As New Collections.ObjectModel.Collection(Of String)
    Private MyWebComm As WebServices = New WebServices()
    Private MyWebUserData As WebServices.WebUserData
    Private MyWebJobData As WebServices.WebJobData
    Private MyWebFileTransfer As WebFileTransfer
    ''' <summary>
    ''' Symmetric key and IV returned with the job number and used when saving the encoded master
    ''' job file.
    ''' </summary>
    Private MySymmetricKey As Byte()
    Private MySymmetricIV As Byte()
    Private encoding As System.Text.Encoding = System.Text.Encoding.UTF8
    ''' <summary>
    ''' Top-level quote parameter names, filled by InitializeQuoteParametersXMLFile; their order is
    ''' the element order in the file.
    ''' </summary>
    Private cstrQuoteParameters As New Collections.ObjectModel.Collection(Of String)
    ''' <summary>
    ''' Set in PerformCheck under the temporary directory, and empty until then.
    ''' </summary>
    Private strQuoteParametersFileName As String = ""
    ''' <summary>
    ''' Set by TransferFileToWebServer when the job file could not be transferred.
    ''' </summary>
    Private blnTransferFailed As Boolean = False
#End Region
    Private Sub AddEventHandlers()
        AddHandler btnShowQuoteFlow.Click, AddressOf btnButton_Click
        AddHandler btnRequestQuote.Click, AddressOf btnButton_Click
        AddHandler chkUploadJobToTeldeVan.CheckedChanged, AddressOf Me.chkUploadJobToTeldeVan_CheckedChanged
    End Sub
    Private Sub btnButton_Click(sender As Object, ea As EventArgs)
        ' Dispatch is by control Name, so renaming a button in the designer stops its case from
        ' matching. The sender must be a Button or DirectCast throws.
        Dim MyButton As Button = DirectCast(sender, Button)
        Select Case MyButton.Name
            Case "btnShowQuoteFlow"
                Dim aForm As New ShowQuoteFlow()
                aForm.ShowDialog()
            Case "btnRequestQuote"
                ' Declare an instance of the EZPCBQuote_SQLConnectionManager class.
                Dim clsMySQLConnectionManager As New EZPCBQuote_SQLConnectionManager()
                ' Identify the database to connect to.
                clsMySQLConnectionManager.DatabaseNameToConnectTo = "database"
                Dim MySqlConnectionString As String = clsMySQLConnectionManager.MySQLConnectionString

                Me.RequestQuote()
        End Select
    End Sub
    ''' <summary>
    ''' The state is stored as text so PerformCheck can restore the checkbox the next time the step
    ''' starts.
    ''' </summary>
    Private Sub chkUploadJobToTeldeVan_CheckedChanged(ByVal sendera As System.Object, ByVal e As System.EventArgs)
        Me.SetEZPCBQuoteProperty("UploadJobToTeldeVan", Me.chkUploadJobToTeldeVan.CheckState.ToString)
    End Sub
    Private Sub PUCM_Request_Quote_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

    End Sub
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        Dim xmldocTemplateFile As New Xml.XmlDocument()
        xmldocTemplateFile = Me.GetXMLDocument(XMZFormName)
        Dim xmlnListValidFormNodes As Xml.XmlNode = XMLReportFile.GetXMLNode _
            (xmldocTemplateFile, "DFMRules, Request_Quote")
        If xmlnListValidFormNodes IsNot xmldocTemplateFile.DocumentElement Then
            If xmlnListValidFormNodes.HasChildNodes = True Then
                For Each xmlnode As Xml.XmlNode In xmlnListValidFormNodes.ChildNodes
                    Select Case xmlnode.Name
                        Case "JobName"
                            ' An empty JobName node leaves the text box as it is, while an empty
                            ' Revision falls back to "A".
                            If xmlnode.InnerText <> "" Then
                                Me.txtJobName.Text = xmlnode.InnerText
                            End If
                        Case "Revision"
                            If xmlnode.InnerText <> "" Then
                                Me.txtRevision.Text = xmlnode.InnerText
                            Else
                                Me.txtRevision.Text = "A"
                            End If
                        Case "EZPCBQuoteUserID"
                            ' Note: EZPCBQuoteUserID is loaded in the ProcessDFMResults,
                            '       GetUserID case.
                        Case "QuoteNumber"
                            ' node is retrieved from the WebComm,
                            'RequestJobNumberV2 method.
                            If xmlnode.InnerText <> "" Then
                                Me.lblQuoteNumber.Text = xmlnode.InnerText
                            End If
                    End Select
                Next
            End If
        End If
    End Sub
    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)
        Me.AutoOrManual = strAutoOrManual
        Me.StopAfter = strStopAfter
        Me.DFMTitle = strDFMTitle
        ' The form report is loaded and the handlers are added only the first time, so returning
        ' to the step neither overwrites what the user has typed nor doubles each click.
        If Me.blnMeLoadedAlready = False Then
            Me.LoadDFMControlFromFormReport("")
            Me.AddEventHandlers()
            Me.blnMeLoadedAlready = True
        End If
        Me.PerformCheck()
    End Sub
    ''' <summary>
    ''' Runs each time the step starts: it restores the upload choice, requests the user ID and
    ''' version, defaults the job name, and rebuilds the quote parameters file.
    ''' </summary>
    Private Sub PerformCheck()
        ' Set initial values.
        Select Case Me.UploadJobToTeldeVan
            Case "Checked"
                Me.chkUploadJobToTeldeVan.Checked = True
            Case "Unchecked"
                Me.chkUploadJobToTeldeVan.Checked = False
            Case Else
                Me.chkUploadJobToTeldeVan.Checked = True
        End Select

        ' Set the Quote Parameters file name in the temporary directory.
        strQuoteParametersFileName = Me.TempDirectory & "\QuoteParameters.xmz"

        ' Get the EZPCBQuote User ID.  Will process returned data in the 
        ' ProcessDFMResults method.
        Me.WF_DFMResults("No", "GetUserID")

        ' Get the EZPCBQuote EXE file version number.  Will process returned data in the 
        ' ProcessDFMResults method.
        Me.WF_DFMResults("", "GetExeVersion")

        If Me.txtJobName.Text.Length = 0 Then
            ' Use the file name of the EZPCBQuote file as the job name.
            If [EZPCBQuoteFileName] <> "" Then
                ' GetFileName keeps the extension, so a path ending in "\Board1.xyz" gives the job
                ' name "Board1.xyz". An empty file name leaves the box blank.
                Me.txtJobName.Text = System.IO.Path.GetFileName(Me.EZPCBQuoteFileName)
            End If
            Me.txtJobName.Focus()
        Else
            Me.txtRevision.Focus()
        End If

        ' Initialize the Quote Parameters file.
        Me.InitializeQuoteParametersXMLFile()

        ' Populate the Quote Parameters file.
        Me.PopulateQuoteParametersXMLFile()
        Me.WF_DFMResults("Yes", "")
    End Sub
    ''' <summary>
    ''' Handles the results of WF_DFMResults requests, dispatched on the first comma-separated field
    ''' of the event argument.
    ''' </summary>
    Public Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)
        Dim strEventArgument As String = ""
        ' Only the text before the first comma is used for dispatch, trimmed. For example,
        ' "GetUserID, x" selects the GetUserID case. An argument without a comma is matched
        ' untrimmed.
        If DoDFM_EventArgument.IndexOf(","c) <> -1 Then
            Dim cstrEventArgument() As String = DoDFM_EventArgument.Split(","c)
            strEventArgument = cstrEventArgument(0).Trim
        Else
            strEventArgument = DoDFM_EventArgument
        End If
        Select Case strEventArgument
            Case "GetUserID"
                If Me.cstrDFMResults.Count <> 0 Then
                    Me.cstrDFMResults.Clear()
                End If
                Me.cstrDFMResults = ReadDFMResultsFile(strReturnedFromVMEZQ)
                ' The user ID is read from the second entry, so fewer than two entries is treated
                ' as failure.
                If Me.cstrDFMResults.Count <= 1 Then
                    MessageBox.Show("Could not retrieve EZPCBQuote User ID", _
                        "Error retrieving EZPCBQuote User ID", MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
                Else
                    Me.lblEZPCBQuoteUserID.Text = Me.cstrDFMResults(1).Trim
                    ' "???" is the value meaning no user ID is installed; BuildMyWebUserData
                    ' checks for it too.
                    If Me.lblEZPCBQuoteUserID.Text = "???" Then
                        MessageBox.Show("Your copy of EZPCBQuote does not contain a valid User ID.  " _
                            & "You will need a valid User ID before you can request a Quote.  " _
                            & "Please contact TeldeVan and request a valid User ID.", _
                            "Invalid User ID or User ID Not Installed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If

            Case "GetExeVersion"
                If Me.cstrDFMResults.Count <> 0 Then
                    Me.cstrDFMResults.Clear()
                End If
                ' Version results are only stored; nothing in this class reads them.
                Me.cstrDFMResults = ReadDFMResultsFile(strReturnedFromVMEZQ)

            Case "SaveBinFile"
                ' Do NOTHING!

            Case Else
                ' Unknown arguments show this alert and are otherwise ignored.
                MessageBox.Show("Additional cases need to be handled in LOST_Request_Quote; ProcessDFMResults;", _
                        "Alert to programmer!", MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
        End Select
    End Sub
    ''' <summary>
    ''' The order of the names added below fixes the element order in the file and the order in
    ''' which PopulateQuoteParametersXMLFile walks them. Clearing first keeps repeated calls from
    ''' adding each name twice.
    ''' </summary>
    Private Sub InitializeQuoteParametersXMLFile()
        ' Create a new XML file to store User supplied input used to 
        ' request a Quote.
        Dim QuoteParametersDoc As New Xml.XmlDocument()
        Dim XMLDeclaration As Xml.XmlDeclaration = _
            QuoteParametersDoc.CreateXmlDeclaration("1.0", "UTF-8", "yes")
        QuoteParametersDoc.AppendChild(XMLDeclaration)
        Dim RootNode As Xml.XmlElement = QuoteParametersDoc.CreateElement("QuoteParameters")

        ' If we already created the Quote ID parameters, then clear them 
        ' and create the parameters again.
        If Me.cstrQuoteParameters.Count <> 0 Then
            Me.cstrQuoteParameters.Clear()
        End If

        Me.cstrQuoteParameters.Add("CultureInfo")
        Me.cstrQuoteParameters.Add("PCBVendorName")
        Me.cstrQuoteParameters.Add("DFMRuleSetName")
        Me.cstrQuoteParameters.Add("GeneralPCBInfo")
        Me.cstrQuoteParameters.Add("MinimumTraceWidth")
        Me.cstrQuoteParameters.Add("MinimumSpacing")
        Me.cstrQuoteParameters.Add("PlatedDrills")
        Me.cstrQuoteParameters.Add("NonPlatedDrills")
        Me.cstrQuoteParameters.Add("BoardOutlineRouts")
        Me.cstrQuoteParameters.Add("NonPlatedInternalRouts")
        Me.cstrQuoteParameters.Add("PlatedInternalRouts")
        Me.cstrQuoteParameters.Add("ElectricalTestPoints")

        ' Add the parent nodes.
        For Each strNext In Me.cstrQuoteParameters
            Dim QuoteParameter As Xml.XmlElement = QuoteParametersDoc.CreateElement(strNext)
            ' Every element starts empty so PopulateQuoteParametersXMLFile can find it by path and
            ' fill it.
            QuoteParameter.InnerText = ""

            ' Use code for adding Child nodes if needed.
            Dim cstrChildNodeList As New Collections.ObjectModel.Collection(Of String)
            cstrChildNodeList = Me.GetQuoteParameterChildNodes(strNext)
            For Each strChildNode As String In cstrChildNodeList
                Dim QuoteSubParameter As Xml.XmlElement = QuoteParametersDoc.CreateElement(strChildNode)
                QuoteSubParameter.InnerText = ""

                ' Use code for adding the child node.
                QuoteParameter.AppendChild(QuoteSubParameter)
            Next

            ' Append the node.
            RootNode.AppendChild(QuoteParameter)
        Next
        ' The root is appended after the declaration so the declaration stays the first node of
        ' the document.
        QuoteParametersDoc.AppendChild(RootNode)

        ' Save the Quote ID parameters file.
        Me.SetEZPCBQuoteProperty("SaveXMZFile", Me.strQuoteParametersFileName & _
                "|" & QuoteParametersDoc.InnerXml)
    End Sub
    Private Sub PopulateQuoteParametersXMLFile()
        ' Declare PUCM_Request_Quote XML document.
        Dim TempFileDoc As New Xml.XmlDocument()
        ' Retrieve the XML string from the Quote Parameters XML file newly
        ' created during the StartDFMStep procedure.
        Try
            ' Retrieve the document using xml string;
            Me.SetEZPCBQuoteProperty("GetXMLString", strQuoteParametersFileName)
            ' m_XMLString is filled by the GetXMLString call just above and is reused for every
            ' read, so each LoadXml must follow its own GetXMLString call. On a parse failure the
            ' message is shown and the method continues with an empty document.
            TempFileDoc.LoadXml(m_XMLString)
        Catch ex As System.Xml.XmlException
            MessageBox.Show(ex.Message)
        End Try

        ' Declare Quote parameters XML document.
        Me.SetEZPCBQuoteProperty("GetXMLString", XMZFormName)
        Dim FormDoc As New Xml.XmlDocument()
        Try
            ' This overwrites m_XMLString, so TempFileDoc must already be loaded. FormDoc is the
            ' rules file that the cost, drill and rout nodes are copied from.
            FormDoc.LoadXml(m_XMLString)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        ' Add the appropriate parameters to the newly created 
        ' Quote Parameters file.
        For Each strNext In Me.cstrQuoteParameters
            ' Create the xml template file for the Parent nodes.
            Dim QuoteParameter As Xml.XmlNode = XMLReportFile.GetXMLNode(TempFileDoc, strNext)
            ' XMLReportFile.GetXMLNode is treated throughout as returning the document element
            ' when a path is not found, so every lookup is checked against DocumentElement rather
            ' than Nothing. For each parent that is found, the whole temp document is saved again
            ' after its case runs. An early Exit Sub therefore leaves the parents already handled
            ' saved, and the rest stay as the empty elements written by
            ' InitializeQuoteParametersXMLFile.
            If QuoteParameter IsNot TempFileDoc.DocumentElement Then
                Select Case strNext
                    Case "CultureInfo"
                        ' Populate the parameter with the appropriate data.
                        QuoteParameter.InnerText = ""
                        QuoteParameter.InnerText = Me.m_DFMRuleSetCulture.Name

                    Case "PCBVendorName"
                        ' Populate the parameter with the appropriate data.
                        QuoteParameter.InnerText = ""
                        QuoteParameter.InnerText = Me.VendorName

                    Case "DFMRuleSetName"
                        ' Populate the parameter with the appropriate data.
                        QuoteParameter.InnerText = ""
                        QuoteParameter.InnerText = Me.RuleSetName

                    Case "GeneralPCBInfo"
                        Dim cstrChildNodeList As New Collections.ObjectModel.Collection(Of String)
                        cstrChildNodeList = Me.GetQuoteParameterChildNodes(strNext)
                        ' Populate the child nodes with the appropriate data.
                        For Each strChildNodeName As String In cstrChildNodeList
                            Dim xmlChildNodeFormDoc As Xml.XmlNode = XMLReportFile.GetXMLNode _
                                (TempFileDoc, strNext & ", " & strChildNodeName)
                            If xmlChildNodeFormDoc IsNot TempFileDoc.DocumentElement Then

                                Select Case xmlChildNodeFormDoc.Name
                                    Case "NumberOfBoardLayers"
                                        xmlChildNodeFormDoc.InnerText = ""
                                        xmlChildNodeFormDoc.InnerText = Me.GetNumberOfBoardLayers().ToString()

                                    Case "BoardWidth"
                                        ' Populate the parameter with the appropriate data.
                                        xmlChildNodeFormDoc.InnerText = ""
                                        xmlChildNodeFormDoc.InnerText = Me.GetBoardWidth()

                                    Case "BoardHeight"
                                        xmlChildNodeFormDoc.InnerText = ""
                                        xmlChildNodeFormDoc.InnerText = Me.GetBoardHeight()

                                    Case "BoardArea"
                                        xmlChildNodeFormDoc.InnerText = ""
                                        xmlChildNodeFormDoc.InnerText = Me.GetBoardArea()

                                    Case "SurfaceFinish"
                                        xmlChildNodeFormDoc.InnerText = ""
                                        xmlChildNodeFormDoc.InnerText = Me.GetSurfaceFinish()

                                    Case "BoardThickness"
                                        xmlChildNodeFormDoc.InnerText = ""
                                        xmlChildNodeFormDoc.InnerText = Me.GetBoardThickness()

                                    Case "CopperThicknessInner"
                                        xmlChildNodeFormDoc.InnerText = ""
                                        ' Inner and outer copper thickness both get the single
                                        ' value from GetCopperWeight.
                                        xmlChildNodeFormDoc.InnerText = Me.GetCopperWeight()

                                    Case "CopperThicknessOuter"
                                        xmlChildNodeFormDoc.InnerText = ""
                                        xmlChildNodeFormDoc.InnerText = Me.GetCopperWeight()

                                    Case "SilkScreenColorTop"
                                        xmlChildNodeFormDoc.InnerText = ""
                                        xmlChildNodeFormDoc.InnerText = Me.GetSilkScreenColor("Top")

                                    Case "SilkScreenColorBottom"
                                        xmlChildNodeFormDoc.InnerText = ""
                                        xmlChildNodeFormDoc.InnerText = Me.GetSilkScreenColor("Bottom")

                                    Case "SolderMaskTop"
                                        xmlChildNodeFormDoc.InnerText = ""
                                        xmlChildNodeFormDoc.InnerText = Me.GetSolderMask("Top")

                                    Case "SolderMaskBottom"
                                        xmlChildNodeFormDoc.InnerText = ""
                                        xmlChildNodeFormDoc.InnerText = Me.GetSolderMask("Bottom")

                                    Case Else
                                        ' An unhandled child name only raises this alert; the loop
                                        ' goes on and that element stays empty.
                                        MessageBox.Show("Additional cases need to be handled in LOST_Request_Quote; PopulateQuoteParametersXMLFile;", _
                                                "Alert to programmer!", MessageBoxButtons.OK, _
                                                MessageBoxIcon.Error)
                                End Select
                            End If
                        Next

                    Case "MinimumTraceWidth"
                        Dim cstrChildNodeList As New Collections.ObjectModel.Collection(Of String)
                        cstrChildNodeList = Me.GetQuoteParameterChildNodes(strNext)
                        ' Populate the child node with the appropriate data.
                        For Each strChildNodeName As String In cstrChildNodeList
                            Dim xmlChildNodeFormDoc As Xml.XmlNode = XMLReportFile.GetXMLNode _
                                (TempFileDoc, strNext & ", " & strChildNodeName)
                            If xmlChildNodeFormDoc IsNot TempFileDoc.DocumentElement Then
                                Select Case xmlChildNodeFormDoc.Name
                                    Case "HighestCost"
                                        ' Check if HighestCost node has children, then
                                        ' remove them.
                                        If xmlChildNodeFormDoc.HasChildNodes Then
                                            ' RemoveAll clears attributes as well as children; the
                                            ' copied InnerXml then holds only the rule's children.
                                            xmlChildNodeFormDoc.RemoveAll()
                                        End If

                                        ' Create the xml template file for the MTWRequirement_HC.
                                        Dim xmlMTWRequirement_HC As Xml.XmlNode = XMLReportFile.GetXMLNode _
                                            (FormDoc, "DFMRules, Minimum_Trace_Width, " & _
                                            xmlChildNodeFormDoc.Name)
                                        If xmlMTWRequirement_HC IsNot FormDoc.DocumentElement Then
                                            ' The cost tier's content is copied from the rules
                                            ' node of the same name under Minimum_Trace_Width. An
                                            ' absent rule node ends the whole method, unlike the
                                            ' drill and rout cases, which leave the element empty.
                                            xmlChildNodeFormDoc.InnerXml = xmlMTWRequirement_HC.InnerXml
                                        Else
                                            MessageBox.Show("Could not retrieve the " & _
                                                    "xml_MTWRequirement_HC node." & vbNewLine & vbNewLine & _
                                                    "This is a fatal error.  " & _
                                                    "Please contact " & _
                                                    "TeldeVan Technical Support.", _
                                                    "Node Not Found", MessageBoxButtons.OK, _
                                                     MessageBoxIcon.Error)
                                            Exit Sub
                                        End If

                                    Case "MediumCost"
                                        ' Check if MediumCost node has children, then
                                        ' remove them.
                                        If xmlChildNodeFormDoc.HasChildNodes Then
                                            xmlChildNodeFormDoc.RemoveAll()
                                        End If

                                        ' Create the xml template file for the MTWRequirement_MC.
                                        Dim xmlMTWRequirement_MC As Xml.XmlNode = XMLReportFile.GetXMLNode _
                                            (FormDoc, "DFMRules, Minimum_Trace_Width, " & _
                                             xmlChildNodeFormDoc.Name)
                                        If xmlMTWRequirement_MC IsNot FormDoc.DocumentElement Then
                                            xmlChildNodeFormDoc.InnerXml = xmlMTWRequirement_MC.InnerXml
                                        Else
                                            MessageBox.Show("Could not retrieve the " & _
                                                    "xml_MTWRequirement_MC node." & vbNewLine & vbNewLine & _
                                                    "This is a fatal error.  " & _
                                                    "Please contact " & _
                                                    "TeldeVan Technical Support.", _
                                                    "Node Not Found", MessageBoxButtons.OK, _
                                                     MessageBoxIcon.Error)
                                            Exit Sub
                                        End If

                                    Case "LowestCost"
                                        ' Check if LowestCost node has children, then
                                        ' remove them.
                                        If xmlChildNodeFormDoc.HasChildNodes Then
                                            xmlChildNodeFormDoc.RemoveAll()
                                        End If

                                        ' Create the xml template file for the MTWRequirement_LC.
                                        Dim xmlMTWRequirement_LC As Xml.XmlNode = XMLReportFile.GetXMLNode _
                                            (FormDoc, "DFMRules, Minimum_Trace_Width, " & _
                                             xmlChildNodeFormDoc.Name)
                                        If xmlMTWRequirement_LC IsNot FormDoc.DocumentElement Then
                                            xmlChildNodeFormDoc.InnerXml = xmlMTWRequirement_LC.InnerXml
                                        Else
                                            MessageBox.Show("Could not retrieve the " & _
                                                    "xml_MTWRequirement_LC node." & vbNewLine & vbNewLine & _
                                                    "This is a fatal error.  " & _
                                                    "Please contact " & _
                                                    "TeldeVan Technical Support.", _
                                                    "Node Not Found", MessageBoxButtons.OK, _
                                                      MessageBoxIcon.Error)
                                            Exit Sub
                                        End If
                                End Select
                            End If
                        Next

                    Case "MinimumSpacing"
                        Dim cstrChildNodeList As New Collections.ObjectModel.Collection(Of String)
                        cstrChildNodeList = Me.GetQuoteParameterChildNodes(strNext)
                        ' Populate the child node with the appropriate data.
                        For Each strChildNodeName As String In cstrChildNodeList
                            Dim xmlChildNodeFormDoc As Xml.XmlNode = XMLReportFile.GetXMLNode _
                                (TempFileDoc, strNext & ", " & strChildNodeName)
                            If xmlChildNodeFormDoc IsNot TempFileDoc.DocumentElement Then
                                Select Case xmlChildNodeFormDoc.Name
                                    Case "HighestCost"
                                        ' Check if HighestCost node has children, then
                                        ' remove them.
                                        If xmlChildNodeFormDoc.HasChildNodes Then
                                            xmlChildNodeFormDoc.RemoveAll()
                                        End If

                                        ' Create the xml template file for the MSRequirement_HC.
                                        Dim xmlMSRequirement_HC As Xml.XmlNode = XMLReportFile.GetXMLNode _
                                            (FormDoc, "DFMRules, Minimum_Spacing, " & _
                                             xmlChildNodeFormDoc.Name)
                                        If xmlMSRequirement_HC IsNot FormDoc.DocumentElement Then
                                            ' The same rule holds as for trace width: content
                                            ' comes from Minimum_Spacing, and an absent rule node
                                            ' ends the method.
                                            xmlChildNodeFormDoc.InnerXml = xmlMSRequirement_HC.InnerXml
                                        Else
                                            MessageBox.Show("Could not retrieve the " & _
                                                    "xml_MSRequirement_HC node." & vbNewLine & vbNewLine & _
                                                    "This is a fatal error.  " & _
                                                    "Please contact " & _
                                                    "TeldeVan Technical Support.", _
                                                    "Node Not Found", MessageBoxButtons.OK, _
                                                      MessageBoxIcon.Error)
                                            Exit Sub
                                        End If

                                    Case "MediumCost"
                                        ' Check if MediumCost node has children, then
                                        ' remove them.
                                        If xmlChildNodeFormDoc.HasChildNodes Then
                                            xmlChildNodeFormDoc.RemoveAll()
                                        End If

                                        ' Create the xml template file for the MSRequirement_MC.
                                        Dim xmlMSRequirement_MC As Xml.XmlNode = XMLReportFile.GetXMLNode _
                                            (FormDoc, "DFMRules, Minimum_Spacing, " & _
                                             xmlChildNodeFormDoc.Name)
                                        If xmlMSRequirement_MC IsNot FormDoc.DocumentElement Then
                                            xmlChildNodeFormDoc.InnerXml = xmlMSRequirement_MC.InnerXml
                                        Else
                                            MessageBox.Show("Could not retrieve the " & _
                                                    "xml_MSRequirement_MC node." & vbNewLine & vbNewLine & _
                                                    "This is a fatal error.  " & _
                                                    "Please contact " & _
                                                    "TeldeVan Technical Support.", _
                                                    "Node Not Found", MessageBoxButtons.OK, _
                                                      MessageBoxIcon.Error)
                                            Exit Sub
                                        End If

                                    Case "LowestCost"
                                        ' Check if LowestCost node has children, then
                                        ' remove them.
                                        If xmlChildNodeFormDoc.HasChildNodes Then
                                            xmlChildNodeFormDoc.RemoveAll()
                                        End If

                                        ' Create the xml template file for the MSRequirement_LC.
                                        Dim xmlMSRequirement_LC As Xml.XmlNode = XMLReportFile.GetXMLNode _
                                            (FormDoc, "DFMRules, Minimum_Spacing, " & _
                                             xmlChildNodeFormDoc.Name)
                                        If xmlMSRequirement_LC IsNot FormDoc.DocumentElement Then
                                            xmlChildNodeFormDoc.InnerXml = xmlMSRequirement_LC.InnerXml
                                        Else
                                            MessageBox.Show("Could not retrieve the " & _
                                                    "xml_MSRequirement_LC node." & vbNewLine & vbNewLine & _
                                                    "This is a fatal error.  " & _
                                                    "Please contact " & _
                                                    "TeldeVan Technical Support.", _
                                                    "Node Not Found", MessageBoxButtons.OK, _
                                                      MessageBoxIcon.Error)
                                            Exit Sub
                                        End If
                                End Select
                            End If
                        Next

                    Case "PlatedDrills"
                        Dim xmlPlatedDrills As Xml.XmlNode = XMLReportFile.GetXMLNode _
                            (TempFileDoc, strNext)

                        If xmlPlatedDrills IsNot TempFileDoc.DocumentElement Then
                            ' Check if xmlPlatedDrills node has children, then
                            ' remove them.
                            If xmlPlatedDrills.HasChildNodes Then
                                xmlPlatedDrills.RemoveAll()
                            End If

                            ' Create the xml template file for the PlatedDrills node.
                            Dim xmlPlatedDrills_Request_Quote As Xml.XmlNode = XMLReportFile.GetXMLNode _
                                (FormDoc, "DFMRules, Only_Preset_Sizes, PlatedDrills")
                            If xmlPlatedDrills_Request_Quote IsNot FormDoc.DocumentElement Then
                                ' This replaces the ToolList, SmallestDrillSize and TotalHoleCount
                                ' children made by InitializeQuoteParametersXMLFile with the rule
                                ' file's content. If the rule node is absent, the element is left
                                ' empty with no message.
                                xmlPlatedDrills.InnerXml = xmlPlatedDrills_Request_Quote.InnerXml
                            End If
                        End If

                    Case "NonPlatedDrills"
                        Dim xmlNonPlatedDrills As Xml.XmlNode = XMLReportFile.GetXMLNode _
                            (TempFileDoc, strNext)
                        If xmlNonPlatedDrills IsNot TempFileDoc.DocumentElement Then
                            ' Check if xmlNonPlatedDrills node has children, then
                            ' remove them.
                            If xmlNonPlatedDrills.HasChildNodes Then
                                xmlNonPlatedDrills.RemoveAll()
                            End If

                            ' Create the xml template file for the NonPlatedDrills node.
                            Dim xmlNonPlatedDrills_Request_Quote As Xml.XmlNode = XMLReportFile.GetXMLNode _
                                (FormDoc, "DFMRules, Only_Preset_Sizes, NonPlatedDrills")
                            If xmlNonPlatedDrills_Request_Quote IsNot FormDoc.DocumentElement Then
                                xmlNonPlatedDrills.InnerXml = xmlNonPlatedDrills_Request_Quote.InnerXml
                            End If
                        End If

                    Case "BoardOutlineRouts"
                        Dim xmlBoardOutlineRouts As Xml.XmlNode = XMLReportFile.GetXMLNode _
                            (TempFileDoc, strNext)
                        If xmlBoardOutlineRouts IsNot TempFileDoc.DocumentElement Then
                            ' Check if xmlBoardOutlineRouts node has children, then
                            ' remove them.
                            If xmlBoardOutlineRouts.HasChildNodes Then
                                xmlBoardOutlineRouts.RemoveAll()
                            End If

                            ' Create the xml template file for the BoardOutlineRouts node.
                            Dim xmlBoardOutlineRouts_Request_Quote As Xml.XmlNode = XMLReportFile.GetXMLNode _
                                (FormDoc, "DFMRules, Format_Rout_Data, BoardOutlineRouts")
                            If xmlBoardOutlineRouts_Request_Quote IsNot FormDoc.DocumentElement Then
                                ' As with the drills, the rule file's content replaces the
                                ' children built at initialization, and an absent rule node leaves
                                ' the element empty without a message.
                                xmlBoardOutlineRouts.InnerXml = xmlBoardOutlineRouts_Request_Quote.InnerXml
                            End If
                        End If

                    Case "NonPlatedInternalRouts"
                        Dim xmlNonPlatedInternalRouts As Xml.XmlNode = XMLReportFile.GetXMLNode _
                            (TempFileDoc, strNext)
                        If xmlNonPlatedInternalRouts IsNot TempFileDoc.DocumentElement Then
                            ' Check if xmlNonPlatedInternalRouts node has children, then
                            ' remove them.
                            If xmlNonPlatedInternalRouts.HasChildNodes Then
                                xmlNonPlatedInternalRouts.RemoveAll()
                            End If

                            ' Create the xml template file for the NonPlatedInternalRouts node.
                            Dim xmlNonPlatedInternalRouts_Request_Quote As Xml.XmlNode = XMLReportFile.GetXMLNode _
                                (FormDoc, "DFMRules, Format_Rout_Data, NonPlatedInternalRouts")
                            If xmlNonPlatedInternalRouts_Request_Quote IsNot FormDoc.DocumentElement Then
                                xmlNonPlatedInternalRouts.InnerXml = xmlNonPlatedInternalRouts_Request_Quote.InnerXml
                            End If
                        End If

                    Case "PlatedInternalRouts"
                        Dim xmlPlatedInternalRouts As Xml.XmlNode = XMLReportFile.GetXMLNode _
                            (TempFileDoc, strNext)
                        If xmlPlatedInternalRouts IsNot TempFileDoc.DocumentElement Then
                            ' Check if xmlPlatedInternalRouts node has children, then
                            ' remove them.
                            If xmlPlatedInternalRouts.HasChildNodes Then
                                xmlPlatedInternalRouts.RemoveAll()
                            End If

                            ' Create the xml template file for the PlatedInternalRouts node.
                            Dim xmlPlatedInternalRouts_Request_Quote As Xml.XmlNode = XMLReportFile.GetXMLNode _
                                (FormDoc, "DFMRules, Format_Rout_Data, PlatedInternalRouts")
                            If xmlPlatedInternalRouts_Request_Quote IsNot FormDoc.DocumentElement Then
                                xmlPlatedInternalRouts.InnerXml = xmlPlatedInternalRouts_Request_Quote.InnerXml
                            End If
                        End If

                    Case "ElectricalTestPoints"
                        Dim cstrChildNodeList As New Collections.ObjectModel.Collection(Of String)
                        cstrChildNodeList = Me.GetQuoteParameterChildNodes(strNext)
                        ' Both counts are literal values written here, not read from board data. A
                        ' child name without a case is left empty.
                        For Each strChildNodeName As String In cstrChildNodeList
                            ' Create the xml template file for the ElectricalTestPoints node.
                            Dim xmlElectricalTestPoints_Request_Quote As Xml.XmlNode = XMLReportFile.GetXMLNode _
                                                    (TempFileDoc, strNext & ", " & strChildNodeName)
                            If xmlElectricalTestPoints_Request_Quote IsNot TempFileDoc.DocumentElement Then
                                Select Case xmlElectricalTestPoints_Request_Quote.Name
                                    Case "TopCopperQty"
                                        xmlElectricalTestPoints_Request_Quote.InnerText = "553"
                                    Case "BottomCopperQty"
                                        xmlElectricalTestPoints_Request_Quote.InnerText = "0"
                                End Select
                            End If
                        Next
                End Select

                ' Save the Quote ID parameters file.
                Me.SetEZPCBQuoteProperty("SaveXMZFile", Me.strQuoteParametersFileName & _
                    "|" & TempFileDoc.InnerXml)
            Else
                MessageBox.Show("Could not find XML node called: " & _
                                strNext, "XML Node not found.", _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        Next
    End Sub
    ''' <summary>
    ''' The names returned here must match the Select cases in PopulateQuoteParametersXMLFile, or
    ''' they are created empty and, for GeneralPCBInfo, raise an alert. An unknown parent returns an
    ''' empty collection after the alert.
    ''' </summary>
    Private Function GetQuoteParameterChildNodes(ByVal strParentNodeName As String) As Collections.ObjectModel.Collection(Of String)
        Dim cReturnStrings As New Collections.ObjectModel.Collection(Of String)
        Select Case strParentNodeName
            Case "CultureInfo"
                ' No child nodes.
            Case "PCBVendorName"
                ' No child nodes.
            Case "DFMRuleSetName"
                ' No child nodes.
            Case "GeneralPCBInfo"
                cReturnStrings.Add("NumberOfBoardLayers")
                cReturnStrings.Add("BoardWidth")
                cReturnStrings.Add("BoardHeight")
                cReturnStrings.Add("BoardArea")
                cReturnStrings.Add("SurfaceFinish")
                cReturnStrings.Add("BoardThickness")
                cReturnStrings.Add("CopperThicknessInner")
                cReturnStrings.Add("CopperThicknessOuter")
                cReturnStrings.Add("SilkScreenColorTop")
                cReturnStrings.Add("SilkScreenColorBottom")
                cReturnStrings.Add("SolderMaskTop")
                cReturnStrings.Add("SolderMaskBottom")
            Case "MinimumTraceWidth"
                cReturnStrings.Add("HighestCost")
                cReturnStrings.Add("MediumCost")
                cReturnStrings.Add("LowestCost")
            Case "MinimumSpacing"
                cReturnStrings.Add("HighestCost")
                cReturnStrings.Add("MediumCost")
                cReturnStrings.Add("LowestCost")
            Case "PlatedDrills"
                cReturnStrings.Add("ToolList")
                cReturnStrings.Add("SmallestDrillSize")
                cReturnStrings.Add("TotalHoleCount")
            Case "NonPlatedDrills"
                cReturnStrings.Add("ToolList")
                cReturnStrings.Add("SmallestDrillSize")
                cReturnStrings.Add("TotalHoleCount")
            Case "BoardOutlineRouts"
                cReturnStrings.Add("ToolList")
                cReturnStrings.Add("SmallestRoutSize")
                cReturnStrings.Add("TotalNumberOfPaths")
                cReturnStrings.Add("TotalPathLength")
            Case "NonPlatedInternalRouts"
                cReturnStrings.Add("ToolList")
                cReturnStrings.Add("SmallestRoutSize")
                cReturnStrings.Add("TotalNumberOfPaths")
                cReturnStrings.Add("TotalPathLength")
            Case "PlatedInternalRouts"
                cReturnStrings.Add("ToolList")
                cReturnStrings.Add("SmallestRoutSize")
                cReturnStrings.Add("TotalNumberOfPaths")
                cReturnStrings.Add("TotalPathLength")
            Case "ElectricalTestPoints"
                cReturnStrings.Add("TopCopperQty")
                cReturnStrings.Add("BottomCopperQty")
            Case Else
                ' Notify Programmer of fix location via a message box.
                MessageBox.Show("Additional cases need to be handled in LOST_Request_Quote; GetQuoteParameterChildNodes;", _
                        "Alert to programmer!", MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
        End Select
        Return cReturnStrings
    End Function
    Private Sub RequestQuote()
        ' Save quote parameters entered by the User.
        Me.UpdateFormReport(Me.XMZFormName)

        ' Send my quote parameters to my web service, and then
        ' retrieve my quote number which I can then use to
        ' complete the job and create a unique bin file.
        If Me.BuildMyWebUserData() = "OK" Then
            ' Use my web service system account to retrieve a new jobnumber
            ' which I can use to create my own unique bin file.
            Me.RetrieveMyWebJobData()
            If Me.MyWebJobData Is Nothing Then Exit Sub

            ' Save the new jobnumber to the masterJob bin file, which I will
            ' then be able to create my own unique bin file from.
            Me.SaveMasterBinFile()

            If Me.chkUploadJobToTeldeVan.Checked Then
                Me.TransferFileToWebServer()
                If Me.blnTransferFailed Then Exit Sub
            End If

            ' All processing is now complete and it is OK to proceed to the
            ' next DFM step.
            Me.DFMStatus = "OK"

            ' Turn the Next Button "on" to allow User to proceed to the 
            ' next step in the DFM review process.
            Me.SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")

            ' Turn the File Open button "off" to ensure that User doesn't
            ' attempt to load a new file or project in the DFM Review.
            Me.SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")

            ' Initialize the DFM form to advance if requested AND IT IS OK.
            If Me.AutoOrManual = "Auto" Then
                ' Automatic mode advances unless this step is the one named to stop after.
                If Me.StopAfter <> Me.DFMTitle Then
                    Me.SetEZPCBQuoteProperty("Advance", "True")
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fills MyWebUserData and returns "OK" or "Error"; the caller compares the string literally.
    ''' </summary>
    Private Function BuildMyWebUserData() As String
        Me.MyWebUserData = New WebServices.WebUserData()

        ' Assign user ID.
        Try
            Me.Cursor = Cursors.WaitCursor
            ' When the label reads "???", no quote can be requested and the method returns
            ' "Error".
            If Me.lblEZPCBQuoteUserID.Text <> "???" Then
                Me.MyWebUserData.UserID = Me.lblEZPCBQuoteUserID.Text
                ' Only IDs beginning with "100" are checked by IsVendorLockCode; every other ID is
                ' Untrusted. An ID shorter than three characters makes Substring throw, and the
                ' Catch below shows the message and returns "Error".
                If Me.lblEZPCBQuoteUserID.Text.Substring(0, 3) = "100" Then
                    Dim keyStatus As WebServices.KeyStatus
                    Dim b As Boolean = Me.MyWebComm.IsVendorLockCode _
                                        (Me.lblEZPCBQuoteUserID.Text, keyStatus)
                    If b = True Then
                        Me.MyWebUserData.UserCatagory = WebServices.UserType.Vendor
                    Else
                        ' Default User catagory unless later modified.
                        Me.MyWebUserData.UserCatagory = WebServices.UserType.Untrusted
                    End If
                Else
                    ' Default User catagory unless later modified.
                    Me.MyWebUserData.UserCatagory = WebServices.UserType.Untrusted
                End If
            Else
                MessageBox.Show("You will need a valid User ID before you can request a Quote.", _
                    "Invalid User ID or User ID Not Installed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return "Error"
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return "Error"
        Finally
            Me.Cursor = Cursors.Default
        End Try

        ' Assign the JobName.
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Only an empty box is rejected; a name made only of spaces passes.
            If Me.txtJobName.Text.Length = 0 Then
                MessageBox.Show("The ""Job Name"" text box cannot be blank.  " _
                    & "Please enter a Job Name and try again.", "Job Name Cannot Be Blank", _
                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.txtJobName.Focus()
                Return "Error"


            Else
                Me.MyWebUserData.JobName = Me.txtJobName.Text

                ' Set the JobFileName value.
                Me.MyWebUserData.JobFileName = Me.txtJobName.Text
            End If

            ' Assign the Revision number.
            If Me.txtRevision.Text.Length = 0 Then
                MessageBox.Show("The ""Revision"" text box cannot be blank.  " _
                    & "Please enter a ""Revision Value"" (such as ""A"", ""1"", " _
                    & "etc. and try again.", "Revision Cannot Be Blank", _
                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.txtRevision.Focus()
                Return "Error"
            Else
                Me.MyWebUserData.JobRev = Me.txtRevision.Text
            End If

            ' Assign the Vendor Rule Set ID.
            Me.MyWebUserData.VendorRuleSetID = Me.RuleSetID

            ' Assign the DLL version number.
            Dim AplctnPath As String = Application.StartupPath
            ' GetAssemblyName reads the version from the DLL file in the startup folder. If the
            ' file is absent it throws, and the outer Catch returns "Error".
            Dim MyAssemblyName As System.Reflection.AssemblyName = _
                System.Reflection.AssemblyName.GetAssemblyName(AplctnPath _
                    & "\Teldevan.DFMControls.dll")
            Me.MyWebUserData.DLLVersion = MyAssemblyName.Version.ToString

            ' Assign the job parameters data to the MyWebUserData store.
            Me.SetEZPCBQuoteProperty("GetXMLString", Me.XMZFormName)
            Dim xmlQuoteParams As New System.Xml.XmlDocument
            Try
                xmlQuoteParams.LoadXml(Me.m_XMLString)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
                Return "Error"
            End Try
            ' JobParameters carries the whole form report, while QuoteParameters below carries the
            ' file built by this step.
            Me.MyWebUserData.JobParameters = xmlQuoteParams.InnerXml

            ' Assign the Quote Parameters XML file to the MyWebUserData store.
            Me.SetEZPCBQuoteProperty("GetXMLString", Me.strQuoteParametersFileName)
            Dim xmlQuoteIDParams As New System.Xml.XmlDocument
            Try
                xmlQuoteIDParams.LoadXml(Me.m_XMLString)
            Catch ex As System.Xml.XmlException
                MessageBox.Show(ex.Message)
                Return "Error"
            End Try
            Me.MyWebUserData.QuoteParameters = xmlQuoteIDParams.InnerXml
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return "Error"
        Finally
            Me.Cursor = Cursors.Default
        End Try

        ' Assign the JobFileHashCode value within another Try Catch block and
        ' wrap the hash algorithm within a Using statement so
        ' that the object is disposed of automatically.
        Using sha As System.Security.Cryptography.HashAlgorithm = New System.Security.Cryptography.SHA512Managed()
            Dim hash As Byte()
            ' Assign the JobHashCode object
            Try
                Me.Cursor = Cursors.WaitCursor
                ' Read the File Stream from the local user computer
                Using localMapFileFileStream As New IO.FileStream(Me.XMZFormName, IO.FileMode.Open)
                    ' Apply a Hash Code to the File Stream value.
                    hash = sha.ComputeHash(localMapFileFileStream)
                    localMapFileFileStream.Close()
                End Using
                ' The variable, hash, is now set to a byte array of the SHA-512 hash code
                ' which we can send back to the server for verification comparison.
                Me.MyWebUserData.JobFileHashCode = New Byte(hash.GetUpperBound(0)) {}
                Me.MyWebUserData.JobFileHashCode = hash
            Catch ex As Exception
                MessageBox.Show(ex.Message)
                Return "Error"
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End Using

        ' Proceed to the NEXT step.
        Return "OK"

    End Function
    ''' <summary>
    ''' Requests a job number for MyWebUserData and keeps the key, IV and number from the reply.
    ''' </summary>
    Private Sub RetrieveMyWebJobData()
        ' Create a new instance of my WebJobData.
        Me.MyWebJobData = New WebServices.WebJobData()

        ' Request a new jobnumber from the web server.
        Try
            Me.Cursor = Cursors.WaitCursor
            ' The key and IV come from the service response and are what SaveMasterBinFile later
            ' passes to SaveEncodedMasterFile. An exception here shows a message and leaves
            ' MyWebJobData Nothing, so RequestQuote stops.
            Me.MyWebJobData = Me.MyWebComm.RequestJobNumberV2(Me.MyWebUserData)

            ' Get my symmetric key and IV for later use.
            Me.MySymmetricKey = Me.MyWebJobData.SymmetricKey
            Me.MySymmetricIV = Me.MyWebJobData.SymmetricIV

            ' Assign my new job number to my local WebJobData store.
            Me.lblQuoteNumber.Text = Me.MyWebJobData.JobNumber.ToString()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Me.MyWebJobData = Nothing

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Uses MyWebJobData, so it must run after RetrieveMyWebJobData.
    ''' </summary>
    Private Sub SaveMasterBinFile()
        Dim strAction As String = "Request Quote"
        Dim strJobNumber As String = MyWebJobData.JobNumber.ToString
        ' The JobNumber property takes the number and the job name joined by a space; for example,
        ' 12345 and "Board1" give "12345 Board1". TransferFileToWebServer later sets it to the
        ' number alone.
        Me.SetEZPCBQuoteProperty("JobNumber", strJobNumber & " " & Me.txtJobName.Text)
        ' JobName receives the project file name, not the text box value.
        Me.SetEZPCBQuoteProperty("JobName", Me.EZPCBQuoteFileName)
        Me.SetEZPCBQuoteProperty("SaveMasterBinFile", strAction)
        Me.SaveEncodedMasterFile(Me.MySymmetricKey, Me.MySymmetricIV, Me.EZPCBQuoteFileName, strJobNumber)
    End Sub
    ''' <summary>
    ''' Uploads or moves the master job file depending on the user category set in
    ''' BuildMyWebUserData.
    ''' </summary>
    Private Sub TransferFileToWebServer()
        Dim strSharedApplicationMessage As String = ""
        Dim InstallationAreaDiagnosticMessage As String = ""
        Dim strInstallationAreaPath As String = ""
        Me.blnTransferFailed = False

        ' Create and assign my MyWebFileTransfer object
        Try
            ' Create my job filename.
            Dim strMasterJobFileName As String = System.IO.Path.GetDirectoryName(Me.EZPCBQuoteFileName)
            ' The upload and move below expect the master job file beside the project file, named
            ' by job number. A project in "C:\Jobs" with job 12345 gives "C:\Jobs\12345.ezj".
            strMasterJobFileName = strMasterJobFileName & "\" & Me.MyWebJobData.JobNumber.ToString() & ".ezj"

            Dim strJobDetailsMessage As String = ""

            ' Only Untrusted users upload directly. Vendor users move the file into the
            ' DirectToFloor LockedFiles folder, or upload it when that folder cannot be found. Any
            ' other category takes neither branch.
            If Me.MyWebUserData.UserCatagory = WebServices.UserType.Untrusted Then
                ' Call my web upload method and transfer my master bin file to my 
                ' web server.
                Try
                    ' This form is only passed to WebFileTransfer; this method does not show it.
                    Dim frm As New Windows.Forms.Form()
                    frm.Width = 400
                    frm.Height = 400
                    frm.Left = 200
                    frm.Top = 200

                    Dim wft As New WebFileTransfer(frm, True)
                    wft.UploadFile(strMasterJobFileName, "")

                    ' Job Details sucessfully submitted to server.
                    strJobDetailsMessage = "Job details successfully submitted to TeldeVan."
                    MessageBox.Show(strJobDetailsMessage, _
                        "Job Details OK", MessageBoxButtons.OK, _
                        MessageBoxIcon.Information)

                    ' This replaces the "number name" value set in SaveMasterBinFile with the job
                    ' number alone.
                    Me.SetEZPCBQuoteProperty("JobNumber", Me.MyWebJobData.JobNumber.ToString())

                    ' Load the Quote request into a Web Browser interface control in a 
                    ' floating MDI child form for User viewing.
                    Me.SetEZPCBQuoteProperty("ShowQuoteWindow", strQuoteParametersFileName)

                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                    Me.blnTransferFailed = True
                End Try


            Else
                If Me.MyWebUserData.UserCatagory = WebServices.UserType.Vendor Then
                    ' A stored folder is reused without asking. If the user cancels, the name
                    ' stays empty, Directory.Exists returns False, and the file is uploaded
                    ' instead.
                    If DirectToFloor_LockedFilesDirectoryName = "" Then
                        ' Let the user browse for the LockedFiles folder.
                        Dim fbd As New FolderBrowserDialog()

                        ' Start in the default DirectToFloor folder under the
                        ' LocalApplicationData special folder, if it exists.
                        Dim DefaultBinFilePath As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) _
                            & "\TeldeVan\DirectToFloor"
                        If IO.Directory.Exists(DefaultBinFilePath) Then
                            fbd.SelectedPath = DefaultBinFilePath
                        Else
                            fbd.SelectedPath = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
                        End If

                        ' Assign the user a message explaining action to take.
                        fbd.Description = "Please locate ""DirectToFloor"" LockedFolders directory."
                        ' Launch browse window for folder and get selection results.
                        Select Case fbd.ShowDialog
                            ' Only OK stores the folder, both here and in the project data, so
                            ' later jobs skip this dialog.
                            Case Windows.Forms.DialogResult.OK
                                ' Set the property only if OK was pressed.
                                DirectToFloor_LockedFilesDirectoryName = fbd.SelectedPath
                                ' Save the selected directory information to the
                                ' project data store for use the next
                                ' time this form is opened.
                                Me.SetEZPCBQuoteProperty("DirectToFloor_LockedFilesDirectoryName", DirectToFloor_LockedFilesDirectoryName)
                                MessageBox.Show("You have successfully created a link to " _
                                    & "the ""DirectToFloor"" LockedFiles directory.  You " _
                                    & "can unlock the job file using the ""DirectToFloor"" program.", _
                                    "LockedFiles Link Successful", MessageBoxButtons.OK, _
                                    MessageBoxIcon.Information)

                            Case Windows.Forms.DialogResult.Cancel
                                MessageBox.Show("You have not identified the ""DirectToFloor"" " _
                                    & "LockedFiles directory.  You will not be able to use the " _
                                    & "files generated by EZPCBQuote until you retrieve the " _
                                    & "files from the TeldeVan server.", "LockedFiles Folder " _
                                    & "Not Identified", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Select
                    End If

                    If IO.Directory.Exists(DirectToFloor_LockedFilesDirectoryName) Then
                        'Move the file to the DirectToFloor
                        'Locked Files directory.
                        Try
                            ' File.Move throws if a file with that job number already exists in
                            ' the folder. The message is shown, the file stays where it was and
                            ' the request stops.
                            IO.File.Move(strMasterJobFileName, DirectToFloor_LockedFilesDirectoryName _
                                & "\" & Me.MyWebJobData.JobNumber.ToString() & ".ezj")
                            MessageBox.Show("Job successfully moved to ""DirectToFloor"" LockedFiles directory." _
                                & vbNewLine & vbNewLine & "You can unlock the job using the ""DirectToFloor"" " _
                                & "program.", "Job Saved To ""DirectToFloor""", MessageBoxButtons.OK, _
                                MessageBoxIcon.Information)
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                            Me.blnTransferFailed = True
                        End Try


                    Else
                        ' Call my web upload method and transfer my file to my 
                        ' web server.
                        Dim frm As New Windows.Forms.Form()
                        frm.Width = 400
                        frm.Height = 400
                        frm.Left = 200
                        frm.Top = 200

                        Dim wft As New WebFileTransfer(frm, True)
                        wft.UploadFile(strMasterJobFileName, "")


                        ' Job Details sucessfully submitted to server.
                        strJobDetailsMessage = "Job details successfully submitted to TeldeVan." _
                            & vbNewLine & vbNewLine & "You can retrieve and unlock the job files " _
                            & "using ""DirectToFloor""."
                        MessageBox.Show(strJobDetailsMessage, _
                            "Job Details OK", MessageBoxButtons.OK, _
                            MessageBoxIcon.Information)

                    End If

                End If

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Me.blnTransferFailed = True

        End Try

    End Sub
    ''' <summary>
    ''' Updates the form report with the job name, revision, user ID and quote number
    ''' and saves the template file.
    ''' </summary>
    ''' <param name="strFileName">
    ''' The form report file name.</param>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)
        ' Rules file will be the template file.
        Dim xmlTemplateFile As New Xml.XmlDocument()
        ' The form report is read from XMZFormName and saved back to that same file.
        xmlTemplateFile = Me.GetXMLDocument(Me.XMZFormName)
        ' Update the form report file, saving it
        ' after file modification has been completed.
        ' Add the xml nodes and data.
        Dim xmlnListValidFormNodes As Xml.XmlNode = XMLReportFile.GetXMLNode _
            (xmlTemplateFile, "DFMRules, Request_Quote")
        If xmlnListValidFormNodes IsNot xmlTemplateFile.DocumentElement Then
            ' Check if xmlnListValidFormNodes node has children, then
            ' remove them.
            If xmlnListValidFormNodes.HasChildNodes Then
                ' The node is rebuilt with exactly these four children in this order, and any
                ' other child of Request_Quote is dropped.
                xmlnListValidFormNodes.RemoveAll()
            End If

            Dim xmlElementJobName As Xml.XmlElement = xmlTemplateFile.CreateElement("JobName")
            xmlElementJobName.InnerText = Me.txtJobName.Text
            xmlnListValidFormNodes.AppendChild(xmlElementJobName)

            Dim xmlElementRevision As Xml.XmlElement = xmlTemplateFile.CreateElement("Revision")
            xmlElementRevision.InnerText = Me.txtRevision.Text
            xmlnListValidFormNodes.AppendChild(xmlElementRevision)

            Dim xmlElementEZPCBQuoteUserID As Xml.XmlElement = xmlTemplateFile.CreateElement("EZPCBQuoteUserID")
            xmlElementEZPCBQuoteUserID.InnerText = Me.lblEZPCBQuoteUserID.Text
            xmlnListValidFormNodes.AppendChild(xmlElementEZPCBQuoteUserID)

            Dim xmlElementQuoteNumber As Xml.XmlElement = xmlTemplateFile.CreateElement("QuoteNumber")
            ' The label starts as "TBD", so before a quote is requested "TBD" is saved here and
            ' loaded back into the label by LoadDFMControlFromFormReport.
            xmlElementQuoteNumber.InnerText = Me.lblQuoteNumber.Text
            xmlnListValidFormNodes.AppendChild(xmlElementQuoteNumber)

            Me.SetEZPCBQuoteProperty("SaveXMZFile", Me.XMZFormName & _
                "|" & xmlTemplateFile.InnerXml)
        End If

    End Sub
End Class
