' Gathers the job name, revision and user ID for a quote request, builds a quote-parameters XML
' file from the saved form report, and then sends the job. StartDFMStep restores the saved fields
' once, then PerformCheck writes an empty quote-parameters skeleton and fills it from the form
' report and the board getters. Pressing the button runs RequestQuote, which saves the form
' report, builds the user data and hash, asks the web service for a job number and key, saves the
' encoded master file, and then uploads or moves it. Each step must succeed before the next one
' runs. The steps share state through the module-level fields.
Imports System.Xml
Imports System.Security.Cryptography
Imports System.Text
Imports System.Collections.ObjectModel
Imports TeldeVan.Comm.WebComm
Imports TeldeVan.Comm.WebFile

Public Class RCCM_Request_Quote
    Inherits DFMUserControl

    ''' <summary>
    ''' Guards the one-time restore in StartDFMStep. Once it is True, later calls to the step keep
    ''' whatever the user has typed instead of reloading the saved values.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' Holds the lines from the most recent results file that ProcessDFMResults read. For a
    ''' GetUserID reply, the second entry (index 1) is the user ID.
    ''' </summary>
    Private cstrDFMResults As New Collection(Of String)

    ''' <summary>
    ''' The single service object used both for the vendor-code check in BuildMyWebUserData and for
    ''' the job-number request in RetrieveMyWebJobData.
    ''' </summary>
    Private MyWebComm As New WebServices
    ''' <summary>
    ''' Filled by BuildMyWebUserData and sent by RetrieveMyWebJobData. Its UserCatagory later
    ''' selects the upload or move branch in TransferFileToWebServer.
    ''' </summary>
    Private MyWebUserData As WebServices.WebUserData
    ''' <summary>
    ''' Set by RetrieveMyWebJobData. Nothing here means the job-number request failed, and
    ''' RequestQuote stops on that.
    ''' </summary>
    Private MyWebJobData As WebServices.WebJobData
    Private MyWebFileTransfer As WebFileTransfer
    ''' <summary>
    ''' The key and IV come from the job-number reply and are only passed on to
    ''' SaveEncodedMasterFile in SaveMasterBinFile, so that method must run after
    ''' RetrieveMyWebJobData.
    ''' </summary>
    Private MySymmetricKey() As Byte
    Private MySymmetricIV() As Byte
    ''' <summary>
    ''' Set when BuildMyWebUserData ends early or the transfer fails, so RequestQuote stops.
    ''' </summary>
    Private blnQuoteStepFailed As Boolean = False

    Private fileEncoding As Encoding = Encoding.UTF8

    ''' <summary>
    ''' The ordered list of top-level parameter names. InitializeQuoteParametersXMLFile fills it and
    ''' PopulateQuoteParametersXMLFile walks it, so populating before initializing would find an
    ''' empty list and do nothing.
    ''' </summary>
    Private cstrQuoteParameters As New Collection(Of String)
    ''' <summary>
    ''' Stays empty until PerformCheck sets it under TempDirectory. BuildMyWebUserData and
    ''' TransferFileToWebServer both read this path, so a quote request relies on the check having
    ''' run first.
    ''' </summary>
    Private strQuoteParametersFileName As String = ""

    ''' <summary>
    ''' The button is the only entry point to the quote request shown here.
    ''' </summary>
    Private Sub btnRequestQuote_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRequestQuote.Click
        RequestQuote()
    End Sub

    Private Sub RCCM_Request_Quote_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Restores the text boxes and the quote-number label from the Request_Quote node of the form
    ''' report that UpdateFormReport wrote. The argument is not used.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        'This can be used in the event that you need to call this
        'Sub from within another place in this document.

        Dim xmlFormReport As New XmlDocument
        xmlFormReport = GetXMLDocument(XMZFormName)

        'get Request_Quote node
        Dim xmlRequestQuote As XmlNode = XMLReportFile.GetXMLNode(xmlFormReport, "DFMRules, Request_Quote")

        ' GetXMLNode signals "not found" by returning the document element, so a missing
        ' Request_Quote node leaves every control as it was.
        If xmlRequestQuote Is xmlFormReport.DocumentElement Then Exit Sub

        ' the above handles condition of no form report existing.
        ' This redundant check, for peace of mind, to cover all bases
        If xmlRequestQuote.HasChildNodes Then

            For Each xmlChildNode As XmlNode In xmlRequestQuote.ChildNodes

                Select Case xmlChildNode.Name
                    Case "JobName"
                        If xmlChildNode.InnerText <> "" Then
                            txtJobName.Text = xmlChildNode.InnerText
                        End If
                    ' A blank saved revision defaults the box to "A". A blank job name, by
                    ' contrast, leaves the job-name box unchanged.
                    Case "Revision"
                        If xmlChildNode.InnerText <> "" Then
                            txtRevision.Text = xmlChildNode.InnerText
                        Else
                            txtRevision.Text = "A"
                        End If
                    ' The saved user ID is ignored here. The label is only filled by the GetUserID
                    ' reply in ProcessDFMResults.
                    Case "EZPCBQuoteUserID"
                        'The User ID is found in the protected DFM subs.  GetUserID
                    Case "QuoteNumber"
                        If xmlChildNode.InnerText <> "" Then
                            lblQuoteNumber.Text = xmlChildNode.InnerText
                        End If
                End Select
            Next

        End If
    End Sub
    ''' <summary>
    ''' Stores the run mode, stop-after title and step title that RequestQuote later compares to
    ''' decide whether to auto-advance. It then restores the saved fields once and runs the check.
    ''' </summary>
    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)
        AutoOrManual = strAutoOrManual
        StopAfter = strStopAfter
        DFMTitle = strDFMTitle
        ' Do only once
        If Not blnMeLoadedAlready Then
            ' This runs before PerformCheck so that a job name restored from the report is kept
            ' and is not replaced by the file-name default.
            LoadDFMControlFromFormReport("")
            blnMeLoadedAlready = True
        End If

        PerformCheck()
    End Sub
    ''' <summary>
    ''' Prepares the quote-parameters file each time the step starts. The path must be set before
    ''' the two XML methods run, because both of them read and save through it.
    ''' </summary>
    Private Sub PerformCheck()
        strQuoteParametersFileName = TempDirectory & "\QuoteParameters.xmz"

        WF_DFMResults("No", "GetUserID")
        WF_DFMResults("", "GetExeVersion")

        ' When no job name is known, it defaults to the file name of the loaded job. For example,
        ' "C:\Jobs\board.ezq" gives "board.ezq". Focus then goes to the first box the user most
        ' likely needs to edit.
        If txtJobName.Text.Length = 0 Then
            If EZPCBQuoteFileName <> "" Then
                txtJobName.Text = System.IO.Path.GetFileName(EZPCBQuoteFileName)
            End If
            txtJobName.Focus()
        Else
            txtRevision.Focus()
        End If

        ' Initialize must come first. It rebuilds the name list and saves the empty skeleton,
        ' which Populate then loads back and fills.
        InitializeQuoteParametersXMLFile()
        PopulateQuoteParametersXMLFile()


        WF_DFMResults("Yes", "")

    End Sub
    ''' <summary>
    ''' Handles the replies to the requests made in PerformCheck. Only the text before the first
    ''' comma of the event argument picks the case, and the reply itself is read from the results
    ''' file named in strReturnedFromVMEZQ.
    ''' </summary>
    Public Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)
        Dim strCase As String = ""
        ' For example, "GetUserID, extra" splits into "GetUserID" and " extra", and the trimmed
        ' first part is used. An argument with no comma is used as it stands, untrimmed.
        If DoDFM_EventArgument.IndexOf(",") <> -1 Then
            Dim strArray() As String = DoDFM_EventArgument.Split(",")
            strCase = strArray(0).Trim
        Else
            strCase = DoDFM_EventArgument
        End If

        Select Case strCase
            Case "GetUserID"
                If cstrDFMResults.Count <> 0 Then
                    cstrDFMResults.Clear()
                End If

                ' The collection returned by ReadDFMResultsFile replaces the field. The Clear
                ' above only empties the previous collection object.
                cstrDFMResults = ReadDFMResultsFile(strReturnedFromVMEZQ)

                'Display the Quote User ID based on what was returned from the protected subs in EZPCBQuote
                If cstrDFMResults.Count > 1 Then
                    ' The user ID is taken from the second line, so a file with fewer than two
                    ' lines goes to the error message below and the label is left unchanged.
                    lblEZPCBQuoteUserID.Text = cstrDFMResults.Item(1).Trim
                    ' "???" is the placeholder meaning no valid user ID. BuildMyWebUserData also
                    ' refuses the request when it sees it.
                    If lblEZPCBQuoteUserID.Text = "???" Then
                        MessageBox.Show("Your copy of EZPCBQuote does not contain a valid User ID.  You will need a valid User ID before you can request a Quote.  Please contact TeldeVan and request a valid User ID.", "Invalid User ID or User ID Not Installed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                Else
                    MessageBox.Show("Could not retrieve EZPCBQuote User ID", "Error retrieving EZPCBQuote User ID", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

            Case "GetExeVersion"
                If cstrDFMResults.Count <> 0 Then
                    cstrDFMResults.Clear()
                End If

                ' The reply is read into the shared collection but not shown here. It also
                ' replaces any user-ID lines that were kept from the previous reply.
                cstrDFMResults = ReadDFMResultsFile(strReturnedFromVMEZQ)
            ' This reply is accepted with no action, so it does not reach the "additional cases"
            ' message.
            Case "SaveBinFile"

            Case Else
                MessageBox.Show("Additional cases need to be handled in LOST_Request_Quote; ProcessDFMResults;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select

    End Sub

    ''' <summary>
    ''' Builds an XML skeleton with a UTF-8 declaration and a QuoteParameters root holding 12 empty
    ''' parameter elements. Nine of those get empty children from GetQuoteParameterChildNodes, 38 in
    ''' total. The skeleton is saved through the host under strQuoteParametersFileName.
    ''' </summary>
    Private Sub InitializeQuoteParametersXMLFile()
        Dim xmlQuoteParameters As New XmlDocument
        Dim xmlDecl As XmlDeclaration = xmlQuoteParameters.CreateXmlDeclaration("1.0", "UTF-8", "yes")
        xmlQuoteParameters.AppendChild(xmlDecl)

        Dim xmlRoot As XmlElement
        xmlRoot = xmlQuoteParameters.CreateElement("QuoteParameters")

        If cstrQuoteParameters.Count <> 0 Then
            cstrQuoteParameters.Clear()
        End If

        ' The order here sets both the element order in the file and the order in which
        ' PopulateQuoteParametersXMLFile fills and saves the parameters.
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

        ' CultureInfo, PCBVendorName and DFMRuleSetName get an empty child list and so stay leaf
        ' elements. Their values are written later as plain text.
        For Each strNext In cstrQuoteParameters
            Dim xmlNext As XmlElement = xmlQuoteParameters.CreateElement(strNext)
            xmlNext.InnerText = ""

            Dim cstrChildNodes As New Collection(Of String)

            cstrChildNodes = GetQuoteParameterChildNodes(strNext)
            For Each strChildNodeName As String In cstrChildNodes
                Dim xmlChild As XmlElement = xmlQuoteParameters.CreateElement(strChildNodeName)
                xmlChild.InnerText = ""
                xmlNext.AppendChild(xmlChild)
            Next

            xmlRoot.AppendChild(xmlNext)
        Next

        ' The root is appended after its children are built. The file name and the XML text,
        ' declaration included, are joined with "|" into one argument for the save call.
        xmlQuoteParameters.AppendChild(xmlRoot)

        'Save the quote parameters file
        SetEZPCBQuoteProperty("SaveXMZFile", strQuoteParametersFileName & "|" & xmlQuoteParameters.InnerXml)

    End Sub
    ''' <summary>
    ''' Loads the skeleton and the form report, then fills each parameter in list order. Plain
    ''' values come from the culture, vendor, rule set and board getters. The trace-width, spacing,
    ''' drill and rout sections copy sub-trees from the form report. The file is saved again after
    ''' each parameter, so an early exit keeps the parameters already written.
    ''' </summary>
    Private Sub PopulateQuoteParametersXMLFile()
        Dim xmlQuoteParameters As New XmlDocument
        Try
            ' The code reads m_XMLString straight after the GetXMLString request, so it depends on
            ' that call leaving the named file's text there. A parse error only shows the message
            ' and processing continues.
            SetEZPCBQuoteProperty("GetXMLString", strQuoteParametersFileName)
            xmlQuoteParameters.LoadXml(m_XMLString)
        Catch xmlEx As XmlException
            MessageBox.Show(xmlEx.Message)
        End Try

        ' The same shared string is reused for the form report, so this second request must come
        ' after the skeleton has been loaded from it.
        SetEZPCBQuoteProperty("GetXMLString", XMZFormName)
        Dim xmlFormReport As New XmlDocument
        Try
            xmlFormReport.LoadXml(m_XMLString)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        '	Culture Info
        '		Culture Info - string
        '    PCBVendorName 	VendorName - string
        '	DFMRuleSetName 	RuleSetName - string
        '	GeneralPCBInfo
        '		NumberOfBoardLayers - int
        '		BoardWidth	 - double
        '		BoardHeight - double
        '		BoardArea - double
        '		SurfaceFinish - string
        '		BoardThickness - double
        '		CopperThicknessInner - double
        '		CopperThicknessOuter - double
        '		SilkScreenColorTop - string
        '		SilkScreenColorBottom - string
        '		SolderMaskTop - string
        '		SolderMaskBottom - string
        '	MinimumTraceWidth
        '		HighestCost
        '		MediumCost
        '		LowestCost
        '	MinimumSpacing
        '		HighestCost
        '		MediumCost
        '		LowestCost
        '	PlatedDrills
        '		ToolList
        '		SmallestDrillSize
        '		TotalHoleCount
        '	NonPlatedDrills
        '		ToolList
        '		SmallestDrillSize
        '		TotalHoleCount
        '	BoardOutlineRouts
        '		ToolList
        '		SmallestRoutSize
        '		TotalNumberOfPaths
        '		TotalPathLength
        '	NonPlatedInternalRouts
        '		ToolList
        '		SmallestRoutSize
        '		TotalNumberOfPaths
        '		TotalPathLength
        '	PlatedInternalRouts
        '		ToolList
        '		SmallestRoutSize
        '		TotalNumberOfPaths
        '		TotalPathLength
        '	ElectricalTestPoints
        '		TopCopperQty
        '		BottomCopperQty

        For Each strNext In cstrQuoteParameters
            ' A single name is used as the path, for example "PlatedDrills". If the node is
            ' missing, the Else branch below shows a message and ends the whole method.
            Dim xmlParameterNode As XmlNode = XMLReportFile.GetXMLNode(xmlQuoteParameters, strNext)
            If xmlParameterNode IsNot xmlQuoteParameters.DocumentElement Then
                Select Case strNext
                    Case "CultureInfo"
                        ' These three leaf values are plain strings. CultureInfo takes the Name of
                        ' m_DFMRuleSetCulture, for example "en-US".
                        xmlParameterNode.InnerText = ""
                        xmlParameterNode.InnerText = m_DFMRuleSetCulture.Name

                    Case "PCBVendorName"
                        xmlParameterNode.InnerText = ""
                        xmlParameterNode.InnerText = VendorName

                    Case "DFMRuleSetName"
                        xmlParameterNode.InnerText = ""
                        xmlParameterNode.InnerText = RuleSetName

                    Case "GeneralPCBInfo"
                        Dim cstrChildNodes As New Collection(Of String)

                        cstrChildNodes = GetQuoteParameterChildNodes(strNext)
                        For Each strChildNodeName As String In cstrChildNodes
                            ' Child paths are comma-separated, for example "GeneralPCBInfo,
                            ' BoardWidth". Each found child is matched by its own name, and a name
                            ' that has no case here produces the "additional cases" alert.
                            Dim xmlChildNode As XmlNode = XMLReportFile.GetXMLNode(xmlQuoteParameters, strNext & ", " & strChildNodeName)
                            If xmlChildNode IsNot xmlQuoteParameters.DocumentElement Then
                                Select Case xmlChildNode.Name
                                    Case "NumberOfBoardLayers"
                                        xmlChildNode.InnerText = ""
                                        xmlChildNode.InnerText = GetNumberOfBoardLayers.ToString

                                    Case "BoardWidth"
                                        xmlChildNode.InnerText = ""
                                        xmlChildNode.InnerText = GetBoardWidth()

                                    Case "BoardHeight"
                                        xmlChildNode.InnerText = ""
                                        xmlChildNode.InnerText = GetBoardHeight()

                                    Case "BoardArea"
                                        xmlChildNode.InnerText = ""
                                        xmlChildNode.InnerText = GetBoardArea()

                                    Case "SurfaceFinish"
                                        xmlChildNode.InnerText = ""
                                        xmlChildNode.InnerText = GetSurfaceFinish()

                                    Case "BoardThickness"
                                        xmlChildNode.InnerText = ""
                                        xmlChildNode.InnerText = GetBoardThickness()

                                    Case "CopperThicknessInner"
                                        xmlChildNode.InnerText = ""
                                        xmlChildNode.InnerText = GetCopperWeight()

                                    Case "CopperThicknessOuter"
                                        xmlChildNode.InnerText = ""
                                        xmlChildNode.InnerText = GetCopperWeight()

                                    Case "SilkScreenColorTop"
                                        xmlChildNode.InnerText = ""
                                        xmlChildNode.InnerText = GetSilkScreenColor("Top")

                                    Case "SilkScreenColorBottom"
                                        xmlChildNode.InnerText = ""
                                        xmlChildNode.InnerText = GetSilkScreenColor("Bottom")
                                    Case "SolderMaskTop"
                                        xmlChildNode.InnerText = ""
                                        xmlChildNode.InnerText = GetSolderMask("Top")
                                    Case "SolderMaskBottom"
                                        xmlChildNode.InnerText = ""
                                        xmlChildNode.InnerText = GetSolderMask("Bottom")
                                    Case Else
                                        MessageBox.Show("Additional cases need to be handled in LOST_Request_Quote; PopulateQuoteParametersXMLFile;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)

                                End Select
                            End If
                        Next

                    Case "MinimumTraceWidth"
                        Dim cstrChildNodes As New Collection(Of String)
                        cstrChildNodes = GetQuoteParameterChildNodes(strNext)

                        For Each strChildNodeName As String In cstrChildNodes
                            Dim xmlChildNode As XmlNode = XMLReportFile.GetXMLNode(xmlQuoteParameters, strNext & ", " & strChildNodeName)

                            If xmlChildNode IsNot xmlQuoteParameters.DocumentElement Then
                                Select Case xmlChildNode.Name
                                    Case "HighestCost"
                                        ' Any old content is removed first, so the copied sub-tree
                                        ' below replaces the node's content instead of adding to
                                        ' it.
                                        If xmlChildNode.HasChildNodes Then
                                            xmlChildNode.RemoveAll()
                                        End If
                                        ' This copies the inner XML of the matching cost level
                                        ' under DFMRules, Minimum_Trace_Width. For example, the
                                        ' HighestCost child receives the content of "DFMRules,
                                        ' Minimum_Trace_Width, HighestCost".
                                        Dim xmlMTW_HC_Node As XmlNode = XMLReportFile.GetXMLNode(xmlFormReport, "DFMRules, Minimum_Trace_Width, " & xmlChildNode.Name)
                                        If xmlMTW_HC_Node IsNot xmlFormReport.DocumentElement Then
                                            xmlChildNode.InnerXml = xmlMTW_HC_Node.InnerXml
                                        Else
                                            MessageBox.Show("Could not retrieve the xml_MTWRequirement_HC node." & vbCrLf & vbCrLf & _
                                                        "This is a fatal error.  Please contact TeldeVan Technical Support.", _
                                                        "Node Not Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            ' Exiting here skips the save at the end of this
                                            ' iteration. The parameters saved before it stay in
                                            ' the file, while this section's partial changes are
                                            ' lost.
                                            Exit Sub
                                        End If

                                    Case "MediumCost"
                                        If xmlChildNode.HasChildNodes Then
                                            xmlChildNode.RemoveAll()
                                        End If
                                        Dim xmlMTW_MC_Node As XmlNode = XMLReportFile.GetXMLNode(xmlFormReport, "DFMRules, Minimum_Trace_Width, " & xmlChildNode.Name)
                                        If xmlMTW_MC_Node IsNot xmlFormReport.DocumentElement Then
                                            xmlChildNode.InnerXml = xmlMTW_MC_Node.InnerXml
                                        Else
                                            MessageBox.Show("Could not retrieve the xml_MTWRequirement_MC node." & vbCrLf & vbCrLf & _
                                                        "This is a fatal error.  Please contact TeldeVan Technical Support.", _
                                                        "Node Not Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            Exit Sub
                                        End If

                                    Case "LowestCost"
                                        If xmlChildNode.HasChildNodes Then
                                            xmlChildNode.RemoveAll()
                                        End If
                                        Dim xmlMTW_LC_Node As XmlNode = XMLReportFile.GetXMLNode(xmlFormReport, "DFMRules, Minimum_Trace_Width, " & xmlChildNode.Name)
                                        If xmlMTW_LC_Node IsNot xmlFormReport.DocumentElement Then
                                            xmlChildNode.InnerXml = xmlMTW_LC_Node.InnerXml
                                        Else
                                            MessageBox.Show("Could not retrieve the xml_MTWRequirement_LC node." & vbCrLf & vbCrLf & _
                                                        "This is a fatal error.  Please contact TeldeVan Technical Support.", _
                                                        "Node Not Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            Exit Sub
                                        End If

                                End Select
                            End If
                        Next

                    ' Works the same way as MinimumTraceWidth, but the three cost levels are
                    ' copied from DFMRules, Minimum_Spacing, and a missing level ends the method
                    ' in the same way.
                    Case "MinimumSpacing"
                        Dim cstrChildNodes As New Collection(Of String)
                        cstrChildNodes = GetQuoteParameterChildNodes(strNext)

                        For Each strChildNodeName As String In cstrChildNodes
                            Dim xmlChildNode As XmlNode = XMLReportFile.GetXMLNode(xmlQuoteParameters, strNext & ", " & strChildNodeName)

                            If xmlChildNode IsNot xmlQuoteParameters.DocumentElement Then
                                Select Case xmlChildNode.Name
                                    Case "HighestCost"
                                        If xmlChildNode.HasChildNodes Then
                                            xmlChildNode.RemoveAll()
                                        End If
                                        Dim xmlMSRequirement_HC_Node As XmlNode = XMLReportFile.GetXMLNode(xmlFormReport, "DFMRules, Minimum_Spacing, " & xmlChildNode.Name)
                                        If xmlMSRequirement_HC_Node IsNot xmlFormReport.DocumentElement Then
                                            xmlChildNode.InnerXml = xmlMSRequirement_HC_Node.InnerXml
                                        Else
                                            MessageBox.Show("Could not retrieve the xml_MSRequirement_HC node." & vbCrLf & vbCrLf & _
                                                        "This is a fatal error.  Please contact TeldeVan Technical Support.", _
                                                        "Node Not Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            Exit Sub
                                        End If

                                    Case "MediumCost"
                                        If xmlChildNode.HasChildNodes Then
                                            xmlChildNode.RemoveAll()
                                        End If
                                        Dim xmlMSRequirement_MC_Node As XmlNode = XMLReportFile.GetXMLNode(xmlFormReport, "DFMRules, Minimum_Spacing, " & xmlChildNode.Name)
                                        If xmlMSRequirement_MC_Node IsNot xmlFormReport.DocumentElement Then
                                            xmlChildNode.InnerXml = xmlMSRequirement_MC_Node.InnerXml
                                        Else
                                            MessageBox.Show("Could not retrieve the xml_MSRequirement_MC node." & vbCrLf & vbCrLf & _
                                                        "This is a fatal error.  Please contact TeldeVan Technical Support.", _
                                                        "Node Not Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            Exit Sub
                                        End If

                                    Case "LowestCost"
                                        If xmlChildNode.HasChildNodes Then
                                            xmlChildNode.RemoveAll()
                                        End If
                                        Dim xmlMSRequirement_LC_Node As XmlNode = XMLReportFile.GetXMLNode(xmlFormReport, "DFMRules, Minimum_Spacing, " & xmlChildNode.Name)
                                        If xmlMSRequirement_LC_Node IsNot xmlFormReport.DocumentElement Then
                                            xmlChildNode.InnerXml = xmlMSRequirement_LC_Node.InnerXml
                                        Else
                                            MessageBox.Show("Could not retrieve the xml_MSRequirement_LC node." & vbCrLf & vbCrLf & _
                                                        "This is a fatal error.  Please contact TeldeVan Technical Support.", _
                                                        "Node Not Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            Exit Sub
                                        End If
                                End Select
                            End If
                        Next


                    ' The drill and rout sections replace the whole parameter node, including the
                    ' empty skeleton children, with the inner XML of the matching form-report
                    ' node.
                    Case "PlatedDrills"
                        Dim xmlQPlatedDrillsRequirement_Node As XmlNode = XMLReportFile.GetXMLNode(xmlQuoteParameters, strNext)
                        If xmlQPlatedDrillsRequirement_Node IsNot xmlQuoteParameters.DocumentElement Then
                            If xmlQPlatedDrillsRequirement_Node.HasChildNodes Then
                                xmlQPlatedDrillsRequirement_Node.RemoveAll()
                            End If

                            Dim xmlPlatedDrillsRequirement_Node As XmlNode = XMLReportFile.GetXMLNode(xmlFormReport, "DFMRules, Only_Preset_Sizes, PlatedDrills")
                            ' A missing form-report node here leaves the parameter empty with no
                            ' message, unlike the cost sections, which stop the method.
                            If xmlPlatedDrillsRequirement_Node IsNot xmlFormReport.DocumentElement Then
                                xmlQPlatedDrillsRequirement_Node.InnerXml = xmlPlatedDrillsRequirement_Node.InnerXml
                            End If
                        End If

                    Case "NonPlatedDrills"
                        Dim xmlNonPlatedDrillsRequirement_Node As XmlNode = XMLReportFile.GetXMLNode(xmlQuoteParameters, strNext)
                        If xmlNonPlatedDrillsRequirement_Node IsNot xmlQuoteParameters.DocumentElement Then
                            If xmlNonPlatedDrillsRequirement_Node.HasChildNodes Then
                                xmlNonPlatedDrillsRequirement_Node.RemoveAll()
                            End If

                            Dim xmlPlatedDrillsRequirement_Node As XmlNode = XMLReportFile.GetXMLNode(xmlFormReport, "DFMRules, Only_Preset_Sizes, NonPlatedDrills")
                            If xmlPlatedDrillsRequirement_Node IsNot xmlFormReport.DocumentElement Then
                                xmlNonPlatedDrillsRequirement_Node.InnerXml = xmlPlatedDrillsRequirement_Node.InnerXml
                            End If
                        End If

                    ' The three rout sections copy from DFMRules, Format_Rout_Data, choosing the
                    ' child that has the same name as the parameter.
                    Case "BoardOutlineRouts"
                        Dim xmlBoardOutlineRoutsRequirement_Node As XmlNode = XMLReportFile.GetXMLNode(xmlQuoteParameters, strNext)
                        If xmlBoardOutlineRoutsRequirement_Node IsNot xmlQuoteParameters.DocumentElement Then
                            If xmlBoardOutlineRoutsRequirement_Node.HasChildNodes Then
                                xmlBoardOutlineRoutsRequirement_Node.RemoveAll()
                            End If

                            Dim xmlFRDRequirement_Node As XmlNode = XMLReportFile.GetXMLNode(xmlFormReport, "DFMRules, Format_Rout_Data, BoardOutlineRouts")
                            If xmlFRDRequirement_Node IsNot xmlFormReport.DocumentElement Then
                                xmlBoardOutlineRoutsRequirement_Node.InnerXml = xmlFRDRequirement_Node.InnerXml
                            End If
                        End If

                    Case "NonPlatedInternalRouts"
                        Dim xmlNonPlatedInternalRoutsRequirement_Node As XmlNode = XMLReportFile.GetXMLNode(xmlQuoteParameters, strNext)
                        If xmlNonPlatedInternalRoutsRequirement_Node IsNot xmlQuoteParameters.DocumentElement Then
                            If xmlNonPlatedInternalRoutsRequirement_Node.HasChildNodes Then
                                xmlNonPlatedInternalRoutsRequirement_Node.RemoveAll()
                            End If

                            Dim xmlFRDRequirement_Node As XmlNode = XMLReportFile.GetXMLNode(xmlFormReport, "DFMRules, Format_Rout_Data, NonPlatedInternalRouts")
                            If xmlFRDRequirement_Node IsNot xmlFormReport.DocumentElement Then
                                xmlNonPlatedInternalRoutsRequirement_Node.InnerXml = xmlFRDRequirement_Node.InnerXml
                            End If
                        End If

                    Case "PlatedInternalRouts"
                        Dim xmlPlatedInternalRoutsRequirement_Node As XmlNode = XMLReportFile.GetXMLNode(xmlQuoteParameters, strNext)
                        If xmlPlatedInternalRoutsRequirement_Node IsNot xmlQuoteParameters.DocumentElement Then
                            If xmlPlatedInternalRoutsRequirement_Node.HasChildNodes Then
                                xmlPlatedInternalRoutsRequirement_Node.RemoveAll()
                            End If

                            Dim xmlFRDRequirement_Node As XmlNode = XMLReportFile.GetXMLNode(xmlFormReport, "DFMRules, Format_Rout_Data, PlatedInternalRouts")
                            If xmlFRDRequirement_Node IsNot xmlFormReport.DocumentElement Then
                                xmlPlatedInternalRoutsRequirement_Node.InnerXml = xmlFRDRequirement_Node.InnerXml
                            End If
                        End If

                    ' Both test-point counts are written as literal strings and are not taken from
                    ' the form report.
                    Case "ElectricalTestPoints"
                        Dim cstrChildNodes As New Collection(Of String)
                        cstrChildNodes = GetQuoteParameterChildNodes(strNext)

                        For Each strChildNodeName As String In cstrChildNodes
                            Dim xmlChildNode As XmlNode = XMLReportFile.GetXMLNode(xmlQuoteParameters, strNext & ", " & strChildNodeName)

                            If xmlChildNode IsNot xmlQuoteParameters.DocumentElement Then
                                Select Case xmlChildNode.Name
                                    Case "TopCopperQty"
                                        xmlChildNode.InnerText = "553"
                                    Case "BottomCopperQty"
                                        xmlChildNode.InnerText = "0"
                                End Select
                            End If
                        Next
                End Select

                'Save after writing all the children nodes
                SetEZPCBQuoteProperty("SaveXMZFile", strQuoteParametersFileName & "|" & xmlQuoteParameters.InnerXml)
            Else
                ' This is reached only if the skeleton lacks a listed parameter, for example when
                ' the skeleton load failed. The method stops without filling the remaining
                ' parameters.
                MessageBox.Show("Could not find XML node called: " & strNext, "XML Node not found.", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

        Next
    End Sub
    ''' <summary>
    ''' Returns a new list of child element names for a top-level parameter. Initialize uses it to
    ''' build the skeleton, and Populate uses it to find the children to fill, so both stay in step
    ''' through this one table.
    ''' </summary>
    Private Function GetQuoteParameterChildNodes(ByVal strParentNodeName As String) As Collection(Of String)
        Dim cstrChildNodes As New Collection(Of String)

        Select Case strParentNodeName
            ' These three parameters have no children and return an empty list.
            Case "CultureInfo"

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

            ' An unknown name shows the alert and still returns an empty list, so callers simply
            ' create or fill no children.
            Case Else
                MessageBox.Show("Additional cases need to be handled in LOST_Request_Quote; GetQuoteParameterChildNodes;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select

        Return cstrChildNodes
    End Function
    ''' <summary>
    ''' Runs the quote request in a fixed order. Each step depends on the one before it, and a
    ''' failure flag or a Nothing job data ends the request before anything later runs.
    ''' </summary>
    Private Sub RequestQuote()
        blnQuoteStepFailed = False
        ' The form report is saved first so that the current job name and revision are in the
        ' file. BuildMyWebUserData then copies that file and hashes it. The quote number written
        ' at this point is the value shown before the new job number arrives.
        UpdateFormReport(XMZFormName)
        BuildMyWebUserData()
        If blnQuoteStepFailed Then Exit Sub
        ' This step reports failure by setting MyWebJobData to Nothing instead of setting the
        ' flag, so the check below differs from the others.
        RetrieveMyWebJobData()
        If MyWebJobData Is Nothing Then Exit Sub
        ' This method has no failure signal checked here, and the transfer runs right after it.
        SaveMasterBinFile()

        TransferFileToWebServer()
        If blnQuoteStepFailed Then Exit Sub

        ' The step is marked OK and Next is enabled once these calls return. A failed build, job
        ' number request, upload or move ends the request above.
        DFMStatus = "OK"
        SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")

        ' Auto-advance happens only in Auto mode, and only when this step is not the one the run
        ' was told to stop after.
        If AutoOrManual = "Auto" Then
            If StopAfter <> DFMTitle Then
                SetEZPCBQuoteProperty("Advance", "True")
            End If
        End If

    End Sub
    ''' <summary>
    ''' Fills MyWebUserData from the form and the saved files, and then adds a SHA-512 hash of the
    ''' form-report file. Any validation failure or exception sets blnQuoteStepFailed and returns,
    ''' so RequestQuote goes no further.
    ''' </summary>
    Private Sub BuildMyWebUserData()

        ' A new structure is made on each request, so no values carry over from an earlier
        ' attempt.
        MyWebUserData = New WebServices.WebUserData

        Try
            Cursor = Cursors.WaitCursor

            'The structure available to the UserData sub is defined as follows:
            'Public Structure WebUserData
            '    Public JobFileHashCode() As Byte    
            '    Public UserID As String             
            '    Public UserCatagory As UserType     
            '    Public DLLVersion As String         
            '    Public JobName As String            
            '    Public JobRev As String             
            '    Public JobFileName As String        
            '    Public VendorJobNumber As Integer   
            '    Public VendorRuleSetID As Integer   
            'End Structure

            'Get the User ID from EZPCBQuote
            If lblEZPCBQuoteUserID.Text <> "???" Then
                MyWebUserData.UserID = lblEZPCBQuoteUserID.Text

                ' Only IDs that start with "100" are checked by the service as a vendor code.
                ' Every other valid ID is a customer. An ID shorter than three characters makes
                ' Substring throw, and the outer Catch turns that into a failed step.
                If lblEZPCBQuoteUserID.Text.Substring(0, 3) = "100" Then
                    Dim intKeyStatus As WebServices.KeyStatus = WebServices.KeyStatus.Valid
                    Dim blnIsVendorLockCode As Boolean = MyWebComm.IsVendorLockCode(lblEZPCBQuoteUserID.Text, intKeyStatus)
                    If blnIsVendorLockCode Then
                        MyWebUserData.UserCatagory = WebServices.UserType.Vendor
                    Else
                        MyWebUserData.UserCatagory = WebServices.UserType.Customer
                    End If

                Else
                    MyWebUserData.UserCatagory = WebServices.UserType.Customer
                End If
            Else
                MessageBox.Show("You will need a valid User ID before you can request a Quote.", "Invalid User ID or User ID Not Installed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                blnQuoteStepFailed = True
                ' Exit Sub inside the Try still runs the Finally block, so the cursor is restored
                ' on these early returns as well.
                Exit Sub
            End If
            ' The job name is used both as the job name and as the job file name sent to the
            ' service.
            If txtJobName.Text.Length = 0 Then
                MessageBox.Show("The ""Job Name"" text box cannot be blank.  Please enter a Job Name and try again.", "Job Name Cannot Be Blank", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtJobName.Focus()
                blnQuoteStepFailed = True
                Exit Sub
            Else
                MyWebUserData.JobName = txtJobName.Text
                MyWebUserData.JobFileName = txtJobName.Text
            End If

            If txtRevision.Text.Length = 0 Then
                MessageBox.Show("The ""Revision"" text box cannot be blank.  Please enter a ""Revision Value"" (such as ""A"", ""1"", etc. and try again.", "Revision Cannot Be Blank", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtRevision.Focus()
                blnQuoteStepFailed = True
                Exit Sub
            Else
                MyWebUserData.JobRev = txtRevision.Text
            End If

            ' RuleSetID is passed through unchanged as the vendor rule-set identifier.
            MyWebUserData.VendorRuleSetID = RuleSetID

            'Get the current DLL version from the Assembly
            Dim strAppLocation As String = Application.StartupPath
            ' The version reported is that of the DLL file in the application's startup folder. If
            ' that file is missing, GetAssemblyName throws and the outer Catch fails the step.
            Dim thisAssembly As System.Reflection.AssemblyName = System.Reflection.AssemblyName.GetAssemblyName(strAppLocation & "\Teldevan.DFMControls.dll")
            MyWebUserData.DLLVersion = thisAssembly.Version.ToString

            'Save a copy of the Form Report into the array of UserData. 
            SetEZPCBQuoteProperty("GetXMLString", XMZFormName)

            Dim xmlFormReport As New XmlDocument
            Try
                ' A parse failure only shows the message. The field below then receives the text
                ' of the empty document instead of stopping the request.
                xmlFormReport.LoadXml(m_XMLString)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

            MyWebUserData.JobParameters = xmlFormReport.InnerXml

            'Save a copy of the Quote Parameters data into the array of UserData. 
            SetEZPCBQuoteProperty("GetXMLString", strQuoteParametersFileName)

            Dim xmlQuoteParameters As New XmlDocument
            Try
                xmlQuoteParameters.LoadXml(m_XMLString)
            Catch xmlEx As XmlException
                MessageBox.Show(xmlEx.Message)
            End Try

            ' This reads the quote-parameters file as it was last saved, either by
            ' PopulateQuoteParametersXMLFile or by an earlier request.
            MyWebUserData.QuoteParameters = xmlQuoteParameters.InnerXml

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            blnQuoteStepFailed = True
            Exit Sub
        Finally
            Cursor = Cursors.Default
        End Try

        'Generate the fingerprint of the Quote file before sending it to TeldeVan. 
        Dim sha512Hash As HashAlgorithm = Nothing
        ' The hash is taken over the form-report file bytes on disk, after UpdateFormReport saved
        ' them. SHA-512 always gives 64 bytes.
        sha512Hash = New SHA512Managed()
        Try
            Cursor = Cursors.WaitCursor
            ' Opening with FileMode.Open throws if the file does not exist. That is caught below
            ' and fails the step.
            Dim fs As New System.IO.FileStream(XMZFormName, IO.FileMode.Open)
            Dim byteHash() As Byte = sha512Hash.ComputeHash(fs)
            fs.Close()
            ' The array is sized to the hash length, then replaced by the hash array itself.
            ReDim MyWebUserData.JobFileHashCode(byteHash.GetUpperBound(0))
            MyWebUserData.JobFileHashCode = byteHash
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            blnQuoteStepFailed = True
            Exit Sub
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' Asks the service for a job number using the built user data, keeps the returned key and IV
    ''' for encoding, and shows the number. On any exception it sets MyWebJobData to Nothing, which
    ''' is the failure signal RequestQuote checks.
    ''' </summary>
    Private Sub RetrieveMyWebJobData()

        MyWebJobData = New WebServices.WebJobData

        Try
            ' The whole exchange is inside the Try, so a failure after the call, such as reading
            ' the reply, also clears the job data.
            Cursor = Cursors.WaitCursor
            'Get the Job Number from the TeldeVan server.
            MyWebJobData = MyWebComm.RequestJobNumberV2(MyWebUserData)

            'Save the symmetric key and IV in module level data so they can be used later.
            MySymmetricKey = MyWebJobData.SymmetricKey
            MySymmetricIV = MyWebJobData.SymmetricIV

            'Post the Job Number to the form.
            lblQuoteNumber.Text = MyWebJobData.JobNumber.ToString
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            ' This replaces the new empty object created above, so the caller's check for Nothing
            ' sees the failure.
            MyWebJobData = Nothing
            Exit Sub
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' Passes the job number and name to the host, asks it to save the master file for the "Request
    ''' Quote" event, and then writes the encoded copy with the key and IV from the job-number
    ''' reply.
    ''' </summary>
    Private Sub SaveMasterBinFile()
        Dim strEvent As String = "Request Quote"
        Dim strJobNumber As String = MyWebJobData.JobNumber.ToString
        ' The JobNumber property first receives the number and the job name together, for example
        ' "1234 Board". TransferFileToWebServer later sets it to the number alone.
        SetEZPCBQuoteProperty("JobNumber", strJobNumber & " " & txtJobName.Text)
        SetEZPCBQuoteProperty("JobName", EZPCBQuoteFileName)
        SetEZPCBQuoteProperty("SaveMasterBinFile", strEvent)
        ' The transfer that follows expects the encoded file next to the job file, named with the
        ' job number and ".ezj".
        SaveEncodedMasterFile(MySymmetricKey, MySymmetricIV, EZPCBQuoteFileName, strJobNumber)
    End Sub
    ''' <summary>
    ''' Sends the encoded job file based on the user category. Customers upload it and then open the
    ''' quote window. Vendors move it into a locked-files folder, choosing that folder once if
    ''' needed, or upload it when no valid folder is set. Any caught exception sets
    ''' blnQuoteStepFailed.
    ''' </summary>
    Private Sub TransferFileToWebServer()
        Dim strCurrentMemo As String = ""
        Dim strTimeStamp As String = ""
        Dim strEventName As String = ""
        Try
            'Create the encoded file and pass it to the file transfer
            Dim strEncodedFileName As String = ""
            ' The path is built from the job file's folder and the job number. For example,
            ' "C:\Jobs\board.ezq" with job 1234 gives "C:\Jobs\1234.ezj".
            strEncodedFileName = System.IO.Path.GetDirectoryName(EZPCBQuoteFileName)
            strEncodedFileName = strEncodedFileName & "\" & MyWebJobData.JobNumber.ToString & ".ezj"

            Dim strMessage As String = ""
            ' A category that is neither Customer nor Vendor sends nothing and leaves the flag
            ' clear, so RequestQuote still marks the step OK.
            If MyWebUserData.UserCatagory = WebServices.UserType.Customer Then
                Try
                    Dim myForm1 As New Form
                    With myForm1
                        .Width = 400
                        .Height = 400
                        .Left = 200
                        .Top = 200
                    End With
                    ' A new 400 by 400 form at position 200,200 is handed to the transfer object
                    ' for each upload.
                    Dim myFileXfer1 As New WebFileTransfer(myForm1, True)
                    myFileXfer1.UploadFile(strEncodedFileName, "")
                    'Display success message

                    strMessage = "Job details successfully submitted to TeldeVan."
                    MessageBox.Show(strMessage, "Job Details OK", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    ' The JobNumber property is reset to the number alone here before the quote
                    ' window is opened with the quote-parameters file.
                    SetEZPCBQuoteProperty("JobNumber", MyWebJobData.JobNumber.ToString)
                    SetEZPCBQuoteProperty("ShowQuoteWindow", strQuoteParametersFileName)
                    Refresh()
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                    blnQuoteStepFailed = True
                End Try

            ElseIf MyWebUserData.UserCatagory = WebServices.UserType.Vendor Then
                'Determine if user has previously identified the LockedFiles directory.
                If DirectToFloor_LockedFilesDirectoryName = "" Then
                    'Identify LockedFiles Folder 
                    Dim fbDialog As New FolderBrowserDialog
                    ' The browser starts in the default folder under LocalApplicationData if it
                    ' exists, and otherwise at LocalApplicationData itself.
                    Dim strDefaultPath As String = Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\TeldeVan\DirectToFloor"
                    If IO.Directory.Exists(strDefaultPath) Then
                        fbDialog.SelectedPath = strDefaultPath
                    Else
                        fbDialog.SelectedPath = Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData)
                    End If

                    fbDialog.Description = "Please locate ""DirectToFloor"" LockedFolders directory."

                    ' On OK, the chosen folder is kept both in the local property and in the host,
                    ' so later requests skip this dialog.
                    Select Case fbDialog.ShowDialog
                        Case DialogResult.OK
                            DirectToFloor_LockedFilesDirectoryName = fbDialog.SelectedPath
                            SetEZPCBQuoteProperty("DirectToFloor_LockedFilesDirectoryName", DirectToFloor_LockedFilesDirectoryName)
                            MessageBox.Show("You have successfully created a link to the " & Chr(34) & "DirectToFloor" & Chr(34) & " LockedFiles directory." & _
                                        "  You can unlock the job file using the " & Chr(34) & "DirectToFloor" & Chr(34) & " program.", "LockedFiles Link Successful", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ' On Cancel the folder name stays empty. Directory.Exists then returns
                        ' False below, and the file is uploaded instead of moved.
                        Case DialogResult.Cancel
                            MessageBox.Show("You have not identified the " & Chr(34) & "DirectToFloor" & Chr(34) & " LockedFiles directory." & _
                                        "  You will not be able to use the files generated by EZPCBQuote until you retrieve the files from the TeldeVan server.", _
                                          "LockedFiles Folder Not Identified", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Select

                End If
                ' The file is moved only when the stored folder still exists. A folder that was
                ' deleted since it was chosen falls back to uploading.
                If IO.Directory.Exists(DirectToFloor_LockedFilesDirectoryName) = True Then
                    'Move the file directly to the LockedFiles directory for the DirectToFloor program
                    Try
                        ' File.Move fails if a file with this job number is already in the folder.
                        ' The exception message is shown, the file stays where it was and the
                        ' request stops.
                        IO.File.Move(strEncodedFileName, DirectToFloor_LockedFilesDirectoryName & "\" & MyWebJobData.JobNumber.ToString & ".ezj")
                        MessageBox.Show("Job successfully moved to " & Chr(34) & "DirectToFloor" & Chr(34) & " LockedFiles directory." & vbCrLf & vbCrLf & _
                                        "You can unlock the job using the " & Chr(34) & "DirectToFloor" & Chr(34) & " program.", _
                                        "Job Saved To " & Chr(34) & "DirectToFloor" & Chr(34), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                        blnQuoteStepFailed = True
                    End Try
                Else
                    'Upload the file back into the web server for subsequent download into the debug workstation.
                    Dim myForm1 As New Form
                    With myForm1
                        .Width = 400
                        .Height = 400
                        .Left = 200
                        .Top = 200
                    End With

                    ' This vendor upload has no inner Try, so a failure here is caught by the
                    ' outer handler, which shows the message and sets the flag.
                    Dim myFileXfer1 As New WebFileTransfer(myForm1, True)
                    myFileXfer1.UploadFile(strEncodedFileName, "")
                    strMessage = "Job details successfully submitted to TeldeVan." & vbCrLf & vbCrLf & _
                                 "You can retrieve and unlock the job files using " & Chr(34) & "DirectToFloor" & Chr(34) & "."
                    MessageBox.Show(strMessage, "Job Details OK", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

        Catch ex As Exception
            ' This catches errors outside the inner handlers, including the vendor upload and the
            ' folder dialog.
            MessageBox.Show(ex.Message)
            blnQuoteStepFailed = True
        End Try

    End Sub

    ''' <summary>
    ''' Rewrites the Request_Quote node of the form report with four children in a fixed order: job
    ''' name, revision, user ID and quote number. LoadDFMControlFromFormReport reads these back. The
    ''' file-name argument is not used, and XMZFormName is always the file written.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)
        Dim xmlFormReport As New XmlDocument
        xmlFormReport = GetXMLDocument(XMZFormName)

        'get Request_Quote node
        Dim xmlRequestQuote As XmlNode = XMLReportFile.GetXMLNode(xmlFormReport, "DFMRules, Request_Quote")

        ' If the node is missing, nothing is written or saved.
        If xmlRequestQuote IsNot xmlFormReport.DocumentElement Then
            If xmlRequestQuote.HasChildNodes Then
                ' The old children are removed so that repeated calls replace the four values
                ' instead of adding duplicates.
                xmlRequestQuote.RemoveAll()
            End If

            Dim xmlJobName As XmlElement
            xmlJobName = xmlFormReport.CreateElement("JobName")
            xmlJobName.InnerText = txtJobName.Text
            xmlRequestQuote.AppendChild(xmlJobName)

            Dim xmlRevision As XmlElement
            xmlRevision = xmlFormReport.CreateElement("Revision")
            xmlRevision.InnerText = txtRevision.Text
            xmlRequestQuote.AppendChild(xmlRevision)

            Dim xmlEZPCBQuoteUserID As XmlElement
            xmlEZPCBQuoteUserID = xmlFormReport.CreateElement("EZPCBQuoteUserID")
            xmlEZPCBQuoteUserID.InnerText = lblEZPCBQuoteUserID.Text
            xmlRequestQuote.AppendChild(xmlEZPCBQuoteUserID)

            Dim xmlQuoteNumber As XmlElement
            xmlQuoteNumber = xmlFormReport.CreateElement("QuoteNumber")
            xmlQuoteNumber.InnerText = lblQuoteNumber.Text
            xmlRequestQuote.AppendChild(xmlQuoteNumber)

            ' The form report is saved through the host in the same "file name|XML" form used for
            ' the quote-parameters file.
            SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & xmlFormReport.InnerXml)
        End If
    End Sub
End Class
