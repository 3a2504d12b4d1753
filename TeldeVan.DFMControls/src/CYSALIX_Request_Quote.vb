' Gathers a job name, revision and user ID, builds a quote-parameters XML document from the
' current DFM rule settings, and then requests a quote. Requesting a quote means getting a job
' number from a web service, saving an encrypted master file, and then uploading that file or
' moving it into a locked-files folder. StartDFMStep loads the saved fields once and calls
' PerformCheck, which asks the host for the user ID and exe version; the answers come back later
' through ProcessDFMResults. The click handler then runs RequestQuote, which calls
' UpdateFormReport, BuildMyWebUserData, RetrieveMyWebJobData, SaveMasterBinFile and
' TransferFileToWebServer in that order, each step relying on fields set by the one before. All
' XML is read and written through SetEZPCBQuoteProperty, with "GetXMLString" leaving text in
' m_XMLString and "SaveXMZFile" taking a "path|xml" string.
Imports TeldeVan.Comm
Imports System.Security.Cryptography
Imports System.IO

Public Class CYSALIX_Request_Quote
    Inherits TeldeVan.DFMControls.DFMUserControl

    ''' <summary>
    ''' Makes StartDFMStep restore the saved fields only on its first call, so values the user typed
    ''' are not overwritten when the step is started again.
    ''' </summary>
    Dim blnMeLoadedAlready As Boolean = False

    ''' <summary>
    ''' Holds the lines returned by ReadDFMResultsFile for the latest host answer; for GetUserID the
    ''' ID is at index 1, and each answer replaces the whole collection.
    ''' </summary>
    Dim cstrDFMResults As New Collections.ObjectModel.Collection(Of String)()
    ''' <summary>
    ''' Shared service object used for the vendor-code check in BuildMyWebUserData and for the
    ''' job-number request in RetrieveMyWebJobData.
    ''' </summary>
    Dim MyWebComm As New WebComm.WebServices
    ''' <summary>
    ''' Rebuilt from scratch on every quote request by BuildMyWebUserData; its UserCatagory later
    ''' decides which transfer branch TransferFileToWebServer takes.
    ''' </summary>
    Dim MyWebUserData As WebComm.WebServices.WebUserData
    ''' <summary>
    ''' Set to Nothing when the job-number request throws; RequestQuote tests for Nothing before any
    ''' step that reads JobNumber or the key material.
    ''' </summary>
    Dim MyWebJobData As WebComm.WebServices.WebJobData
    Dim MyWebFileTransfer As WebFile.WebFileTransfer
#Region "Vars For Master Bin File"
    ''' <summary>
    ''' Key and IV copied from the job-number reply and handed to SaveEncodedMasterFile, so they
    ''' only hold usable values after RetrieveMyWebJobData has succeeded.
    ''' </summary>
    Dim MySymmetricKey() As Byte
    Dim MySymmetricIV() As Byte
    ''' <summary>
    ''' Set by TransferFileToWebServer when the job file could not be uploaded or moved, so
    ''' RequestQuote stops.
    ''' </summary>
    Dim blnTransferFailed As Boolean = False
    Dim encoding As System.Text.Encoding = System.Text.Encoding.UTF8
