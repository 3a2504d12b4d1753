Imports System.Xml
Imports System.Text
Imports System.Security.Cryptography
Imports System.IO
Imports System.Collections.ObjectModel
Imports TeldeVan.Comm.WebFile
Imports TeldeVan.Comm.WebComm.WebServices
Public Class LOCM_Request_Quote
    Inherits TeldeVan.DFMControls.DFMUserControl


    ''' <summary>
    ''' The form report is read only on the first StartDFMStep of this instance. Later steps keep
    ''' whatever the user has typed since then.
    ''' </summary>
    Dim blnMeLoadedAlready As Boolean = False
    Dim cstrDFMResults As New Collection(Of String)
    Dim MyWebComm As New TeldeVan.Comm.WebComm.WebServices
    Dim MyWebUserData As TeldeVan.Comm.WebComm.WebServices.WebUserData
    Dim MyWebJobData As TeldeVan.Comm.WebComm.WebServices.WebJobData
    Dim MyWebFileTransfer As TeldeVan.Comm.WebFile.WebFileTransfer

    ''' <summary>
    ''' These are set only by RetrieveMyWebJobData from the job number response, and are passed to
    ''' SaveEncodedMasterFile for that job.
    ''' </summary>
    Dim MySymmetricKey() As Byte
    Dim MySymmetricIV() As Byte
    ''' <summary>
    ''' Set by TransferFileToWebServer when the job file could not be uploaded or moved, so
    ''' RequestQuote stops.
    ''' </summary>
    Dim blnTransferFailed As Boolean = False

    Private textEncoding As Encoding = Encoding.UTF8

    Public Sub New()
        Me.InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' This holds the ordered top-level node names. InitializeQuoteParametersXMLFile fills it and
    ''' PopulateQuoteParametersXMLFile iterates it, so the fill must never run before the skeleton
    ''' has been built in the same pass.
    ''' </summary>
    Private cstrQuoteParameters As New Collection(Of String)
    ''' <summary>
    ''' This is set only in PerformCheck. BuildMyWebUserData reads the file by this name, so a quote
    ''' request before the first StartDFMStep would ask for a file named "".
    ''' </summary>
    Dim strQuoteParametersFileName As String = ""

    Private Sub btnRequestQuote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRequestQuote.Click
        RequestQuote()
    End Sub

    Private Sub LOCM_Request_Quote_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub


    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        Dim xmlFormData As New XmlDocument
        xmlFormData = GetXMLDocument(XMZFormName)
        Dim xmlNode_Request_Quote As XmlNode = XMLReportFile.GetXMLNode(xmlFormData, "DFMRules, Request_Quote")
        ' A result equal to the document root means the Request_Quote node is absent. The controls
        ' then keep their designer defaults.
        If xmlNode_Request_Quote Is xmlFormData.DocumentElement Then
            Exit Sub
        Else
            If xmlNode_Request_Quote.HasChildNodes Then
                For Each xmlNode_Ctrl As XmlNode In xmlNode_Request_Quote.ChildNodes
                    Dim strNodeName As String = xmlNode_Ctrl.Name
                    Select Case strNodeName
                        Case "JobName"
                            If xmlNode_Ctrl.InnerText <> "" Then
                                txtJobName.Text = xmlNode_Ctrl.InnerText
                            Else
                                'This is where we would locate the JobName from the EZPCBQuote dll
                            End If
                        ' "A" is applied only when the Revision node exists but is empty. If the
                        ' node is absent, txtRevision is left as it was.
                        Case "Revision"
                            If xmlNode_Ctrl.InnerText <> "" Then
                                txtRevision.Text = xmlNode_Ctrl.InnerText
                            Else
                                'default to "A" as the revision number
                                txtRevision.Text = "A"
                            End If
                        Case "EZPCBQuoteUserID"
                            'Do nothing, except consume the node

                            'This information is not to be read from the form report.
                            'The coding structure of the form is designed to require
                            'that the user re-validate their EZPCBQuoteUserID each
                            'time they use this form.
                        Case "QuoteNumber"
                            ' An empty QuoteNumber leaves the label at its designer text, "TBD".
                            If xmlNode_Ctrl.InnerText <> "" Then
                                lblQuoteNumber.Text = xmlNode_Ctrl.InnerText
                            Else
                            End If
                    End Select
                Next
            Else
            End If
        End If
    End Sub
    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)
        AutoOrManual = strAutoOrManual
        StopAfter = strStopAfter
        DFMTitle = strDFMTitle
        ' Later calls skip the reload, but PerformCheck below still runs on every call.
        If Not blnMeLoadedAlready Then
            LoadDFMControlFromFormReport("")
            blnMeLoadedAlready = True
        End If
        PerformCheck()
    End Sub
    Private Sub PerformCheck()
        strQuoteParametersFileName = TempDirectory + "\QuoteParameters.xmz"
        WF_DFMResults("No", "GetUserID")
        WF_DFMResults("", "GetExeVersion")
        ' The job name defaults to the file name with its extension. For example,
        ' "C:\Jobs\Board1.ezq" gives "Board1.ezq".
        If txtJobName.Text.Length = 0 Then
            If EZPCBQuoteFileName <> "" Then
                txtJobName.Text = System.IO.Path.GetFileName(EZPCBQuoteFileName)
            End If
            txtJobName.Focus()
        Else
            txtRevision.Focus()
        End If
        ' The skeleton is written first and then read back by name in the next call, so these two
        ' must stay in this order. Rebuilding the skeleton on every check also drops values
        ' written by an earlier run.
        InitializeQuoteParametersXMLFile()
        PopulateQuoteParametersXMLFile()
        WF_DFMResults("Yes", "")
    End Sub
    ''' <summary>
    ''' The action is the first comma-separated field, trimmed. For example, "GetUserID, x" gives
    ''' "GetUserID". A value with no comma is used as is, without trimming.
    ''' </summary>
    Public Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)
        Dim DFMCheckAction As String = ""
        If Not DoDFM_EventArgument.IndexOf(","c) = -1 Then
            ' the argument may contain several results or macros
            Dim arrayCommandsAndResults As String() = DoDFM_EventArgument.Split(","c)
            DFMCheckAction = arrayCommandsAndResults(0).Trim
        Else
            ' only one item, this one is the checked item
            DFMCheckAction = DoDFM_EventArgument
        End If

        Select Case DFMCheckAction
            Case "GetUserID"
                'If we have strings in cstrDFMResults, empty them
                If cstrDFMResults.Count <> 0 Then
                    cstrDFMResults.Clear()
                End If
                ' The old collection is cleared, then replaced by the one ReadDFMResultsFile
                ' returns. Item(0) is the DFM version info and Item(1) the user ID.
                cstrDFMResults = ReadDFMResultsFile(strReturnedFromVMEZQ)

                If cstrDFMResults.Count > 1 Then
                    lblEZPCBQuoteUserID.Text = cstrDFMResults.Item(1).Trim
                    ' "???" marks a missing ID. BuildMyWebUserData tests the same literal, so the
                    ' two checks must match.
                    If lblEZPCBQuoteUserID.Text = "???" Then
                        MessageBox.Show("Your copy of Smart DFM does not contain a valid User ID.  You will need a valid User ID before you can request a Quote.  Please contact TeldeVan and request a valid User ID.", "Invalid User ID or User ID Not Installed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        'We have a valid user ID
                    End If
                Else
                    MessageBox.Show("Could not retrieve Smart DFM User ID", "Error retrieving Smart DFM User ID", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Case "GetExeVersion"
                'If we have strings in cstrDFMResults, empty them
                If cstrDFMResults.Count <> 0 Then
                    cstrDFMResults.Clear()
                End If
                ' This overwrites the user ID results read under GetUserID.
                cstrDFMResults = ReadDFMResultsFile(strReturnedFromVMEZQ)
            Case "SaveBinFile"
                'There is no return value
            Case Else
                ' Every action name passed to WF_DFMResults from this control must have a case
                ' here, or this alert appears.
                MessageBox.Show("Additional cases need to be handled in LOST_Request_Quote; ProcessDFMResults;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Select

    End Sub
    Private Sub InitializeQuoteParametersXMLFile()
        Dim xmlInstanceDocument_QuoteParameters As New XmlDocument()
        Dim xmlDeclaration As XmlDeclaration = xmlInstanceDocument_QuoteParameters.CreateXmlDeclaration("1.0", "UTF-8", "yes")
        xmlInstanceDocument_QuoteParameters.AppendChild(xmlDeclaration)
        'Create Root Node, then append to XmlDocument object
        Dim xmlRootNode_QuoteParameters As XmlElement = xmlInstanceDocument_QuoteParameters.CreateElement("QuoteParameters")

        ' The list is cleared because PerformCheck runs on every StartDFMStep. Appending again
        ' would put duplicate names in the list, and the fill loop would then visit and save each
        ' parameter twice.
        If cstrQuoteParameters.Count <> 0 Then
            cstrQuoteParameters.Clear()
        End If
        ' The order added here is the element order in the file and the order in which the fill
        ' loop processes and saves the parameters.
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
            Dim xmlQuoteParameterNext As XmlElement = xmlInstanceDocument_QuoteParameters.CreateElement(strNext)
            xmlQuoteParameterNext.InnerText = ""

            Dim cstrChildNodes As New Collection(Of String)
            cstrChildNodes = GetQuoteParameterChildNodes(strNext)

            For Each strNextChildNode As String In cstrChildNodes
                Dim xmlNewNode_ChildNode As XmlElement = xmlInstanceDocument_QuoteParameters.CreateElement(strNextChildNode)
                xmlNewNode_ChildNode.InnerText = ""
                xmlQuoteParameterNext.AppendChild(xmlNewNode_ChildNode)
            Next

            xmlRootNode_QuoteParameters.AppendChild(xmlQuoteParameterNext)
        Next
        xmlInstanceDocument_QuoteParameters.AppendChild(xmlRootNode_QuoteParameters)
        ' The save request passes the file name and the XML text in one string, joined by "|". For
        ' example, "C:\Temp\QuoteParameters.xmz|<?xml version=...". UpdateFormReport uses the same
        ' form.
        SetEZPCBQuoteProperty("SaveXMZFile", strQuoteParametersFileName & "|" & xmlInstanceDocument_QuoteParameters.InnerXml)
    End Sub
    Private Sub PopulateQuoteParametersXMLFile()

        'The xml document that I will write to
        Dim xmlInstanceDocument_QuoteParameters As New XmlDocument()
        ' With no resolver, LoadXml does not fetch any external DTD or entity that the loaded text
        ' refers to.
        xmlInstanceDocument_QuoteParameters.XmlResolver = Nothing
        Try
            SetEZPCBQuoteProperty("GetXMLString", strQuoteParametersFileName)
            xmlInstanceDocument_QuoteParameters.LoadXml(m_XMLString)
        Catch ex As System.Xml.XmlException
            MessageBox.Show(ex.Message)
        End Try

        'The xml document that I will read from
        SetEZPCBQuoteProperty("GetXMLString", XMZFormName)
        Dim xmlFormReportData_XMLString As New XmlDocument()
        xmlFormReportData_XMLString.XmlResolver = Nothing
        Try
            xmlFormReportData_XMLString.LoadXml(m_XMLString)
        Catch ex As System.Exception
            MessageBox.Show(ex.Message)
        End Try

        For Each strNext In cstrQuoteParameters

            'Get XmlNode_QuoteParameter
            Dim xmlNode_QuoteParameter As XmlNode = XMLReportFile.GetXMLNode(xmlInstanceDocument_QuoteParameters, strNext)
            ' A missing top-level node ends the whole fill. The file is saved once per parameter
            ' (see the save at the end of this loop), so parameters before this one stay written
            ' and the rest stay as empty skeleton nodes.
            If xmlNode_QuoteParameter Is xmlInstanceDocument_QuoteParameters.DocumentElement Then
                MessageBox.Show("Could not find XML node called: " & strNext, "XML Node not found.", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            Else
                Select Case strNext
                    Case "CultureInfo"
                        xmlNode_QuoteParameter.InnerText = ""
                        xmlNode_QuoteParameter.InnerText = m_DFMRuleSetCulture.Name
                    Case "PCBVendorName"
                        xmlNode_QuoteParameter.InnerText = ""
                        xmlNode_QuoteParameter.InnerText = VendorName
                    Case "DFMRuleSetName"
                        xmlNode_QuoteParameter.InnerText = ""
                        xmlNode_QuoteParameter.InnerText = RuleSetName
                    Case "GeneralPCBInfo"
                        '1) Iterate over all child nodes of this node.  Get the value for each child node, then save the innerText to the quote params xml
                        Dim cstrChildNodes As New Collection(Of String)
                        cstrChildNodes = GetQuoteParameterChildNodes(strNext)

                        For Each strChildNode As String In cstrChildNodes
                            Dim xmlNode_FormReport_ChildNode As XmlNode = XMLReportFile.GetXMLNode(xmlInstanceDocument_QuoteParameters, strNext & ", " & strChildNode)
                            If xmlNode_FormReport_ChildNode Is xmlInstanceDocument_QuoteParameters.DocumentElement Then

                            Else
                                ' Only the names returned by GetQuoteParameterChildNodes reach
                                ' this Select. Inner and outer copper thickness both take the
                                ' single GetCopperWeight value.
                                Select Case xmlNode_FormReport_ChildNode.Name
                                    Case "NumberOfBoardLayers"
                                        'set child node values to default blank values so doubled information is not saved in the quote params file
                                        xmlNode_FormReport_ChildNode.InnerText = ""
                                        xmlNode_FormReport_ChildNode.InnerText = GetNumberOfBoardLayers.ToString
                                    Case "BoardWidth"
                                        xmlNode_FormReport_ChildNode.InnerText = ""
                                        xmlNode_FormReport_ChildNode.InnerText = GetBoardWidth()
                                    Case "BoardHeight"
                                        xmlNode_FormReport_ChildNode.InnerText = ""
                                        xmlNode_FormReport_ChildNode.InnerText = GetBoardHeight
                                    Case "BoardArea"
                                        xmlNode_FormReport_ChildNode.InnerText = ""
                                        xmlNode_FormReport_ChildNode.InnerText = GetBoardArea
                                    Case "SurfaceFinish"
                                        xmlNode_FormReport_ChildNode.InnerText = ""
                                        xmlNode_FormReport_ChildNode.InnerText = GetSurfaceFinish
                                    Case "BoardThickness"
                                        xmlNode_FormReport_ChildNode.InnerText = ""
                                        xmlNode_FormReport_ChildNode.InnerText = GetBoardThickness()
                                    Case "CopperThicknessInner"
                                        xmlNode_FormReport_ChildNode.InnerText = ""
                                        xmlNode_FormReport_ChildNode.InnerText = GetCopperWeight()
                                    Case "CopperThicknessOuter"
                                        xmlNode_FormReport_ChildNode.InnerText = ""
                                        xmlNode_FormReport_ChildNode.InnerText = GetCopperWeight()
                                    Case "SilkScreenColorTop"
                                        xmlNode_FormReport_ChildNode.InnerText = ""
                                        xmlNode_FormReport_ChildNode.InnerText = GetSilkScreenColor("Top")
                                    Case "SilkScreenColorBottom"
                                        xmlNode_FormReport_ChildNode.InnerText = ""
                                        xmlNode_FormReport_ChildNode.InnerText = GetSilkScreenColor("Bottom")
                                    Case "SolderMaskTop"
                                        xmlNode_FormReport_ChildNode.InnerText = ""
                                        xmlNode_FormReport_ChildNode.InnerText = GetSolderMask("Top")
                                    Case "SolderMaskBottom"
                                        xmlNode_FormReport_ChildNode.InnerText = ""
                                        xmlNode_FormReport_ChildNode.InnerText = GetSolderMask("Bottom")
                                    ' This shows only when GetQuoteParameterChildNodes lists a
                                    ' GeneralPCBInfo child with no case above. The child is then
                                    ' left empty.
                                    Case Else
                                        MessageBox.Show("Additional cases need to be handled in LOST_Request_Quote; PopulateQuoteParametersXMLFile;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)

                                End Select
                            End If
                        Next
                    Case "MinimumTraceWidth"
                        '1) Iterate over all child nodes of this node.  Get the innerXml from the form report node, then save it to the quote params xml
                        Dim cstrChildNodes As New Collection(Of String)
                        cstrChildNodes = GetQuoteParameterChildNodes(strNext)

                        For Each strChildNode As String In cstrChildNodes
                            Dim xmlNode_FormReport_ChildNode As XmlNode = XMLReportFile.GetXMLNode(xmlInstanceDocument_QuoteParameters, strNext & ", " & strChildNode)
                            If xmlNode_FormReport_ChildNode Is xmlInstanceDocument_QuoteParameters.DocumentElement Then

                            Else
                                Select Case xmlNode_FormReport_ChildNode.Name
                                    ' The tier name is used both to find the quote node and to
                                    ' build the form report path, e.g. "DFMRules,
                                    ' Minimum_Trace_Width, HighestCost". A tier added to
                                    ' GetQuoteParameterChildNodes needs the same element name
                                    ' under Minimum_Trace_Width, or the Exit Sub below stops every
                                    ' parameter after this one.
                                    Case "HighestCost"
                                        'Copy the contents of HighestCost Form Report Node to the Quote_Parameters file
                                        If xmlNode_FormReport_ChildNode.HasChildNodes Then
                                            ' XmlElement.RemoveAll drops attributes as well as
                                            ' children, so only what InnerXml copies in below is
                                            ' kept.
                                            xmlNode_FormReport_ChildNode.RemoveAll()
                                        End If
                                        Dim xml_MTWRequirement_HC As XmlNode = XMLReportFile.GetXMLNode(xmlFormReportData_XMLString, "DFMRules, Minimum_Trace_Width, " & xmlNode_FormReport_ChildNode.Name)
                                        If xml_MTWRequirement_HC Is xmlFormReportData_XMLString.DocumentElement Then
                                            MessageBox.Show("Could not retrieve the xml_MTWRequirement_HC node." & vbCrLf & vbCrLf & "This is a fatal error.  Please contact TeldeVan Technical Support.", "Node Not Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            Exit Sub
                                        Else
                                            xmlNode_FormReport_ChildNode.InnerXml = xml_MTWRequirement_HC.InnerXml
                                        End If
                                    Case "MediumCost"
                                        'Copy the contents of MediumCost Form Report Node to the Quote_Parameters file
                                        If xmlNode_FormReport_ChildNode.HasChildNodes Then
                                            xmlNode_FormReport_ChildNode.RemoveAll()
                                        End If
                                        Dim xml_MTWRequirement_MC As XmlNode = XMLReportFile.GetXMLNode(xmlFormReportData_XMLString, "DFMRules, Minimum_Trace_Width, " & xmlNode_FormReport_ChildNode.Name)
                                        If xml_MTWRequirement_MC Is xmlFormReportData_XMLString.DocumentElement Then
                                            MessageBox.Show("Could not retrieve the xml_MTWRequirement_MC node." & vbCrLf & vbCrLf & "This is a fatal error.  Please contact TeldeVan Technical Support.", "Node Not Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            Exit Sub
                                        Else
                                            xmlNode_FormReport_ChildNode.InnerXml = xml_MTWRequirement_MC.InnerXml
                                        End If
                                    Case "LowestCost"
                                        'Copy the contents of LowestCost Form Report Node to the Quote_Parameters file
                                        If xmlNode_FormReport_ChildNode.HasChildNodes Then
                                            xmlNode_FormReport_ChildNode.RemoveAll()
                                        End If
                                        Dim xml_MTWRequirement_LC As XmlNode = XMLReportFile.GetXMLNode(xmlFormReportData_XMLString, "DFMRules, Minimum_Trace_Width, " & xmlNode_FormReport_ChildNode.Name)
                                        If xml_MTWRequirement_LC Is xmlFormReportData_XMLString.DocumentElement Then
                                            MessageBox.Show("Could not retrieve the xml_MTWRequirement_LC node." & vbCrLf & vbCrLf & "This is a fatal error.  Please contact TeldeVan Technical Support.", "Node Not Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            Exit Sub
                                        Else
                                            xmlNode_FormReport_ChildNode.InnerXml = xml_MTWRequirement_LC.InnerXml
                                        End If
                                End Select
                            End If
                        Next

                    Case "MinimumSpacing"
                        '1) Iterate over all child nodes of this node.  Get the innerXml from the form report node, then save it to the quote params xml
                        Dim cstrChildNodes As New Collection(Of String)
                        cstrChildNodes = GetQuoteParameterChildNodes(strNext)

                        For Each strChildNode As String In cstrChildNodes
                            Dim xmlNode_FormReport_ChildNode As XmlNode = XMLReportFile.GetXMLNode(xmlInstanceDocument_QuoteParameters, strNext & ", " & strChildNode)
                            If xmlNode_FormReport_ChildNode Is xmlInstanceDocument_QuoteParameters.DocumentElement Then

                            Else
                                Select Case xmlNode_FormReport_ChildNode.Name
                                    ' Same copy as MinimumTraceWidth, but the source path uses
                                    ' Minimum_Spacing. A missing tier again aborts the remaining
                                    ' parameters.
                                    Case "HighestCost"
                                        'Copy the contents of HighestCost Form Report Node to the Quote_Parameters file
                                        If xmlNode_FormReport_ChildNode.HasChildNodes Then
                                            xmlNode_FormReport_ChildNode.RemoveAll()
                                        End If
                                        Dim xml_MSRequirement_HC As XmlNode = XMLReportFile.GetXMLNode(xmlFormReportData_XMLString, "DFMRules, Minimum_Spacing, " & xmlNode_FormReport_ChildNode.Name)
                                        If xml_MSRequirement_HC Is xmlFormReportData_XMLString.DocumentElement Then
                                            MessageBox.Show("Could not retrieve the xml_MSRequirement_HC node." & vbCrLf & vbCrLf & "This is a fatal error.  Please contact TeldeVan Technical Support.", "Node Not Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            Exit Sub
                                        Else
                                            xmlNode_FormReport_ChildNode.InnerXml = xml_MSRequirement_HC.InnerXml
                                        End If
                                    Case "MediumCost"
                                        'Copy the contents of MediumCost Form Report Node to the Quote_Parameters file
                                        If xmlNode_FormReport_ChildNode.HasChildNodes Then
                                            xmlNode_FormReport_ChildNode.RemoveAll()
                                        End If
                                        Dim xml_MSRequirement_MC As XmlNode = XMLReportFile.GetXMLNode(xmlFormReportData_XMLString, "DFMRules, Minimum_Spacing, " & xmlNode_FormReport_ChildNode.Name)
                                        If xml_MSRequirement_MC Is xmlFormReportData_XMLString.DocumentElement Then
                                            MessageBox.Show("Could not retrieve the xml_MSRequirement_MC node." & vbCrLf & vbCrLf & "This is a fatal error.  Please contact TeldeVan Technical Support.", "Node Not Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            Exit Sub
                                        Else
                                            xmlNode_FormReport_ChildNode.InnerXml = xml_MSRequirement_MC.InnerXml
                                        End If
                                    Case "LowestCost"
                                        'Copy the contents of LowestCost Form Report Node to the Quote_Parameters file
                                        If xmlNode_FormReport_ChildNode.HasChildNodes Then
                                            xmlNode_FormReport_ChildNode.RemoveAll()
                                        End If
                                        Dim xml_MSRequirement_LC As XmlNode = XMLReportFile.GetXMLNode(xmlFormReportData_XMLString, "DFMRules, Minimum_Spacing, " & xmlNode_FormReport_ChildNode.Name)
                                        If xml_MSRequirement_LC Is xmlFormReportData_XMLString.DocumentElement Then
                                            MessageBox.Show("Could not retrieve the xml_MSRequirement_LC node." & vbCrLf & vbCrLf & "This is a fatal error.  Please contact TeldeVan Technical Support.", "Node Not Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            Exit Sub
                                        Else
                                            xmlNode_FormReport_ChildNode.InnerXml = xml_MSRequirement_LC.InnerXml
                                        End If
                                End Select
                            End If
                        Next

                    ' RemoveAll runs before the source is looked up, so if the form report has no
                    ' Only_Preset_Sizes/PlatedDrills node this parameter is left empty, without
                    ' even the ToolList, SmallestDrillSize and TotalHoleCount placeholders from
                    ' the skeleton.
                    Case "PlatedDrills"
                        'for both plated and non-plated drills, the drill information has
                        'already been saved to the xml document and formated correctly
                        'in the form generator.  Therefore the data simply needs to be
                        'copied to the PlatedDrills node
                        Dim xmlNodeFormReportPlatedDrills As XmlNode = XMLReportFile.GetXMLNode(xmlInstanceDocument_QuoteParameters, strNext)
                        If xmlNodeFormReportPlatedDrills Is xmlInstanceDocument_QuoteParameters.DocumentElement Then
                            'node not found, do nothing
                        Else
                            'Delete all child nodes of the node
                            If xmlNodeFormReportPlatedDrills.HasChildNodes Then
                                xmlNodeFormReportPlatedDrills.RemoveAll()
                            End If
                            Dim xml_PlatedDrills As XmlNode = XMLReportFile.GetXMLNode(xmlFormReportData_XMLString, "DFMRules, Only_Preset_Sizes, PlatedDrills")
                            If xml_PlatedDrills Is xmlFormReportData_XMLString.DocumentElement Then
                                'none found, do nothing
                            Else
                                xmlNodeFormReportPlatedDrills.InnerXml = xml_PlatedDrills.InnerXml
                            End If
                        End If
                    ' As with PlatedDrills, the target is emptied first. A missing
                    ' Only_Preset_Sizes/NonPlatedDrills source leaves the node with no children at
                    ' all.
                    Case "NonPlatedDrills"
                        'for both plated and non-plated drills, the drill information has
                        'already been saved to the xml document and formated correctly
                        'in the form generator.  Therefore the data simply needs to be
                        'copied to the NonPlatedDrills node
                        Dim xmlNodeFormReportNonPlatedDrills As XmlNode = XMLReportFile.GetXMLNode(xmlInstanceDocument_QuoteParameters, strNext)
                        If xmlNodeFormReportNonPlatedDrills Is xmlInstanceDocument_QuoteParameters.DocumentElement Then
                            'node not found, do nothing
                        Else
                            'Delete all child nodes of the node
                            If xmlNodeFormReportNonPlatedDrills.HasChildNodes Then
                                xmlNodeFormReportNonPlatedDrills.RemoveAll()
                            End If
                            Dim xml_NonPlatedDrills As XmlNode = XMLReportFile.GetXMLNode(xmlFormReportData_XMLString, "DFMRules, Only_Preset_Sizes, NonPlatedDrills")
                            If xml_NonPlatedDrills Is xmlFormReportData_XMLString.DocumentElement Then
                                'none found, do nothing
                            Else
                                xmlNodeFormReportNonPlatedDrills.InnerXml = xml_NonPlatedDrills.InnerXml
                            End If
                        End If
                    ' The same empty-first rule applies to all three rout parameters. When the
                    ' Format_Rout_Data source node is absent, the skeleton's ToolList,
                    ' SmallestRoutSize, TotalNumberOfPaths and TotalPathLength children are gone,
                    ' not blank.
                    Case "BoardOutlineRouts"
                        'for BoardOutline, Non-Plated, and Plated Rout Nodes, the Tool, Smallest Rout Size, and Total Path Length information has
                        'already been saved to the xml document and formated correctly
                        'in the form generator, copied the contents of Form_Report BoardOutlineRouts Node to the Quote_Parameters file
                        Dim xml_BoardOutlineRoutsNode As XmlNode = XMLReportFile.GetXMLNode(xmlInstanceDocument_QuoteParameters, strNext)
                        If xml_BoardOutlineRoutsNode Is xmlInstanceDocument_QuoteParameters.DocumentElement Then
                            'node not found, do nothing
                        Else
                            If xml_BoardOutlineRoutsNode.HasChildNodes Then
                                xml_BoardOutlineRoutsNode.RemoveAll()
                            End If
                            Dim xml_BoardOutlineRouts As XmlNode = XMLReportFile.GetXMLNode(xmlFormReportData_XMLString, "DFMRules, Format_Rout_Data, BoardOutlineRouts")
                            If xml_BoardOutlineRouts Is xmlFormReportData_XMLString.DocumentElement Then
                                'none found, do nothing
                            Else
                                xml_BoardOutlineRoutsNode.InnerXml = xml_BoardOutlineRouts.InnerXml
                            End If
                        End If
                    Case "NonPlatedInternalRouts"
                        'for BoardOutline, Non-Plated, and Plated Rout Nodes, the Tool, Smallest Rout Size, and Total Path Length information has
                        'already been saved to the xml document and formated correctly
                        'in the form generator, copied the contents of Form_Report NonPlatedInternalRouts Node to the Quote_Parameters file
                        Dim xml_NonPlatedInternalRoutsNode As XmlNode = XMLReportFile.GetXMLNode(xmlInstanceDocument_QuoteParameters, strNext)
                        If xml_NonPlatedInternalRoutsNode Is xmlInstanceDocument_QuoteParameters.DocumentElement Then
                            'node not found, do nothing
                        Else
                            If xml_NonPlatedInternalRoutsNode.HasChildNodes Then
                                xml_NonPlatedInternalRoutsNode.RemoveAll()
                            End If
                            Dim xml_NonPlatedInternalRouts As XmlNode = XMLReportFile.GetXMLNode(xmlFormReportData_XMLString, "DFMRules, Format_Rout_Data, NonPlatedInternalRouts")
                            If xml_NonPlatedInternalRouts Is xmlFormReportData_XMLString.DocumentElement Then
                                'none found, do nothing
                            Else
                                xml_NonPlatedInternalRoutsNode.InnerXml = xml_NonPlatedInternalRouts.InnerXml
                            End If
                        End If
                    Case "PlatedInternalRouts"
                        'for BoardOutline, Non-Plated, and Plated Rout Nodes, the Tool, Smallest Rout Size, and Total Path Length information has
                        'already been saved to the xml document and formated correctly
                        'in the form generator, copied the contents of Form_Report PlatedInternalRouts Node to the Quote_Parameters file
                        Dim xml_PlatedInternalRoutsNode As XmlNode = XMLReportFile.GetXMLNode(xmlInstanceDocument_QuoteParameters, strNext)
                        If xml_PlatedInternalRoutsNode Is xmlInstanceDocument_QuoteParameters.DocumentElement Then
                            'node not found, do nothing
                        Else
                            If xml_PlatedInternalRoutsNode.HasChildNodes Then
                                xml_PlatedInternalRoutsNode.RemoveAll()
                            End If
                            Dim xml_PlatedInternalRouts As XmlNode = XMLReportFile.GetXMLNode(xmlFormReportData_XMLString, "DFMRules, Format_Rout_Data, PlatedInternalRouts")
                            If xml_PlatedInternalRouts Is xmlFormReportData_XMLString.DocumentElement Then
                                'none found, do nothing
                            Else
                                xml_PlatedInternalRoutsNode.InnerXml = xml_PlatedInternalRouts.InnerXml
                            End If
                        End If
                    Case "ElectricalTestPoints"
                        '1) Iterate over all child nodes of this node and save the test point quantities to the quote params xml
                        Dim cstrChildNodes As New Collection(Of String)
                        cstrChildNodes = GetQuoteParameterChildNodes(strNext)

                        For Each strChildNode As String In cstrChildNodes
                            Dim xmlNode_FM_ChildNode As XmlNode = XMLReportFile.GetXMLNode(xmlInstanceDocument_QuoteParameters, strNext & ", " & strChildNode)
                            If xmlNode_FM_ChildNode Is xmlInstanceDocument_QuoteParameters.DocumentElement Then

                            Else
                                Select Case xmlNode_FM_ChildNode.Name
                                    Case "TopCopperQty"
                                        xmlNode_FM_ChildNode.InnerText = "553"
                                    Case "BottomCopperQty"
                                        xmlNode_FM_ChildNode.InnerText = "0"
                                End Select
                            End If
                        Next

                End Select
                ' This save runs once per parameter, not once at the end. An Exit Sub partway
                ' through the loop therefore leaves a partly filled but valid file on disk.
                SetEZPCBQuoteProperty("SaveXMZFile", strQuoteParametersFileName & "|" & xmlInstanceDocument_QuoteParameters.InnerXml)
            End If
        Next
    End Sub

    ''' <summary>
    ''' This is the single list of child names for both the empty skeleton and the fill loop. A name
    ''' added here for GeneralPCBInfo needs a matching case in PopulateQuoteParametersXMLFile, or
    ''' its Case Else shows the programmer alert. An unknown parent shows the alert and returns an
    ''' empty collection.
    ''' </summary>
    Private Function GetQuoteParameterChildNodes(ByVal strParentNodeName As String) As Collection(Of String)
        Dim cstrChildNodes As New Collection(Of String)
        'Create a "left" node for each "right" only type node in form report
        Select Case strParentNodeName
            Case "CultureInfo"
                'do nothing
            Case "PCBVendorName"
                'do nothing
            Case "DFMRuleSetName"
                'do nothing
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
            ' For drill and rout parents these placeholders exist only between
            ' InitializeQuoteParametersXMLFile and PopulateQuoteParametersXMLFile. The fill step
            ' removes them and copies the form report children in their place.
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
                MessageBox.Show("Additional cases need to be handled in LOST_Request_Quote; GetQuoteParameterChildNodes;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
        Return cstrChildNodes
    End Function
    ''' <summary>
    ''' UpdateFormReport must run first. BuildMyWebUserData copies the form report into
    ''' JobParameters and hashes the XMZFormName file, so both must reflect the current job name and
    ''' revision.
    ''' </summary>
    Private Sub RequestQuote()

        'Step 1: Call UpdateForm-which saves the current form information to the form report
        UpdateFormReport(XMZFormName)


        'Step 2: Now that the form report has been set based upon
        'user input, build the web user data.  If the information
        'supplied is ok it returns "OK", else it returns "Error"
        If BuildMyWebUserData() = "OK" Then
            ' The order is fixed. The request supplies the job number, key and IV that
            ' SaveMasterBinFile uses, and the save produces the .ezj file that
            ' TransferFileToWebServer sends or moves.
            RetrieveMyWebJobData()
            If MyWebJobData Is Nothing Then Exit Sub
            SaveMasterBinFile()
            TransferFileToWebServer()
            If blnTransferFailed Then Exit Sub
            DFMStatus = "OK"

            'Enable the Next Button or if the control is set to Auto Advance mode advance
            SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
            SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")
            'If the Next Button is enabled or the control is set to Auto Advance mode
            'advance to the next step
            If AutoOrManual = "Auto" Then
                If StopAfter <> DFMTitle Then
                    'We are not at our last item
                    'increment the DFM Section Number
                    SetEZPCBQuoteProperty("Advance", "True")
                Else
                    'We are at the last item, don't increment the main form
                End If
            Else
                'We are not suppose to advance the status automatically
            End If
        Else
            'DFM Failed or needs operator assistance-no action required
        End If

    End Sub
    ''' <summary>
    ''' This returns "OK" or "Error" and shows its own message on error. MyWebUserData is rebuilt
    ''' from scratch on every call.
    ''' </summary>
    Private Function BuildMyWebUserData() As String
        MyWebUserData = New TeldeVan.Comm.WebComm.WebServices.WebUserData()
        'Verify that the enduser has entered valid information
        'Build UserData XML
        'Hash the binfile
        Try
            Me.Cursor = Cursors.WaitCursor

            'Build webUserData
            'Designed to first test if the UserID Text string is populated with a
            'valid value (only possible if the user has entered it manually, since
            'it is deleted from the form report XML document each time the 
            'control is rebuilt.
            '
            'Step 1: Evaluate whether we have a valid value in the lblEZPCBQuoteUserID control
            'If we do, great, evaluate if the user is a PL Enduser or Manufacturer User, submit
            'the information on the form

            If lblEZPCBQuoteUserID.Text <> "???" Then
                'add the UserID to the MyWebUserData
                MyWebUserData.UserID = lblEZPCBQuoteUserID.Text
                'Now test if the user is a valid manufacturer user
                If lblEZPCBQuoteUserID.Text.Substring(0, 3) = "100" Then
                    'Check if the manufacturer placed the laser logo on their VendorLockCode page
                    Dim vendorLockCodeStatus As TeldeVan.Comm.WebComm.WebServices.KeyStatus = 0
                    ' Only IDs starting with "100" are checked with IsVendorLockCode, and only a
                    ' True result makes the user a Manufacturer. Every other ID with a checked
                    ' prefix, or any other prefix, is classed as EndUser.
                    Dim bln_IsVendorLockCode As Boolean = MyWebComm.IsVendorLockCode(lblEZPCBQuoteUserID.Text, vendorLockCodeStatus)
                    If bln_IsVendorLockCode = True Then
                        MyWebUserData.UserCatagory = TeldeVan.Comm.WebComm.WebServices.UserType.Manufacturer
                    Else
                        MyWebUserData.UserCatagory = TeldeVan.Comm.WebComm.WebServices.UserType.EndUser
                    End If
                Else
                    MyWebUserData.UserCatagory = TeldeVan.Comm.WebComm.WebServices.UserType.EndUser
                End If
            Else
                MessageBox.Show("You will need a valid User ID before you can request a Quote.", "Invalid User ID or User ID Not Installed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return "Error"
            End If


            ' The job name is used both as JobName and as JobFileName.
            If txtJobName.Text.Length = 0 Then
                MessageBox.Show("The ""Job Name"" text box cannot be blank.  Please enter a Job Name and try again.", "Job Name Cannot Be Blank", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtJobName.Focus()
                Return "Error"
            Else
                'A job name has been entered (it sould have the file name)
                MyWebUserData.JobName = txtJobName.Text
                'The filename of the job
                MyWebUserData.JobFileName = txtJobName.Text
            End If


            If txtRevision.Text.Length = 0 Then
                MessageBox.Show("The ""Revision"" text box cannot be blank.  Please enter a ""Revision Value"" (such as ""A"", ""1"", etc. and try again.", "Revision Cannot Be Blank", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtRevision.Focus()
                Return "Error"
            Else
                'A revision has been entered
                MyWebUserData.JobRev = txtRevision.Text
            End If

            'Add the Vendor Ruleset ID
            MyWebUserData.VendorRuleSetID = RuleSetID

            'Add the DLL Version
            Dim strStartupPath As String = Application.StartupPath
            ' The version is read from the DLL file in the startup folder. If that file is
            ' missing, GetAssemblyName throws and the outer Catch returns "Error".
            Dim assemblyDFMControls As System.Reflection.AssemblyName = System.Reflection.AssemblyName.GetAssemblyName(strStartupPath & "\Teldevan.DFMControls.dll")
            Dim verDFMControls As Version = assemblyDFMControls.Version
            Dim strDLLVersion As String = verDFMControls.ToString
            MyWebUserData.DLLVersion = strDLLVersion


            'Add the ParameterXML (the name of the xml document isn't encrypted)
            'This should contain the form report
            SetEZPCBQuoteProperty("GetXMLString", XMZFormName)
            ' At this point the form report already holds the Request_Quote node written by
            ' UpdateFormReport. JobParameters therefore carries the current name and revision.
            Dim xmlFormReportData_XMLString As New XmlDocument()
            xmlFormReportData_XMLString.XmlResolver = Nothing
            Try
                xmlFormReportData_XMLString.LoadXml(m_XMLString)
            Catch ex As System.Exception
                MessageBox.Show(ex.Message)
                ' Returning from inside the Try still runs the Finally below, so the cursor is
                ' reset.
                Return "Error"
            End Try
            'Add form_report.xml to the JobParameters child node
            MyWebUserData.JobParameters = xmlFormReportData_XMLString.InnerXml

            'Add QuoteParameters.xml
            SetEZPCBQuoteProperty("GetXMLString", strQuoteParametersFileName)
            Dim xmlQuoteParameters_XMLString As New XmlDocument()
            xmlQuoteParameters_XMLString.XmlResolver = Nothing
            Try
                xmlQuoteParameters_XMLString.LoadXml(m_XMLString)
            Catch ex As System.Xml.XmlException
                MessageBox.Show(ex.Message)
                Return "Error"
            End Try
            MyWebUserData.QuoteParameters = xmlQuoteParameters_XMLString.InnerXml

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return "Error"
        Finally
            Me.Cursor = Cursors.Default
        End Try

        'Calculate the hashcode for the job file and save it to 
        'MyWebUserData.  Use SHA-512
        Dim shaAlgorithm As HashAlgorithm = Nothing
        ' SHA-512 yields 64 bytes.
        shaAlgorithm = New SHA512Managed

        Dim myFileToHash As FileStream
        Try
            Me.Cursor = Cursors.WaitCursor

            'Hash jobbin file
            myFileToHash = New FileStream(XMZFormName, FileMode.Open)
            Dim myComputedhash() As Byte = shaAlgorithm.ComputeHash(myFileToHash)
            myFileToHash.Close()

            ' ReDim allocates 64 bytes (upper bound 63). The next line then replaces that array
            ' with the computed one.
            ReDim MyWebUserData.JobFileHashCode(myComputedhash.GetUpperBound(0))
            MyWebUserData.JobFileHashCode = myComputedhash

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return "Error"
        Finally
            Me.Cursor = Cursors.Default
        End Try

        Return "OK"
    End Function
    Private Sub RetrieveMyWebJobData()
        ' RequestJobNumberV2's result replaces this instance. If the call throws, MyWebJobData
        ' is set to Nothing, so RequestQuote stops.
        MyWebJobData = New TeldeVan.Comm.WebComm.WebServices.WebJobData()
        'Request Job Number
        Try
            Me.Cursor = Cursors.WaitCursor
            MyWebJobData = MyWebComm.RequestJobNumberV2(MyWebUserData)

            MySymmetricKey = MyWebJobData.SymmetricKey
            MySymmetricIV = MyWebJobData.SymmetricIV
            ' The label is written into the form report by UpdateFormReport and restored by
            ' LoadDFMControlFromFormReport.
            lblQuoteNumber.Text = MyWebJobData.JobNumber.ToString
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            MyWebJobData = Nothing
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub SaveMasterBinFile()
        'Save the master bin file
        'Update EZPCBQuote about the type of file being saved
        Dim fileType As String = "Request Quote"
        Dim jobNumberString As String = MyWebJobData.JobNumber.ToString
        ' Here JobNumber carries the number and the job name separated by a space, e.g. "1234
        ' Board1.ezq". The end-user branch of TransferFileToWebServer later sets it to the number
        ' alone.
        SetEZPCBQuoteProperty("JobNumber", jobNumberString & " " & txtJobName.Text)

        'MOST IMPORTANT-Update EZPCBQuote as to the current JobName
        'This way, when the user saves the current form, it will be saved as the
        'current job name, rather than presenting the user with a saveAs dialog box
        SetEZPCBQuoteProperty("JobName", EZPCBQuoteFileName)
        ' JobName must be set before SaveMasterBinFile, so that the save goes to the current file
        ' name instead of asking for one.
        SetEZPCBQuoteProperty("SaveMasterBinFile", fileType)
        'Save the encoded master JobBin & Image file
        SaveEncodedMasterFile(MySymmetricKey, MySymmetricIV, EZPCBQuoteFileName, jobNumberString)

    End Sub
    ''' <summary>
    ''' The transfer reads "&lt;folder of EZPCBQuoteFileName&gt;\&lt;job number&gt;.ezj". For
    ''' example, "C:\Jobs\Board1.ezq" with job 1234 gives "C:\Jobs\1234.ezj". This name must match
    ''' the file SaveEncodedMasterFile writes.
    ''' </summary>
    Private Sub TransferFileToWebServer()
        'Determine user type and transfer the job file to the web server
        Dim strMessage As String = ""
        Dim strAttachmentTitle As String = ""
        Dim strAttachmentExtension As String = ""
        blnTransferFailed = False
        '*******************************************************************************
        Try
            Dim strBinFileName As String = System.IO.Path.GetDirectoryName(EZPCBQuoteFileName)
            'Add the job number
            strBinFileName = strBinFileName & "\" & MyWebJobData.JobNumber.ToString & ".ezj"

            'Retrieve binfile
            Dim strFilePath As String = ""
            ' End users always upload. After the upload, JobNumber is reset to the number alone
            ' and the quote window is shown.
            If MyWebUserData.UserCatagory = UserType.EndUser Then
                'Transfer endusers job file to the TeldeVan web server
                Try
                    Dim MyWebFileTransfer As New TeldeVan.Comm.WebFile.WebFileTransfer(New Form With {.Width = 400, .Height = 400, .Left = 200, .Top = 200}, True)

                    MyWebFileTransfer.UploadFile(strBinFileName, "")
                    strMessage = "Job details successfully submitted to TeldeVan."
                    MessageBox.Show(strMessage, "Job Details OK", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    'Update EZPCBQuote with the JobNumber
                    SetEZPCBQuoteProperty("JobNumber", MyWebJobData.JobNumber.ToString)
                    SetEZPCBQuoteProperty("ShowQuoteWindow", strQuoteParametersFileName)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                    blnTransferFailed = True
                End Try
            ElseIf MyWebUserData.UserCatagory = UserType.Manufacturer Then
                ' The folder dialog appears only while no folder is stored. An OK result stores
                ' the path in the field and passes it to SetEZPCBQuoteProperty, so later calls in
                ' this instance skip the dialog.
                If DirectToFloor_LockedFilesDirectoryName = "" Then
                    '2) The user is a manufacturer, ask them to provide a link to the local "DirectToFloor_LockedFiles" directory

                    ' (a) If the user has not provided a link to the "DirectToFloor_LockedFiles" directory,
                    '   ask them to locate the "DirectToFloor_LockedFiles"
                    '   directory they created when installing "DirectToFloor"

                    'Ask the user to locate their local DirectToFloor_LockedFiles directory
                    Dim FBD_TeldeVanLocalApps_Locate As New FolderBrowserDialog()
                    ' The dialog starts in the vendor's DirectToFloor folder under
                    ' LocalApplicationData when that folder exists, and in LocalApplicationData
                    ' itself otherwise.
                    Dim strDefaultTeldeVanLocalAppsPath As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\TeldeVan\DirectToFloor"
                    If Directory.Exists(strDefaultTeldeVanLocalAppsPath) Then
                        FBD_TeldeVanLocalApps_Locate.SelectedPath = strDefaultTeldeVanLocalAppsPath
                    Else
                        FBD_TeldeVanLocalApps_Locate.SelectedPath = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
                    End If


                    FBD_TeldeVanLocalApps_Locate.Description = "Please locate ""DirectToFloor"" LockedFolders directory."
                    Dim myDialogResult As DialogResult = FBD_TeldeVanLocalApps_Locate.ShowDialog()
                    Select Case myDialogResult
                        Case Windows.Forms.DialogResult.OK
                            'Save the name of this directory for future use by this user
                            DirectToFloor_LockedFilesDirectoryName = FBD_TeldeVanLocalApps_Locate.SelectedPath
                            SetEZPCBQuoteProperty("DirectToFloor_LockedFilesDirectoryName", DirectToFloor_LockedFilesDirectoryName)
                            MessageBox.Show("You have successfully created a link to the ""DirectToFloor"" LockedFiles directory.  You can unlock the job file using the ""DirectToFloor"" program.", "LockedFiles Link Successful", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ' After Cancel the name stays "", so the Directory.Exists test below fails
                        ' and the job is uploaded instead.
                        Case Windows.Forms.DialogResult.Cancel
                            MessageBox.Show("You have not identified the ""DirectToFloor"" LockedFiles directory.  You will not be able to use the files generated by EZPCBQuote until you retrieve the files from the TeldeVan server.", "LockedFiles Folder Not Identified", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Select
                End If

                ' An empty name, or a stored folder that no longer exists, sends the
                ' manufacturer's job to the upload branch.
                If System.IO.Directory.Exists(DirectToFloor_LockedFilesDirectoryName) Then

                    'DirectToFloor_LockedFilesDirectoryName exists, save the job to this directory so the file is immediately available for the manufacturer to use
                    Try
                        'Transfer manufacturers file to the "DirectToFloor" directory 
                        System.IO.File.Move(strBinFileName, DirectToFloor_LockedFilesDirectoryName & "\" & MyWebJobData.JobNumber.ToString & ".ezj")
                        ' This is reached only when File.Move succeeded. File.Move throws if a
                        ' file with this job number already exists in the folder, and the Catch
                        ' below shows that message and stops the request.
                        MessageBox.Show("Job successfully moved to ""DirectToFloor"" LockedFiles directory." & vbCrLf & vbCrLf & "You can unlock the job using the ""DirectToFloor"" program.", "Job Saved To ""DirectToFloor""", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                        blnTransferFailed = True
                    End Try
                Else
                    'DirectToFloor_LockedFilesDirectoryName does not exist, post the job to the TeldeVan server

                    'Transfer manufacturer users file to the TeldeVan web server
                    Dim MyWebFileTransfer As New TeldeVan.Comm.WebFile.WebFileTransfer(New Form With {.Width = 400, .Height = 400, .Left = 200, .Top = 200}, True)

                    ' Unlike the end-user branch, this path sets neither JobNumber nor
                    ' ShowQuoteWindow.
                    MyWebFileTransfer.UploadFile(strBinFileName, "")
                    strMessage = "Job details successfully submitted to TeldeVan." & vbCrLf & vbCrLf & "You can retrieve and unlock the job files using ""DirectToFloor""."
                    MessageBox.Show(strMessage, "Job Details OK", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        Catch ex As System.Exception
            MessageBox.Show(ex.Message)
            blnTransferFailed = True
        End Try
    End Sub
    ''' <summary>
    ''' The Request_Quote node is rebuilt from the controls and the whole form report is saved. If
    ''' that node is missing, nothing is written.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)
        'Get the subnode that contains the form_report for Request Quote
        Dim xml_FormReportData As New XmlDocument
        xml_FormReportData = GetXMLDocument(XMZFormName)
        Dim xmlNode_FormRoot As XmlNode = XMLReportFile.GetXMLNode(xml_FormReportData, "DFMRules, Request_Quote")
        'Check if the xml node exists
        If xmlNode_FormRoot Is xml_FormReportData.DocumentElement Then
            '*** Exit the sub.  If we hit this part of the program, something is
            '*** fundamentally wrong and we can't recover from this.
            Exit Sub
        Else
            ' RemoveAll also clears any attributes on the Request_Quote node. The four children
            ' are then recreated in a fixed order, which the loader does not depend on.
            If Not xmlNode_FormRoot.HasChildNodes Then
                'Do Nothing

            Else
                'Remove All ChildNodes of RequestQuote root node, these will be recreated based upon the control's values
                xmlNode_FormRoot.RemoveAll()
            End If
            
            'Save the job name
            Dim xmlNodeJobName As XmlElement = xml_FormReportData.CreateElement("JobName")
            xmlNodeJobName.InnerText = txtJobName.Text
            xmlNode_FormRoot.AppendChild(xmlNodeJobName)

            'Save the revision
            Dim xmlNodeRevision As XmlElement = xml_FormReportData.CreateElement("Revision")
            xmlNodeRevision.InnerText = txtRevision.Text
            xmlNode_FormRoot.AppendChild(xmlNodeRevision)

            'Save the EZPCBQuoteUserID
            Dim xmlNodeEZPCBQuoteUserID As XmlElement = xml_FormReportData.CreateElement("EZPCBQuoteUserID")
            ' The user ID is written here but ignored by LoadDFMControlFromFormReport, so it is
            ' checked again on each use.
            xmlNodeEZPCBQuoteUserID.InnerText = lblEZPCBQuoteUserID.Text
            xmlNode_FormRoot.AppendChild(xmlNodeEZPCBQuoteUserID)

            'Save the QuoteNumber
            Dim xmlNodeQuoteNumber As XmlElement = xml_FormReportData.CreateElement("QuoteNumber")
            xmlNodeQuoteNumber.InnerText = lblQuoteNumber.Text
            xmlNode_FormRoot.AppendChild(xmlNodeQuoteNumber)

            ' This uses the same "file name|XML" request format as the quote parameter file.
            SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & xml_FormReportData.InnerXml)
        End If
    End Sub
End Class