#End Region
    ''' <summary>
    ''' Ordered names of the top-level quote-parameter elements, filled by
    ''' InitializeQuoteParametersXMLFile; PopulateQuoteParametersXMLFile walks the same list, so
    ''' initialization must run first or nothing gets filled.
    ''' </summary>
    Dim cstrQuoteParameters As New Collections.ObjectModel.Collection(Of String)
    ''' <summary>
    ''' Empty until PerformCheck sets it to QuoteParameters.xmz in TempDirectory; the populate step,
    ''' BuildMyWebUserData and the quote window all read the file through this path.
    ''' </summary>
    Dim strQuoteParametersFileName As String = ""

    Private Sub btnRequestQuote_Click(sender As Object, e As EventArgs) Handles btnRequestQuote.Click
        RequestQuote()
    End Sub

    Private Sub CYSALIX_Request_Quote_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Restores the saved job fields from the DFMRules/Request_Quote node of the form report;
    ''' strControlText is not read. An empty JobName leaves the text box as it is, an empty Revision
    ''' becomes "A", and the stored user ID is skipped because the label is filled from the
    ''' GetUserID answer instead.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        Dim myXMLDoc As New System.Xml.XmlDocument
        myXMLDoc = GetXMLDocument(XMZFormName)
        Dim myXMLNode As System.Xml.XmlNode = XMLReportFile.GetXMLNode(myXMLDoc, "DFMRules, Request_Quote")
        ' GetXMLNode hands back the document element when the path is not found, so this
        ' comparison is the not-found test used throughout the class.
        If myXMLNode Is myXMLDoc.DocumentElement Then Exit Sub

        If myXMLNode.HasChildNodes = True Then
            For Each myChildNode As System.Xml.XmlNode In myXMLNode.ChildNodes
                Select Case myChildNode.Name
                    Case "JobName"
                        If myChildNode.InnerText <> "" Then
                            txtJobName.Text = myChildNode.InnerText
                        End If
                    Case "Revision"
                        If myChildNode.InnerText <> "" Then
                            txtRevision.Text = myChildNode.InnerText
                        Else
                            txtRevision.Text = "A"
                        End If
                    Case "EZPCBQuoteUserID"
                    Case "QuoteNumber"
                        If myChildNode.InnerText <> "" Then
                            lblQuoteNumber.Text = myChildNode.InnerText
                        End If
                End Select
            Next
        End If
    End Sub

    ''' <summary>
    ''' Stores the run mode and titles that RequestQuote later compares to decide whether to advance
    ''' on its own.
    ''' </summary>
    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)
        AutoOrManual = strAutoOrManual
        StopAfter = strStopAfter
        DFMTitle = strDFMTitle
        If blnMeLoadedAlready = False Then
            LoadDFMControlFromFormReport("")
            blnMeLoadedAlready = True
        End If
        PerformCheck()
    End Sub

    ''' <summary>
    ''' Sets the parameters file path, asks the host for the user ID and exe version, pre-fills the
    ''' job name, and builds the parameters file. The host answers arrive through ProcessDFMResults
    ''' under the event arguments "GetUserID" and "GetExeVersion".
    ''' </summary>
    Private Sub PerformCheck()
        strQuoteParametersFileName = TempDirectory & "\" & "QuoteParameters.xmz"

        WF_DFMResults("No", "GetUserID")
        WF_DFMResults("", "GetExeVersion")
        If txtJobName.Text.Length = 0 Then
            ' Path.GetFileName keeps the extension, so "C:\Jobs\board.xmz" gives the job name
            ' "board.xmz"; an empty EZPCBQuoteFileName leaves the box blank.
            If EZPCBQuoteFileName <> "" Then txtJobName.Text = System.IO.Path.GetFileName(EZPCBQuoteFileName)
            txtJobName.Focus()
        Else
            txtRevision.Focus()
        End If
        ' Order matters: the skeleton file must exist on the host and cstrQuoteParameters must be
        ' filled before the populate step reads both back.
        InitializeQuoteParametersXMLFile()
        PopulateQuoteParametersXMLFile()
        WF_DFMResults("Yes", "")
    End Sub
    ''' <summary>
    ''' Handles host answers to the requests made in PerformCheck, choosing the action by the text
    ''' before the first comma of the event argument.
    ''' </summary>
    Public Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)
        Dim strProcessWhat As String = ""

        ' Only the first comma-separated field is used and trimmed, so "GetUserID, extra" selects
        ' "GetUserID"; an argument without a comma is used whole.
        If DoDFM_EventArgument.IndexOf(","c) <> -1 Then
            Dim strEventArguments = DoDFM_EventArgument.Split(","c)
            strProcessWhat = strEventArguments(0).Trim
        Else
            strProcessWhat = DoDFM_EventArgument
        End If

        Select Case strProcessWhat
            Case "GetUserID"
                If cstrDFMResults.Count <> 0 Then cstrDFMResults.Clear()
                cstrDFMResults = ReadDFMResultsFile(strReturnedFromVMEZQ)
                ' The ID sits at index 1, so at least two lines are required; with zero or one
                ' line an error is shown and the label keeps its previous text.
                If cstrDFMResults.Count <= 1 Then
                    Dim msg As String = "Could not retrieve EZPCBQuote User ID"
                    Dim caption As String = "Error retrieving EZPCBQuote User ID"
                    Dim buttons As MessageBoxButtons = MessageBoxButtons.OK
                    Dim icon As MessageBoxIcon = MessageBoxIcon.Error
                    MessageBox.Show(msg, caption, buttons, icon)
                    Exit Sub
                End If

                ' This label is the ID source for BuildMyWebUserData and the value
                ' UpdateFormReport writes back to the form report.
                lblEZPCBQuoteUserID.Text = cstrDFMResults.Item(1).Trim
                ' "???" is the marker for a missing or invalid ID. BuildMyWebUserData checks for
                ' the same text and then refuses the request.
                If lblEZPCBQuoteUserID.Text = "???" Then
                    Dim msg As String = "Your copy of EZPCBQuote does not contain a valid User ID.  You will need a valid User ID before you can request a Quote.  Please contact TeldeVan and request a valid User ID."
                    Dim caption As String = "Invalid User ID or User ID Not Installed"
                    Dim buttons As MessageBoxButtons = MessageBoxButtons.OK
                    Dim icon As MessageBoxIcon = MessageBoxIcon.Error
                    MessageBox.Show(msg, caption, buttons, icon)
                    Exit Sub
                End If
            ' The version lines are only kept in cstrDFMResults, replacing the user ID lines read
            ' earlier.
            Case "GetExeVersion"
                If cstrDFMResults.Count <> 0 Then cstrDFMResults.Clear()
                cstrDFMResults = ReadDFMResultsFile(strReturnedFromVMEZQ)
            ' Listed so a "SaveBinFile" answer is accepted quietly instead of falling into the
            ' programmer alert below.
            Case "SaveBinFile"
            Case Else
                MessageBox.Show("Additional cases need to be handled in LOST_Request_Quote; ProcessDFMResults;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' Writes an empty skeleton: an XML declaration, a QuoteParameters root, one empty element per
    ''' name in cstrQuoteParameters, and empty child elements taken from
    ''' GetQuoteParameterChildNodes. The element order follows the order of the Add calls.
    ''' </summary>
    Private Sub InitializeQuoteParametersXMLFile()
        Dim myXMLDoc As New System.Xml.XmlDocument()

        ' Create the xml declaration statement
        Dim PI As System.Xml.XmlDeclaration = myXMLDoc.CreateXmlDeclaration("1.0", "UTF-8", "yes")
        myXMLDoc.AppendChild(PI)

        ' Create the root element
        Dim root As System.Xml.XmlElement = myXMLDoc.CreateElement("QuoteParameters")

        ' Clearing first keeps repeated PerformCheck runs from adding every name twice, which
        ' would create duplicate sections.
        If cstrQuoteParameters.Count <> 0 Then cstrQuoteParameters.Clear()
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
        For Each strNext In cstrQuoteParameters
            Dim myXMLElement = myXMLDoc.CreateElement(strNext)
            myXMLElement.InnerText = ""
            Dim myXMLItems As New Collections.ObjectModel.Collection(Of String)
            myXMLItems = GetQuoteParameterChildNodes(strNext)
            For Each strItem In myXMLItems
                Dim myXMLSecondLevelElement = myXMLDoc.CreateElement(strItem)
                myXMLSecondLevelElement.InnerText = ""
                myXMLElement.AppendChild(myXMLSecondLevelElement)
            Next
            root.AppendChild(myXMLElement)
        Next

        myXMLDoc.AppendChild(root)

        ' The host receives the target path and the XML in one string, separated by "|".
        SetEZPCBQuoteProperty("SaveXMZFile", strQuoteParametersFileName & "|" & myXMLDoc.InnerXml)
    End Sub

    ''' <summary>
    ''' Reloads the skeleton from the host, loads the form report as the source of DFM settings, and
    ''' fills each section in list order. The file is saved again after every section, so a section
    ''' that stops the method early keeps all earlier sections on disk.
    ''' </summary>
    Private Sub PopulateQuoteParametersXMLFile()
        Dim myXMLDoc As New System.Xml.XmlDocument
        Try
            SetEZPCBQuoteProperty("GetXMLString", strQuoteParametersFileName)
            ' A parse error is only reported; the loop below still runs against whatever myXMLDoc
            ' holds.
            myXMLDoc.LoadXml(m_XMLString)
        Catch xmlex As System.Xml.XmlException
            MessageBox.Show(xmlex.Message)
        End Try

        ' Second document: the form report, whose DFMRules branch supplies the cost tiers, drill
        ' sizes and rout data copied below.
        SetEZPCBQuoteProperty("GetXMLString", XMZFormName)
        Dim XMLDocDFMSettings As New System.Xml.XmlDocument
        Try
            XMLDocDFMSettings.LoadXml(m_XMLString)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        For Each strNext In cstrQuoteParameters
            Dim myQuoteParameterNode = XMLReportFile.GetXMLNode(myXMLDoc, strNext)
            ' A missing top-level section stops the whole method, so later sections stay as empty
            ' skeleton elements.
            If myQuoteParameterNode Is myXMLDoc.DocumentElement Then
                MessageBox.Show("Could not find XML node called: " & strNext, "XML Node not found.", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            Select Case strNext
                ' The three plain sections get a single text value from the culture name, vendor
                ' name and rule-set name held by the base control.
                Case "CultureInfo"
                    myQuoteParameterNode.InnerText = ""
                    myQuoteParameterNode.InnerText = m_DFMRuleSetCulture.Name
                Case "PCBVendorName"
                    myQuoteParameterNode.InnerText = ""
                    myQuoteParameterNode.InnerText = VendorName
                Case "DFMRuleSetName"
                    myQuoteParameterNode.InnerText = ""
                    myQuoteParameterNode.InnerText = RuleSetName
                Case "GeneralPCBInfo"
                    Dim cstrChildCriteria As New Collections.ObjectModel.Collection(Of String)
                    cstrChildCriteria = GetQuoteParameterChildNodes(strNext)
                    For Each strNextChild In cstrChildCriteria
                        ' Paths are comma-separated parent and child names, for example
                        ' "GeneralPCBInfo, BoardWidth"; a child missing from the file is skipped
                        ' without a message.
                        Dim myChildCriteriaNode = XMLReportFile.GetXMLNode(myXMLDoc, strNext & ", " & strNextChild)
                        If myChildCriteriaNode Is myXMLDoc.DocumentElement Then Continue For
                        Select Case myChildCriteriaNode.Name
                            Case "NumberOfBoardLayers"
                                myChildCriteriaNode.InnerText = ""
                                myChildCriteriaNode.InnerText = GetNumberOfBoardLayers().ToString
                            Case "BoardWidth"
                                myChildCriteriaNode.InnerText = ""
                                myChildCriteriaNode.InnerText = GetBoardWidth()
                            Case "BoardHeight"
                                myChildCriteriaNode.InnerText = ""
                                myChildCriteriaNode.InnerText = GetBoardHeight()
                            Case "BoardArea"
                                myChildCriteriaNode.InnerText = ""
                                myChildCriteriaNode.InnerText = GetBoardArea()
                            Case "SurfaceFinish"
                                myChildCriteriaNode.InnerText = ""
                                myChildCriteriaNode.InnerText = GetSurfaceFinish()
                            Case "BoardThickness"
                                myChildCriteriaNode.InnerText = ""
                                myChildCriteriaNode.InnerText = GetBoardThickness()
                            ' Inner and outer copper thickness are both filled from
                            ' GetCopperWeight, so the two elements always carry the same text.
                            Case "CopperThicknessInner"
                                myChildCriteriaNode.InnerText = ""
                                myChildCriteriaNode.InnerText = GetCopperWeight()
                            Case "CopperThicknessOuter"
                                myChildCriteriaNode.InnerText = ""
                                myChildCriteriaNode.InnerText = GetCopperWeight()
                            Case "SilkScreenColorTop"
                                myChildCriteriaNode.InnerText = ""
                                myChildCriteriaNode.InnerText = GetSilkScreenColor("Top")
                            Case "SilkScreenColorBottom"
                                myChildCriteriaNode.InnerText = ""
                                myChildCriteriaNode.InnerText = GetSilkScreenColor("Bottom")
                            Case "SolderMaskTop"
                                myChildCriteriaNode.InnerText = ""
                                myChildCriteriaNode.InnerText = GetSolderMask("Top")
                            Case "SolderMaskBottom"
                                myChildCriteriaNode.InnerText = ""
                                myChildCriteriaNode.InnerText = GetSolderMask("Bottom")
                            Case Else
                                MessageBox.Show("Additional cases need to be handled in LOST_Request_Quote; PopulateQuoteParametersXMLFile;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Select
                    Next
                Case "MinimumTraceWidth"
                    Dim cstrChildCriteria As New Collections.ObjectModel.Collection(Of String)
                    cstrChildCriteria = GetQuoteParameterChildNodes(strNext)
                    For Each strNextChild In cstrChildCriteria
                        Dim myChildCriteriaNode = XMLReportFile.GetXMLNode(myXMLDoc, strNext & ", " & strNextChild)
                        If myChildCriteriaNode Is myXMLDoc.DocumentElement Then Continue For
                        Select Case myChildCriteriaNode.Name
                            Case "HighestCost"
                                ' Old children are removed so a rerun does not nest a second copy.
                                ' The tier's inner XML is then copied from
                                ' DFMRules/Minimum_Trace_Width/<tier>. A missing tier ends the
                                ' method before this section is saved.
                                If myChildCriteriaNode.HasChildNodes = True Then myChildCriteriaNode.RemoveAll()
                                Dim xml_MTWRequirement_HC = XMLReportFile.GetXMLNode(XMLDocDFMSettings, "DFMRules, Minimum_Trace_Width, " & myChildCriteriaNode.Name)
                                If xml_MTWRequirement_HC IsNot XMLDocDFMSettings.DocumentElement Then
                                    myChildCriteriaNode.InnerXml = xml_MTWRequirement_HC.InnerXml
                                Else
                                    MessageBox.Show("Could not retrieve the xml_MTWRequirement_HC node." & ControlChars.CrLf & ControlChars.CrLf & "This is a fatal error.  Please contact TeldeVan Technical Support.", "Node Not Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Exit Sub
                                End If
                            Case "MediumCost"
                                If myChildCriteriaNode.HasChildNodes = True Then myChildCriteriaNode.RemoveAll()
                                Dim xml_MTWRequirement_MC = XMLReportFile.GetXMLNode(XMLDocDFMSettings, "DFMRules, Minimum_Trace_Width, " & myChildCriteriaNode.Name)
                                If xml_MTWRequirement_MC IsNot XMLDocDFMSettings.DocumentElement Then
                                    myChildCriteriaNode.InnerXml = xml_MTWRequirement_MC.InnerXml
                                Else
                                    MessageBox.Show("Could not retrieve the xml_MTWRequirement_MC node." & ControlChars.CrLf & ControlChars.CrLf & "This is a fatal error.  Please contact TeldeVan Technical Support.", "Node Not Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Exit Sub
                                End If
                            Case "LowestCost"
                                If myChildCriteriaNode.HasChildNodes = True Then myChildCriteriaNode.RemoveAll()
                                Dim xml_MTWRequirement_LC = XMLReportFile.GetXMLNode(XMLDocDFMSettings, "DFMRules, Minimum_Trace_Width, " & myChildCriteriaNode.Name)
                                If xml_MTWRequirement_LC IsNot XMLDocDFMSettings.DocumentElement Then
                                    myChildCriteriaNode.InnerXml = xml_MTWRequirement_LC.InnerXml
                                Else
                                    MessageBox.Show("Could not retrieve the xml_MTWRequirement_LC node." & ControlChars.CrLf & ControlChars.CrLf & "This is a fatal error.  Please contact TeldeVan Technical Support.", "Node Not Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Exit Sub
                                End If
                        End Select
                    Next
                ' Same tier copy as the trace-width section, but read from
                ' DFMRules/Minimum_Spacing.
                Case "MinimumSpacing"
                    Dim cstrChildCriteria As New Collections.ObjectModel.Collection(Of String)
                    cstrChildCriteria = GetQuoteParameterChildNodes(strNext)
                    For Each strNextChild In cstrChildCriteria
                        Dim myChildCriteriaNode = XMLReportFile.GetXMLNode(myXMLDoc, strNext & ", " & strNextChild)
                        If myChildCriteriaNode Is myXMLDoc.DocumentElement Then Continue For
                        Select Case myChildCriteriaNode.Name
                            Case "HighestCost"
                                If myChildCriteriaNode.HasChildNodes = True Then myChildCriteriaNode.RemoveAll()
                                Dim xml_MSRequirement_HC = XMLReportFile.GetXMLNode(XMLDocDFMSettings, "DFMRules, Minimum_Spacing, " & myChildCriteriaNode.Name)
                                If xml_MSRequirement_HC IsNot XMLDocDFMSettings.DocumentElement Then
                                    myChildCriteriaNode.InnerXml = xml_MSRequirement_HC.InnerXml
                                Else
                                    MessageBox.Show("Could not retrieve the xml_MSRequirement_HC node." & ControlChars.CrLf & ControlChars.CrLf & "This is a fatal error.  Please contact TeldeVan Technical Support.", "Node Not Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Exit Sub
                                End If
                            Case "MediumCost"
                                If myChildCriteriaNode.HasChildNodes = True Then myChildCriteriaNode.RemoveAll()
                                Dim xml_MSRequirement_MC = XMLReportFile.GetXMLNode(XMLDocDFMSettings, "DFMRules, Minimum_Spacing, " & myChildCriteriaNode.Name)
                                If xml_MSRequirement_MC IsNot XMLDocDFMSettings.DocumentElement Then
                                    myChildCriteriaNode.InnerXml = xml_MSRequirement_MC.InnerXml
                                Else
                                    MessageBox.Show("Could not retrieve the xml_MSRequirement_MC node." & ControlChars.CrLf & ControlChars.CrLf & "This is a fatal error.  Please contact TeldeVan Technical Support.", "Node Not Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Exit Sub
                                End If
                            Case "LowestCost"
                                If myChildCriteriaNode.HasChildNodes = True Then myChildCriteriaNode.RemoveAll()
                                Dim xml_MSRequirement_LC = XMLReportFile.GetXMLNode(XMLDocDFMSettings, "DFMRules, Minimum_Spacing, " & myChildCriteriaNode.Name)
                                If xml_MSRequirement_LC IsNot XMLDocDFMSettings.DocumentElement Then
                                    myChildCriteriaNode.InnerXml = xml_MSRequirement_LC.InnerXml
                                Else
                                    MessageBox.Show("Could not retrieve the xml_MSRequirement_LC node." & ControlChars.CrLf & ControlChars.CrLf & "This is a fatal error.  Please contact TeldeVan Technical Support.", "Node Not Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Exit Sub
                                End If
                        End Select
                    Next
                ' Drill and rout sections are replaced wholesale: RemoveAll drops the skeleton
                ' children (ToolList and so on) and then the settings node's inner XML is copied
                ' in. If the settings node is missing, the section stays empty and no message is
                ' shown.
                Case "PlatedDrills"
                    Dim myMainNode = XMLReportFile.GetXMLNode(myXMLDoc, strNext)
                    If myMainNode IsNot myXMLDoc.DocumentElement Then
                        If myMainNode.HasChildNodes = True Then myMainNode.RemoveAll()
                        Dim xml_Only_Preset_Sizes_PD = XMLReportFile.GetXMLNode(XMLDocDFMSettings, "DFMRules, Only_Preset_Sizes, PlatedDrills")
                        If xml_Only_Preset_Sizes_PD IsNot XMLDocDFMSettings.DocumentElement Then myMainNode.InnerXml = xml_Only_Preset_Sizes_PD.InnerXml
                    End If
                Case "NonPlatedDrills"
                    Dim myMainNode = XMLReportFile.GetXMLNode(myXMLDoc, strNext)
                    If myMainNode IsNot myXMLDoc.DocumentElement Then
                        If myMainNode.HasChildNodes = True Then myMainNode.RemoveAll()
                        Dim xml_Only_Preset_Sizes_NPD = XMLReportFile.GetXMLNode(XMLDocDFMSettings, "DFMRules, Only_Preset_Sizes, NonPlatedDrills")
                        If xml_Only_Preset_Sizes_NPD IsNot XMLDocDFMSettings.DocumentElement Then myMainNode.InnerXml = xml_Only_Preset_Sizes_NPD.InnerXml
                    End If
                ' Each of the three rout sections copies the child of DFMRules/Format_Rout_Data
                ' with the same name as the section.
                Case "BoardOutlineRouts"
                    Dim myMainNode = XMLReportFile.GetXMLNode(myXMLDoc, strNext)
                    If myMainNode IsNot myXMLDoc.DocumentElement Then
                        If myMainNode.HasChildNodes = True Then myMainNode.RemoveAll()
                        Dim xml_Format_Rout_Data_BOR = XMLReportFile.GetXMLNode(XMLDocDFMSettings, "DFMRules, Format_Rout_Data, BoardOutlineRouts")
                        If xml_Format_Rout_Data_BOR IsNot XMLDocDFMSettings.DocumentElement Then myMainNode.InnerXml = xml_Format_Rout_Data_BOR.InnerXml
                    End If
                Case "NonPlatedInternalRouts"
                    Dim myMainNode = XMLReportFile.GetXMLNode(myXMLDoc, strNext)
                    If myMainNode IsNot myXMLDoc.DocumentElement Then
                        If myMainNode.HasChildNodes = True Then myMainNode.RemoveAll()
                        Dim xml_Format_Rout_Data_NPIR = XMLReportFile.GetXMLNode(XMLDocDFMSettings, "DFMRules, Format_Rout_Data, NonPlatedInternalRouts")
                        If xml_Format_Rout_Data_NPIR IsNot XMLDocDFMSettings.DocumentElement Then myMainNode.InnerXml = xml_Format_Rout_Data_NPIR.InnerXml
                    End If
                Case "PlatedInternalRouts"
                    Dim myMainNode = XMLReportFile.GetXMLNode(myXMLDoc, strNext)
                    If myMainNode IsNot myXMLDoc.DocumentElement Then
                        If myMainNode.HasChildNodes = True Then myMainNode.RemoveAll()
                        Dim xml_Format_Rout_Data_PIR = XMLReportFile.GetXMLNode(XMLDocDFMSettings, "DFMRules, Format_Rout_Data, PlatedInternalRouts")
                        If xml_Format_Rout_Data_PIR IsNot XMLDocDFMSettings.DocumentElement Then myMainNode.InnerXml = xml_Format_Rout_Data_PIR.InnerXml
                    End If
                ' The test-point counts are written as fixed text, "553" for top and "0" for
                ' bottom, whatever the board data is.
                Case "ElectricalTestPoints"
                    Dim cstrChildCriteria As New Collections.ObjectModel.Collection(Of String)
                    cstrChildCriteria = GetQuoteParameterChildNodes(strNext)
                    For Each strNextChild In cstrChildCriteria
                        Dim myChildCriteriaNode = XMLReportFile.GetXMLNode(myXMLDoc, strNext & ", " & strNextChild)
                        If myChildCriteriaNode Is myXMLDoc.DocumentElement Then Continue For
                        Select Case myChildCriteriaNode.Name
                            Case "TopCopperQty"
                                myChildCriteriaNode.InnerText = "553"
                            Case "BottomCopperQty"
                                myChildCriteriaNode.InnerText = "0"
                        End Select
                    Next
            End Select
            ' Saving inside the loop keeps the host's file current after each completed section.
            SetEZPCBQuoteProperty("SaveXMZFile", strQuoteParametersFileName & "|" & myXMLDoc.InnerXml)
        Next
    End Sub

    ''' <summary>
    ''' Maps a section name to its child element names, using the same names in the skeleton and in
    ''' the populate step. The three plain sections return an empty collection, and an unknown name
    ''' shows a programmer alert and also returns an empty collection; a new collection is built on
    ''' every call.
    ''' </summary>
    Private Function GetQuoteParameterChildNodes(ByVal strParentNodeName As String) As Collections.ObjectModel.Collection(Of String)
        Dim cstrResults As New Collections.ObjectModel.Collection(Of String)
        Select Case strParentNodeName
            Case "CultureInfo", "PCBVendorName", "DFMRuleSetName"
            Case "GeneralPCBInfo"
                cstrResults.Add("NumberOfBoardLayers")
                cstrResults.Add("BoardWidth")
                cstrResults.Add("BoardHeight")
                cstrResults.Add("BoardArea")
                cstrResults.Add("SurfaceFinish")
                cstrResults.Add("BoardThickness")
                cstrResults.Add("CopperThicknessInner")
                cstrResults.Add("CopperThicknessOuter")
                cstrResults.Add("SilkScreenColorTop")
                cstrResults.Add("SilkScreenColorBottom")
                cstrResults.Add("SolderMaskTop")
                cstrResults.Add("SolderMaskBottom")
            Case "MinimumTraceWidth"
                cstrResults.Add("HighestCost")
                cstrResults.Add("MediumCost")
                cstrResults.Add("LowestCost")
            Case "MinimumSpacing"
                cstrResults.Add("HighestCost")
                cstrResults.Add("MediumCost")
                cstrResults.Add("LowestCost")
            Case "PlatedDrills"
                cstrResults.Add("ToolList")
                cstrResults.Add("SmallestDrillSize")
                cstrResults.Add("TotalHoleCount")
            Case "NonPlatedDrills"
                cstrResults.Add("ToolList")
                cstrResults.Add("SmallestDrillSize")
                cstrResults.Add("TotalHoleCount")
            Case "BoardOutlineRouts"
                cstrResults.Add("ToolList")
                cstrResults.Add("SmallestRoutSize")
                cstrResults.Add("TotalNumberOfPaths")
                cstrResults.Add("TotalPathLength")
            Case "NonPlatedInternalRouts"
                cstrResults.Add("ToolList")
                cstrResults.Add("SmallestRoutSize")
                cstrResults.Add("TotalNumberOfPaths")
                cstrResults.Add("TotalPathLength")
            Case "PlatedInternalRouts"
                cstrResults.Add("ToolList")
                cstrResults.Add("SmallestRoutSize")
                cstrResults.Add("TotalNumberOfPaths")
                cstrResults.Add("TotalPathLength")
            Case "ElectricalTestPoints"
                cstrResults.Add("TopCopperQty")
                cstrResults.Add("BottomCopperQty")
            Case Else
                MessageBox.Show("Additional cases need to be handled in LOST_Request_Quote; GetQuoteParameterChildNodes;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
        Return cstrResults
    End Function

    ''' <summary>
    ''' Runs the whole request and stops at the first failure. The failures checked are a non-"OK"
    ''' result from BuildMyWebUserData, a Nothing job reply, or a failed transfer; SaveMasterBinFile
    ''' has no result checked. On success it marks the step OK, enables Next, disables Float, and in
    ''' Auto mode advances unless this step is the StopAfter step.
    ''' </summary>
    Private Sub RequestQuote()
        ' Saved first so that the form report read back in BuildMyWebUserData holds the current
        ' job name and revision. The quote number saved here is the label text from before this
        ' request, because RetrieveMyWebJobData sets the label afterwards.
        UpdateFormReport(XMZFormName)
        Dim strResult As String = BuildMyWebUserData()
        If strResult = "OK" Then
            RetrieveMyWebJobData()
            If MyWebJobData Is Nothing Then Exit Sub
            SaveMasterBinFile()
            TransferFileToWebServer()
            If blnTransferFailed Then Exit Sub

            DFMStatus = "OK"
            SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
            SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")

            If AutoOrManual = "Auto" Then
                If StopAfter <> DFMTitle Then
                    SetEZPCBQuoteProperty("Advance", "True")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills MyWebUserData and returns "OK" or "Error". It checks the user ID, then the job name,
    ''' then the revision, and stops with a message at the first that fails. After that it attaches
    ''' the DLL version, the form report XML, the quote parameters XML and a SHA-512 hash of the
    ''' form report file.
    ''' </summary>
    Private Function BuildMyWebUserData() As String
        MyWebUserData = New TeldeVan.Comm.WebComm.WebServices.WebUserData
        Try
            Me.Cursor = Cursors.WaitCursor
            ' With "???", no quote can be requested and this returns "Error".
            If lblEZPCBQuoteUserID.Text <> "???" Then
                MyWebUserData.UserID = lblEZPCBQuoteUserID.Text
                ' The label holds at least three characters here ("TBD" by default, or an ID). A
                ' shorter text would throw here and end in the Catch below with "Error". Only IDs
                ' starting with "100" are checked with IsVendorLockCode; all others are
                ' TeldeVanUser.
                If lblEZPCBQuoteUserID.Text.Substring(0, 3) = "100" Then
                    Dim tmpCode As TeldeVan.Comm.WebComm.WebServices.KeyStatus
                    Dim blnIsVendorCode As Boolean = MyWebComm.IsVendorLockCode(lblEZPCBQuoteUserID.Text, tmpCode)
                    If blnIsVendorCode = True Then
                        MyWebUserData.UserCatagory = TeldeVan.Comm.WebComm.WebServices.UserType.VendorUser
                    Else
                        MyWebUserData.UserCatagory = TeldeVan.Comm.WebComm.WebServices.UserType.TeldeVanUser
                    End If
                Else
                    MyWebUserData.UserCatagory = TeldeVan.Comm.WebComm.WebServices.UserType.TeldeVanUser
                End If
            Else
                MessageBox.Show("You will need a valid User ID before you can request a Quote.", "Invalid User ID or User ID Not Installed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return "Error"
            End If
            If txtJobName.Text.Length = 0 Then
                MessageBox.Show("The ""Job Name"" text box cannot be blank.  Please enter a Job Name and try again.", "Job Name Cannot Be Blank", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtJobName.Focus()
                Return "Error"
            End If
            MyWebUserData.JobName = txtJobName.Text
            ' The job file name is set to the same text as the job name.
            MyWebUserData.JobFileName = txtJobName.Text
            If txtRevision.Text.Length = 0 Then
                MessageBox.Show("The ""Revision"" text box cannot be blank.  Please enter a ""Revision Value"" (such as ""A"", ""1"", etc. and try again.", "Revision Cannot Be Blank", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtRevision.Focus()
                Return "Error"
            End If
            MyWebUserData.JobRev = txtRevision.Text
            MyWebUserData.VendorRuleSetID = RuleSetID

            ' The version comes from a DLL beside the executable that is named after the executing
            ' assembly, for example "C:\App" and "Foo" give "C:\App\Foo.dll"; if that file is
            ' missing, the call throws and the outer Catch returns "Error".
            Dim strExePath = Trim(Application.StartupPath)
            Dim MyAssemblyName As System.Reflection.AssemblyName = System.Reflection.AssemblyName.GetAssemblyName(strExePath & "\" & Reflection.Assembly.GetExecutingAssembly.GetName.Name & ".dll")
            MyWebUserData.DLLVersion = MyAssemblyName.Version.ToString

            SetEZPCBQuoteProperty("GetXMLString", XMZFormName)
            Dim myXMLString_FormReport As New System.Xml.XmlDocument
            Try
                myXMLString_FormReport.LoadXml(m_XMLString)
            Catch ex As System.Exception
                MessageBox.Show(ex.Message) : Return "Error"
            End Try
            ' JobParameters carries the whole form report as text, including the Request_Quote
            ' node just saved.
            MyWebUserData.JobParameters = myXMLString_FormReport.InnerXml

            SetEZPCBQuoteProperty("GetXMLString", strQuoteParametersFileName)
            Dim myXMLDoc As New System.Xml.XmlDocument
            Try
                myXMLDoc.LoadXml(m_XMLString)
            Catch xmlex As System.Xml.XmlException
                MessageBox.Show(xmlex.Message) : Return "Error"
            End Try
            MyWebUserData.QuoteParameters = myXMLDoc.InnerXml
        Catch ex As System.Exception
            MessageBox.Show(ex.Message)
            Return "Error"
        Finally
            Me.Cursor = Cursors.Default
        End Try

        ' Second stage, reached only when the first Try did not return: it hashes the raw bytes of
        ' the form report file on disk. SHA-512 yields 64 bytes, stored as JobFileHashCode.
        ' FileMode.Open throws on a missing file, which ends in "Error".
        Dim objhash As HashAlgorithm = Nothing
        objhash = New SHA512Managed
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Compute a hash from the file
            Dim fs As FileStream = New FileStream(XMZFormName, FileMode.Open)
            Dim hash() As Byte = objhash.ComputeHash(fs)
            fs.Close()
            ReDim MyWebUserData.JobFileHashCode(hash.GetUpperBound(0))
            MyWebUserData.JobFileHashCode = hash
        Catch ex As System.Exception
            MessageBox.Show(ex.Message) : Return "Error"
        Finally
            Me.Cursor = Cursors.Default
        End Try
        Return "OK"
    End Function

    ''' <summary>
    ''' Sends MyWebUserData to RequestJobNumberV2 and keeps the returned key, IV and job number. On
    ''' any exception it shows the message and every entry of ex.Data, then sets MyWebJobData to
    ''' Nothing as the failure signal for RequestQuote.
    ''' </summary>
    Private Sub RetrieveMyWebJobData()
        MyWebJobData = New TeldeVan.Comm.WebComm.WebServices.WebJobData
        Try
            Me.Cursor = Cursors.WaitCursor
            MyWebJobData = MyWebComm.RequestJobNumberV2(MyWebUserData)
            MySymmetricKey = MyWebJobData.SymmetricKey
            MySymmetricIV = MyWebJobData.SymmetricIV
            lblQuoteNumber.Text = MyWebJobData.JobNumber.ToString
        Catch ex As System.Exception
            MessageBox.Show(ex.Message)
            For Each pair As DictionaryEntry In ex.Data
                MessageBox.Show(pair.Key.ToString & "   " & pair.Value.ToString)
            Next
            MyWebJobData = Nothing
            Exit Sub
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Passes the host the job label as "&lt;job number&gt; &lt;job name&gt;", for example "12345
    ''' board", then the job file name and the save request. It then writes the encrypted master
    ''' file with the key and IV from the job reply. TransferFileToWebServer looks for "&lt;job
    ''' number&gt;.ezj" in the folder of EZPCBQuoteFileName.
    ''' </summary>
    Private Sub SaveMasterBinFile()
        ' Next, prepare to write out the copy XMZ File for DFM File specific to this revision
        Dim ItemNumber As String = "Request Quote"
        Dim strQuoteNumber As String = MyWebJobData.JobNumber.ToString
        SetEZPCBQuoteProperty("JobNumber", strQuoteNumber & " " & txtJobName.Text)
        SetEZPCBQuoteProperty("JobName", EZPCBQuoteFileName)
        SetEZPCBQuoteProperty("SaveMasterBinFile", ItemNumber)
        SaveEncodedMasterFile(MySymmetricKey, MySymmetricIV, EZPCBQuoteFileName, strQuoteNumber)
    End Sub

    ''' <summary>
    ''' Moves the encrypted job file on by user category and records failure in blnTransferFailed
    ''' for RequestQuote. The flag is reset first so a failure from an earlier request does not
    ''' block this one.
    ''' </summary>
    Private Sub TransferFileToWebServer()
        Dim strCheckForJobFileOK As String = ""
        Dim strUnlockedFilesDirectoryName = ""
        Dim strMsgBoxMsg = ""
        blnTransferFailed = False
        Try
            Dim strBinFileName = System.IO.Path.GetDirectoryName(EZPCBQuoteFileName)
            ' For EZPCBQuoteFileName "C:\Jobs\board.xmz" and job number 12345, this gives
            ' "C:\Jobs\12345.ezj".
            strBinFileName = strBinFileName & "\" & MyWebJobData.JobNumber.ToString & ".ezj"
            Dim strMsg As String = ""
            ' TeldeVan users always upload. Vendor users move the file into the locked-files
            ' folder, or upload it when no such folder exists. Any other category does nothing.
            If MyWebUserData.UserCatagory = TeldeVan.Comm.WebComm.WebServices.UserType.TeldeVanUser Then
                ' Try to Upload .BIN file
                Try
                    ' A new, unshown Form sized 400 by 400 at 200,200 is passed to WebFileTransfer
                    ' as its parent.
                    Dim frmParent As New Form
                    frmParent.Width = 400 : frmParent.Height = 400 : frmParent.Left = 200 : frmParent.Top = 200
                    Dim WebFileTransfer As New WebFile.WebFileTransfer(frmParent, True)
                    WebFileTransfer.UploadFile(strBinFileName, "")
                    strMsg = "Job details successfully submitted to TeldeVan."
                    MessageBox.Show(strMsg, "Job Details OK", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    SetEZPCBQuoteProperty("JobNumber", MyWebJobData.JobNumber.ToString)
                    ' After a successful upload, the host gets the bare job number and opens the
                    ' quote window for the parameters file.
                    SetEZPCBQuoteProperty("ShowQuoteWindow", strQuoteParametersFileName)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                    blnTransferFailed = True
                End Try
                Exit Sub
            End If
            If MyWebUserData.UserCatagory = TeldeVan.Comm.WebComm.WebServices.UserType.VendorUser Then
                ' The locked-files folder is asked for only while its name is empty; a chosen
                ' folder is also stored through the host, so later requests skip the dialog. On
                ' Cancel the name stays empty, Directory.Exists fails below, and the file is
                ' uploaded instead.
                If DirectToFloor_LockedFilesDirectoryName = "" Then
                    Dim fbd As New FolderBrowserDialog
                    ' The dialog opens at DirectToFloor under local application data when that
                    ' folder exists, or at local application data itself otherwise.
                    Dim Path As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\" & "TeldeVan\DirectToFloor"
                    If System.IO.Directory.Exists(Path) Then
                        fbd.SelectedPath = Path
                    Else
                        fbd.SelectedPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData)
                    End If
                    fbd.Description = "Please locate ""DirectToFloor"" LockedFolders directory."
                    Select Case fbd.ShowDialog
                        Case DialogResult.OK
                            DirectToFloor_LockedFilesDirectoryName = fbd.SelectedPath
                            SetEZPCBQuoteProperty("DirectToFloor_LockedFilesDirectoryName", DirectToFloor_LockedFilesDirectoryName)
                            MessageBox.Show("You have successfully created a link to the ""DirectToFloor"" LockedFiles directory.  You can unlock the job file using the ""DirectToFloor"" program.", "LockedFiles Link Successful", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case DialogResult.Cancel
                            MessageBox.Show("You have not identified the ""DirectToFloor"" LockedFiles directory.  You will not be able to use the files generated by EZPCBQuote until you retrieve the files from the TeldeVan server.", "LockedFiles Folder Not Identified", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Select
                End If
                If System.IO.Directory.Exists(DirectToFloor_LockedFilesDirectoryName) Then
                    Try
                        ' File.Move throws IOException when the target exists, for example when
                        ' the same job number is moved twice. The message is shown, the file
                        ' stays in place and the request stops.
                        System.IO.File.Move(strBinFileName, DirectToFloor_LockedFilesDirectoryName & "\" & MyWebJobData.JobNumber.ToString & ".ezj")
                        MessageBox.Show("Job successfully moved to ""DirectToFloor"" LockedFiles directory." & ControlChars.CrLf & ControlChars.CrLf & "You can unlock the job using the ""DirectToFloor"" program.", "Job Saved To ""DirectToFloor""", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                        blnTransferFailed = True
                    End Try
                Else
                    ' This vendor upload has no Try of its own; an exception reaches the outer
                    ' Catch, which shows it and sets the failure flag.
                    Dim frmParent As New Form
                    frmParent.Width = 400 : frmParent.Height = 400 : frmParent.Left = 200 : frmParent.Top = 200
                    Dim WebFileTransfer As New WebFile.WebFileTransfer(frmParent, True)
                    WebFileTransfer.UploadFile(strBinFileName, "")
                    strMsg = "Job details successfully submitted to TeldeVan." & ControlChars.CrLf & ControlChars.CrLf & "You can retrieve and unlock the job files using ""DirectToFloor""."
                    MessageBox.Show(strMsg, "Job Details OK", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                Exit Sub
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            blnTransferFailed = True
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the Request_Quote node from the current controls with JobName, Revision,
    ''' EZPCBQuoteUserID and QuoteNumber children, then saves the document. The strFileName
    ''' parameter is not used; it always works on XMZFormName.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)
        Dim myXMLDoc As New System.Xml.XmlDocument
        myXMLDoc = GetXMLDocument(XMZFormName)
        Dim myXMLNode As System.Xml.XmlNode = XMLReportFile.GetXMLNode(myXMLDoc, "DFMRules, Request_Quote")
        If myXMLNode Is myXMLDoc.DocumentElement Then Exit Sub

        ' Removing the old children first keeps each field appearing once; if the node is missing,
        ' the method has already returned and nothing is saved.
        If myXMLNode.HasChildNodes = True Then myXMLNode.RemoveAll()

        Dim myXMLElement_JobName As System.Xml.XmlElement = myXMLDoc.CreateElement("JobName")
        myXMLElement_JobName.InnerText = txtJobName.Text
        myXMLNode.AppendChild(myXMLElement_JobName)

        Dim myXMLElement_Revision As System.Xml.XmlElement = myXMLDoc.CreateElement("Revision")
        myXMLElement_Revision.InnerText = txtRevision.Text
        myXMLNode.AppendChild(myXMLElement_Revision)

        Dim myXMLElement_EZPCBQuoteUserID As System.Xml.XmlElement = myXMLDoc.CreateElement("EZPCBQuoteUserID")
        myXMLElement_EZPCBQuoteUserID.InnerText = lblEZPCBQuoteUserID.Text
        myXMLNode.AppendChild(myXMLElement_EZPCBQuoteUserID)

        Dim myXMLElement_QuoteNumber As System.Xml.XmlElement = myXMLDoc.CreateElement("QuoteNumber")
        myXMLElement_QuoteNumber.InnerText = lblQuoteNumber.Text
        myXMLNode.AppendChild(myXMLElement_QuoteNumber)


        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & myXMLDoc.InnerXml)
    End Sub
End Class
