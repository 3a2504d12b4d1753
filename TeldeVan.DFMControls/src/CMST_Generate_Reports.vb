' Builds a quote-parameters XML file and per-layer bitmap sketches, and shows them in modal viewer
' dialogs. On its first load it writes a skeleton XML file to TempDirectory and fills it from host
' values and the vendor XML. It also sets the sketch option buttons from the host's
' GraphicSketchLayerNumbers and GraphicSketchParameters, and wires the button and option handlers.
' Commands go out as strings through WF_DFMResults, and their results come back through
' ProcessDFMResults into the layer-name and results collections, which the bitmap routines read
' right after each command. Property requests raised by the viewers are routed here and then on to
' the host through SetEZPCBQuoteProperty.
Imports System.Collections.ObjectModel

Public Class CMST_Generate_Reports
    Inherits DFMUserControl

    ''' <summary>
    ''' Set once the first LoadDFMControlFromFormReport run finishes. It stops that one-time setup
    ''' from repeating, and it makes the option handler ignore the Checked changes the setup itself
    ''' makes.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' Section names of the parameters XML, in file order. InitializeXMLParametersFile fills this
    ''' list and PopulateXMLParametersFile walks the same list, so the sections it fills match the
    ''' sections the skeleton created.
    ''' </summary>
    Private cstrQuoteParameters As New Collection(Of String)
    ''' <summary>
    ''' Lines returned for the GetF10LayerNames command. Each line is split on commas and field 1 is
    ''' read as a layer name; GetLayerNumberOf and GetLayerNameOf look names and numbers up through
    ''' this list.
    ''' </summary>
    Private cstrLayerNames As New Collection(Of String)
    ''' <summary>
    ''' Holds the lines from the latest GetDimensions or GetUnits command, and each such command
    ''' overwrites it. Callers read it right after sending the command.
    ''' </summary>
    Private cstrDFMResults As New Collection(Of String)

    ''' <summary>
    ''' Wires the three buttons to one click handler and all seven option buttons to one
    ''' CheckedChanged handler. Both handlers dispatch on the control's Name, so each Name must
    ''' match its Case string exactly; a renamed control falls through and does nothing.
    ''' </summary>
    Private Sub AddEventHandlers()
        AddHandler btnXMLParametersFile_View.Click, AddressOf btnButton_Click
        AddHandler btnDFMReportFile_View.Click, AddressOf btnButton_Click
        AddHandler btnSaveBinFile.Click, AddressOf btnButton_Click
        AddHandler optIncludeGraphicSketches_All.CheckedChanged, AddressOf optRadioButton_CheckedChanged
        AddHandler optIncludeGraphicSketches_None.CheckedChanged, AddressOf optRadioButton_CheckedChanged
        AddHandler optIncludeGraphicSketches_TopOnly.CheckedChanged, AddressOf optRadioButton_CheckedChanged
        AddHandler optIncludeGraphicSketches_TopAndBottomOnly.CheckedChanged, AddressOf optRadioButton_CheckedChanged
        AddHandler optSketchParameters_ScreenColors.CheckedChanged, AddressOf optRadioButton_CheckedChanged
        AddHandler optSketchParameters_BlackOnWhite.CheckedChanged, AddressOf optRadioButton_CheckedChanged
        AddHandler optSketchParameters_WhiteOnBlack.CheckedChanged, AddressOf optRadioButton_CheckedChanged
    End Sub

    Private Sub btnButton_Click(ByVal sender As Object, ByVal ea As EventArgs)
        ' The cast relies on AddEventHandlers wiring only Button controls to this handler.
        Dim btnButton As Button = sender
        Select Case btnButton.Name
            Case "btnXMLParametersFile_View"
                ViewXMLParametersFile()
            Case "btnDFMReportFile_View"
                ViewDFMReportFile()
            Case "btnSaveBinFile"
                Dim newFileName As String = ""
                ' Saves under the current quote file name when there is one, and otherwise under
                ' New Quote.ezq in DFMBinFilesDirectory. For example, an empty EZPCBQuoteFileName
                ' with DFMBinFilesDirectory set to D gives D\New Quote.ezq.
                If EZPCBQuoteFileName <> "" Then
                    newFileName = EZPCBQuoteFileName
                Else
                    newFileName = String.Concat(DFMBinFilesDirectory, "\", "New Quote.ezq")
                End If
                SetEZPCBQuoteProperty("SaveDecryptedBinFile", newFileName)
        End Select
    End Sub

    Private Sub optRadioButton_CheckedChanged(ByVal sender As Object, ByVal ea As EventArgs)
        ' Ignored until setup is done. LoadDFMControlFromFormReport sets Checked on the saved
        ' options, and those changes must not be pushed back to the host.
        If Not blnMeLoadedAlready Then Exit Sub

        Dim optRadioButton As RadioButton = sender
        ' CheckedChanged fires on the button being cleared as well as on the one being set; only
        ' the newly checked button carries the choice.
        If Not optRadioButton.Checked Then Exit Sub

        ' Each button maps to one fixed text. These strings are the same ones
        ' LoadDFMControlFromFormReport and GetBitmapLayerNumbers match on, so the three places
        ' must use identical text.
        Select Case optRadioButton.Name
            Case "optIncludeGraphicSketches_All"
                GraphicSketchLayerNumbers = "All"
            Case "optIncludeGraphicSketches_None"
                GraphicSketchLayerNumbers = "None"
            Case "optIncludeGraphicSketches_TopOnly"
                GraphicSketchLayerNumbers = "Top Only"
            Case "optIncludeGraphicSketches_TopAndBottomOnly"
                GraphicSketchLayerNumbers = "Top and Bottom Only"
            Case "optSketchParameters_ScreenColors"
                GraphicSketchParameters = "Screen Colors"
            Case "optSketchParameters_BlackOnWhite"
                GraphicSketchParameters = "Black On White"
            Case "optSketchParameters_WhiteOnBlack"
                GraphicSketchParameters = "White On Black"
        End Select
        ' Both settings are sent on each change, not just the one that moved, so after any change
        ' the host has both current values.
        SetEZPCBQuoteProperty("GraphicsSketchLayerNumbers", GraphicSketchLayerNumbers)
        SetEZPCBQuoteProperty("GraphicSketchParameters", GraphicSketchParameters)
    End Sub

    Private Sub CMST_Generate_Reports_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Called each time the host shows this control. Only the first call does the setup, while
    ''' every call re-applies the navigation button states below.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        If Not blnMeLoadedAlready Then
            ' The handlers are attached before the Checked values are set below.
            ' blnMeLoadedAlready is still False at that point, so the handler returns at once.
            AddEventHandlers()

            ' The save-bin button is visible only in the EZQMFG quote mode.
            If m_QuoteMode = "EZQMFG" Then
                btnSaveBinFile.Visible = True
            Else
                btnSaveBinFile.Visible = False
            End If

            ' The skeleton file must exist on disk before PopulateXMLParametersFile loads and
            ' fills it.
            InitializeXMLParametersFile()
            PopulateXMLParametersFile()

            ' The GetF10LayerNames result reaches cstrLayerNames through ProcessDFMResults.
            ' GetBitmapLayerNumbers and GetBitmapFileNames later depend on that list.
            WF_DFMResults("No", "GetF10LayerNames")

            ' Restores the saved sketch choices onto the option buttons. A stored value that
            ' matches no case leaves the buttons as they were designed.
            Select Case GraphicSketchLayerNumbers
                Case "All"
                    optIncludeGraphicSketches_All.Checked = True
                Case "None"
                    optIncludeGraphicSketches_None.Checked = True
                Case "Top Only"
                    optIncludeGraphicSketches_TopOnly.Checked = True
                Case "Top and Bottom Only"
                    optIncludeGraphicSketches_TopAndBottomOnly.Checked = True
            End Select

            Select Case GraphicSketchParameters
                Case "Screen Colors"
                    optSketchParameters_ScreenColors.Checked = True
                Case "Black On White"
                    optSketchParameters_BlackOnWhite.Checked = True
                Case "White On Black"
                    optSketchParameters_WhiteOnBlack.Checked = True
            End Select

            WF_DFMResults("Yes", "")
            ' Set only after all the setup, so that a repeat call skips the setup and option
            ' changes start reaching the host.
            blnMeLoadedAlready = True
        End If
        ' Runs on every call, first or not, so coming back to this step re-enables Back and Next
        ' and disables the float button.
        SetEZPCBQuoteProperty("BackButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")
    End Sub

    ''' <summary>
    ''' Receives command results. The command name is the text before the first comma, trimmed:
    ''' 'GetDimensions, 4, All, Full, False' selects the GetDimensions branch. An argument with no
    ''' comma is used as it is, without trimming. Commands not listed here are ignored.
    ''' </summary>
    Public Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)
        Dim primaryCase As String = ""
        If DoDFM_EventArgument.IndexOf(",") = -1 Then
            primaryCase = DoDFM_EventArgument
        Else
            Dim strParameters() As String = DoDFM_EventArgument.Split(","c)
            primaryCase = strParameters(0).Trim
        End If

        Select Case primaryCase
            Case "GetF10LayerNames"
                ' The old collection is emptied, and then the field is pointed at the newly read
                ' collection.
                If cstrLayerNames.Count <> 0 Then
                    cstrLayerNames.Clear()
                End If
                cstrLayerNames = ReadDFMResultsFile(strReturnedFromVMEZQ)
            Case "GetDimensions"
                If cstrDFMResults.Count <> 0 Then
                    cstrDFMResults.Clear()
                End If
                cstrDFMResults = ReadDFMResultsFile(strReturnedFromVMEZQ)
            Case "GetUnits"
                If cstrDFMResults.Count <> 0 Then
                    cstrDFMResults.Clear()
                End If
                cstrDFMResults = ReadDFMResultsFile(strReturnedFromVMEZQ)
                ' Only the first line is used, trimmed, as the unit name that GetBitmapFileNames
                ' and GetTopCopperAndBoardOutlineImage switch on. An empty result has no Item(0),
                ' and the call throws.
                strVMEZUnits = cstrDFMResults.Item(0).Trim
        End Select
    End Sub

    ''' <summary>
    ''' Builds an empty skeleton: an XML declaration, a QuoteParameters root, one element per name
    ''' in cstrQuoteParameters, and under each element the empty children from
    ''' GetXMLParameterChildNodes. It then writes the skeleton to XMLParameters.xml in
    ''' TempDirectory, replacing any earlier file.
    ''' </summary>
    Private Sub InitializeXMLParametersFile()
        Dim xmlParamDoc As New Xml.XmlDocument
        Dim xmlDeclar As Xml.XmlDeclaration = xmlParamDoc.CreateXmlDeclaration("1.0", "UTF-8", "yes")
        xmlParamDoc.AppendChild(xmlDeclar)
        Dim xmlNewRoot As Xml.XmlElement = xmlParamDoc.CreateElement("QuoteParameters")

        ' Cleared first so that a second call does not append the twelve names again.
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

        ' Sections with no child names (CultureInfo, PCBVendorName and DFMRuleSetName) stay as
        ' leaf elements; PopulateXMLParametersFile later puts text in them.
        For Each strNext In cstrQuoteParameters
            Dim xmlNewElement As Xml.XmlElement = xmlParamDoc.CreateElement(strNext)
            xmlNewElement.InnerText = ""

            Dim cstrChildNodeNames As New Collection(Of String)
            cstrChildNodeNames = GetXMLParameterChildNodes(strNext)
            For Each strChildNode In cstrChildNodeNames
                Dim xmlNewElementChild As Xml.XmlElement
                xmlNewElementChild = xmlParamDoc.CreateElement(strChildNode)
                xmlNewElementChild.InnerText = ""
                xmlNewElement.AppendChild(xmlNewElementChild)
            Next
            xmlNewRoot.AppendChild(xmlNewElement)
        Next

        xmlParamDoc.AppendChild(xmlNewRoot)
        ' A write failure is only reported. PopulateXMLParametersFile then loads whatever file is
        ' on disk, or reports its own load failure.
        Try
            Dim xmlTextWriter As New Xml.XmlTextWriter(String.Concat(TempDirectory, "\XMLParameters.xml"), System.Text.Encoding.UTF8)
            xmlParamDoc.WriteTo(xmlTextWriter)
            xmlTextWriter.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the skeleton file, fills each section from host values or from matching nodes of the
    ''' vendor XML, and saves the file back. XMLReportFile.GetXMLNode takes a comma-separated path,
    ''' and this code treats a return equal to the document element as "not found".
    ''' </summary>
    Private Sub PopulateXMLParametersFile()
        Dim xmlParametersDoc As New Xml.XmlDocument
        ' With no resolver, external references in the file are not fetched while it loads.
        xmlParametersDoc.XmlResolver = Nothing
        Try
            xmlParametersDoc.Load(String.Concat(TempDirectory, "\XMLParameters.xml"))
        Catch ex As Xml.XmlException
            MessageBox.Show(ex.Message)
        End Try

        ' Asks the host for the vendor XML of XMZFormName; the code just below reads the result
        ' from m_XMLString.
        SetEZPCBQuoteProperty("GetXMLString", XMZFormName)
        Dim xmlVendorDoc As New Xml.XmlDocument
        xmlVendorDoc.XmlResolver = Nothing
        Try
            xmlVendorDoc.LoadXml(m_XMLString)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        For Each strNext In cstrQuoteParameters
            Dim parentXMLNode As Xml.XmlNode = XMLReportFile.GetXMLNode(xmlParametersDoc, strNext)
            ' A missing section stops the whole fill. Sections handled in earlier passes are
            ' already on disk, because each pass ends with a save.
            If parentXMLNode Is xmlParametersDoc.DocumentElement Then
                MessageBox.Show("Could not find XML node called: " & strNext, "XML Node not found.", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            Else
                Select Case strNext
                    Case "CultureInfo"
                        ' Stores the rule set culture's name as plain text, for example en-US.
                        parentXMLNode.InnerText = ""
                        parentXMLNode.InnerText = m_DFMRuleSetCulture.Name
                    Case "PCBVendorName"
                        parentXMLNode.InnerText = ""
                        parentXMLNode.InnerText = VendorName
                    Case "DFMRuleSetName"
                        parentXMLNode.InnerText = ""
                        parentXMLNode.InnerText = RuleSetName
                    ' Each known child gets a value from the host. The inner and outer copper
                    ' thickness both take the single GetCopperWeight value. An unknown child name
                    ' only shows a message, and the loop goes on.
                    Case "GeneralPCBInfo"
                        Dim cstrChildNodeNames As New Collection(Of String)
                        cstrChildNodeNames = GetXMLParameterChildNodes(strNext)
                        For Each strChildNodeName In cstrChildNodeNames
                            Dim childXMLNode As Xml.XmlNode = XMLReportFile.GetXMLNode(xmlParametersDoc, String.Concat(strNext, ", ", strChildNodeName))
                            If Not childXMLNode Is xmlParametersDoc.DocumentElement Then
                                Select Case childXMLNode.Name
                                    Case "NumberOfBoardLayers"
                                        childXMLNode.InnerText = ""
                                        childXMLNode.InnerText = GetNumberOfBoardLayers().ToString
                                    Case "BoardWidth"
                                        childXMLNode.InnerText = ""
                                        childXMLNode.InnerText = GetBoardWidth()
                                    Case "BoardHeight"
                                        childXMLNode.InnerText = ""
                                        childXMLNode.InnerText = GetBoardHeight()
                                    Case "BoardArea"
                                        childXMLNode.InnerText = ""
                                        childXMLNode.InnerText = GetBoardArea()
                                    Case "SurfaceFinish"
                                        childXMLNode.InnerText = ""
                                        childXMLNode.InnerText = GetSurfaceFinish()
                                    Case "BoardThickness"
                                        childXMLNode.InnerText = ""
                                        childXMLNode.InnerText = GetBoardThickness()
                                    Case "CopperThicknessInner"
                                        childXMLNode.InnerText = ""
                                        childXMLNode.InnerText = GetCopperWeight()
                                    Case "CopperThicknessOuter"
                                        childXMLNode.InnerText = ""
                                        childXMLNode.InnerText = GetCopperWeight()
                                    Case "SilkScreenColorTop"
                                        childXMLNode.InnerText = ""
                                        childXMLNode.InnerText = GetSilkScreenColor("Top")
                                    Case "SilkScreenColorBottom"
                                        childXMLNode.InnerText = ""
                                        childXMLNode.InnerText = GetSilkScreenColor("Bottom")
                                    Case "SolderMaskTop"
                                        childXMLNode.InnerText = ""
                                        childXMLNode.InnerText = GetSolderMask("Top")
                                    Case "SolderMaskBottom"
                                        childXMLNode.InnerText = ""
                                        childXMLNode.InnerText = GetSolderMask("Bottom")
                                    Case Else
                                        MessageBox.Show("Additional cases need to be handled in LOST_Request_Quote; PopulateQuoteParametersXMLFile;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End Select
                            End If
                        Next

                    ' Each cost level drops its empty placeholder and copies the inner XML of
                    ' DFMRules, Minimum_Trace_Width, <level> from the vendor XML. A missing vendor
                    ' node shows an error and ends the whole fill at that point.
                    Case "MinimumTraceWidth"
                        Dim cstrChildNodeNames As New Collection(Of String)
                        cstrChildNodeNames = GetXMLParameterChildNodes(strNext)
                        For Each strChildNodeName In cstrChildNodeNames
                            Dim childXMLNode As Xml.XmlNode = XMLReportFile.GetXMLNode(xmlParametersDoc, String.Concat(strNext, ", ", strChildNodeName))
                            If Not childXMLNode Is xmlParametersDoc.DocumentElement Then
                                Dim xmlDFMRulesDoc As Xml.XmlNode
                                Select Case childXMLNode.Name
                                    Case "HighestCost"
                                        ' RemoveAll also removes attributes, so the node ends up
                                        ' holding only what the vendor XML supplies.
                                        If childXMLNode.HasChildNodes Then childXMLNode.RemoveAll()
                                        xmlDFMRulesDoc = XMLReportFile.GetXMLNode(xmlVendorDoc, String.Concat("DFMRules, Minimum_Trace_Width, ", childXMLNode.Name))
                                        If xmlDFMRulesDoc IsNot xmlVendorDoc.DocumentElement Then
                                            childXMLNode.InnerXml = xmlDFMRulesDoc.InnerXml
                                        Else
                                            MessageBox.Show("Could not retrieve the xml_MTWRequirement_HC node." & vbCrLf & vbCrLf _
                                            & "This is a fatal error.  Please contact TeldeVan Technical Support.", "Node Not Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            Exit Sub
                                        End If
                                    Case "MediumCost"
                                        If childXMLNode.HasChildNodes Then childXMLNode.RemoveAll()
                                        xmlDFMRulesDoc = XMLReportFile.GetXMLNode(xmlVendorDoc, String.Concat("DFMRules, Minimum_Trace_Width, ", childXMLNode.Name))
                                        If xmlDFMRulesDoc IsNot xmlVendorDoc.DocumentElement Then
                                            childXMLNode.InnerXml = xmlDFMRulesDoc.InnerXml
                                        Else
                                            MessageBox.Show("Could not retrieve the xml_MTWRequirement_MC node." & vbCrLf & vbCrLf _
                                            & "This is a fatal error.  Please contact TeldeVan Technical Support.", "Node Not Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            Exit Sub
                                        End If
                                    Case "LowestCost"
                                        If childXMLNode.HasChildNodes Then childXMLNode.RemoveAll()
                                        xmlDFMRulesDoc = XMLReportFile.GetXMLNode(xmlVendorDoc, String.Concat("DFMRules, Minimum_Trace_Width, ", childXMLNode.Name))
                                        If xmlDFMRulesDoc IsNot xmlVendorDoc.DocumentElement Then
                                            childXMLNode.InnerXml = xmlDFMRulesDoc.InnerXml
                                        Else
                                            MessageBox.Show("Could not retrieve the xml_MTWRequirement_LC node." & vbCrLf & vbCrLf _
                                            & "This is a fatal error.  Please contact TeldeVan Technical Support.", "Node Not Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            Exit Sub
                                        End If
                                End Select
                            End If
                        Next
                    ' Uses the same scheme as MinimumTraceWidth, but reads DFMRules,
                    ' Minimum_Spacing, <level>.
                    Case "MinimumSpacing"
                        Dim cstrChildNodeNames As New Collection(Of String)
                        cstrChildNodeNames = GetXMLParameterChildNodes(strNext)
                        For Each strChildNodeName In cstrChildNodeNames
                            Dim childXMLNode As Xml.XmlNode = XMLReportFile.GetXMLNode(xmlParametersDoc, String.Concat(strNext, ", ", strChildNodeName))
                            If Not childXMLNode Is xmlParametersDoc.DocumentElement Then
                                Dim DFMRulesXMLNode As Xml.XmlNode
                                Select Case childXMLNode.Name
                                    Case "HighestCost"
                                        If childXMLNode.HasChildNodes Then childXMLNode.RemoveAll()
                                        DFMRulesXMLNode = XMLReportFile.GetXMLNode(xmlVendorDoc, String.Concat("DFMRules, Minimum_Spacing, ", childXMLNode.Name))
                                        If DFMRulesXMLNode IsNot xmlVendorDoc.DocumentElement Then
                                            childXMLNode.InnerXml = DFMRulesXMLNode.InnerXml
                                        Else
                                            MessageBox.Show("Could not retrieve the xml_MSRequirement_HC node." & vbCrLf & vbCrLf _
                                            & "This is a fatal error.  Please contact TeldeVan Technical Support.", "Node Not Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            Exit Sub
                                        End If
                                    Case "MediumCost"
                                        If childXMLNode.HasChildNodes Then childXMLNode.RemoveAll()
                                        DFMRulesXMLNode = XMLReportFile.GetXMLNode(xmlVendorDoc, String.Concat("DFMRules, Minimum_Spacing, ", childXMLNode.Name))
                                        If DFMRulesXMLNode IsNot xmlVendorDoc.DocumentElement Then
                                            childXMLNode.InnerXml = DFMRulesXMLNode.InnerXml
                                        Else
                                            MessageBox.Show("Could not retrieve the xml_MSRequirement_MC node." & vbCrLf & vbCrLf _
                                            & "This is a fatal error.  Please contact TeldeVan Technical Support.", "Node Not Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            Exit Sub
                                        End If
                                    Case "LowestCost"
                                        If childXMLNode.HasChildNodes Then childXMLNode.RemoveAll()
                                        DFMRulesXMLNode = XMLReportFile.GetXMLNode(xmlVendorDoc, String.Concat("DFMRules, Minimum_Spacing, ", childXMLNode.Name))
                                        If DFMRulesXMLNode IsNot xmlVendorDoc.DocumentElement Then
                                            childXMLNode.InnerXml = DFMRulesXMLNode.InnerXml
                                        Else
                                            MessageBox.Show("Could not retrieve the xml_MSRequirement_LC node." & vbCrLf & vbCrLf _
                                            & "This is a fatal error.  Please contact TeldeVan Technical Support.", "Node Not Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            Exit Sub
                                        End If
                                End Select
                            End If
                        Next
                    ' Drops the ToolList, SmallestDrillSize and TotalHoleCount placeholders and
                    ' takes the whole content from DFMRules, Only_Preset_Sizes, PlatedDrills. If
                    ' that vendor node is missing, the section is left empty and the fill
                    ' continues.
                    Case "PlatedDrills"
                        Dim parametersNode As Xml.XmlNode = XMLReportFile.GetXMLNode(xmlParametersDoc, strNext)
                        If Not parametersNode Is xmlParametersDoc.DocumentElement Then
                            If parametersNode.HasChildNodes Then parametersNode.RemoveAll()

                            Dim xmlOnlyPresetSizesParameters_PlatedDrills As Xml.XmlNode
                            xmlOnlyPresetSizesParameters_PlatedDrills = XMLReportFile.GetXMLNode(xmlVendorDoc, "DFMRules, Only_Preset_Sizes, PlatedDrills")
                            If Not xmlOnlyPresetSizesParameters_PlatedDrills Is xmlVendorDoc.DocumentElement Then
                                parametersNode.InnerXml = xmlOnlyPresetSizesParameters_PlatedDrills.InnerXml
                            End If
                        End If
                    ' Works the same way as PlatedDrills, using the NonPlatedDrills vendor node.
                    Case "NonPlatedDrills"
                        Dim parametersNode As Xml.XmlNode = XMLReportFile.GetXMLNode(xmlParametersDoc, strNext)
                        If Not parametersNode Is xmlParametersDoc.DocumentElement Then
                            If parametersNode.HasChildNodes Then parametersNode.RemoveAll()

                            Dim xmlOnlyPresetSizesParameters_NonPlatedDrills As Xml.XmlNode
                            xmlOnlyPresetSizesParameters_NonPlatedDrills = XMLReportFile.GetXMLNode(xmlVendorDoc, "DFMRules, Only_Preset_Sizes, NonPlatedDrills")
                            If Not xmlOnlyPresetSizesParameters_NonPlatedDrills Is xmlVendorDoc.DocumentElement Then
                                parametersNode.InnerXml = xmlOnlyPresetSizesParameters_NonPlatedDrills.InnerXml
                            End If
                        End If
                    ' The three rout sections work the same way, each taking its content from the
                    ' matching node under DFMRules, Format_Rout_Data.
                    Case "BoardOutlineRouts"
                        Dim parametersNode As Xml.XmlNode = XMLReportFile.GetXMLNode(xmlParametersDoc, strNext)
                        If Not parametersNode Is xmlParametersDoc.DocumentElement Then
                            If parametersNode.HasChildNodes Then parametersNode.RemoveAll()

                            Dim formatRoutDataParameters_BoardOutlineRouts As Xml.XmlNode
                            formatRoutDataParameters_BoardOutlineRouts = XMLReportFile.GetXMLNode(xmlVendorDoc, "DFMRules, Format_Rout_Data, BoardOutlineRouts")
                            If Not formatRoutDataParameters_BoardOutlineRouts Is xmlVendorDoc.DocumentElement Then
                                parametersNode.InnerXml = formatRoutDataParameters_BoardOutlineRouts.InnerXml
                            End If
                        End If
                    Case "NonPlatedInternalRouts"
                        Dim parametersNode As Xml.XmlNode = XMLReportFile.GetXMLNode(xmlParametersDoc, strNext)
                        If Not parametersNode Is xmlParametersDoc.DocumentElement Then
                            If parametersNode.HasChildNodes Then parametersNode.RemoveAll()

                            Dim formatRoutDataParameters_NonPlatedInternalRouts As Xml.XmlNode
                            formatRoutDataParameters_NonPlatedInternalRouts = XMLReportFile.GetXMLNode(xmlVendorDoc, "DFMRules, Format_Rout_Data, NonPlatedInternalRouts")
                            If Not formatRoutDataParameters_NonPlatedInternalRouts Is xmlVendorDoc.DocumentElement Then
                                parametersNode.InnerXml = formatRoutDataParameters_NonPlatedInternalRouts.InnerXml
                            End If
                        End If
                    Case "PlatedInternalRouts"
                        Dim parametersNode As Xml.XmlNode = XMLReportFile.GetXMLNode(xmlParametersDoc, strNext)
                        If Not parametersNode Is xmlParametersDoc.DocumentElement Then
                            If parametersNode.HasChildNodes Then parametersNode.RemoveAll()

                            Dim formatRoutDataParameters_PlatedInternalRouts As Xml.XmlNode
                            formatRoutDataParameters_PlatedInternalRouts = XMLReportFile.GetXMLNode(xmlVendorDoc, "DFMRules, Format_Rout_Data, PlatedInternalRouts")
                            If Not formatRoutDataParameters_PlatedInternalRouts Is xmlVendorDoc.DocumentElement Then
                                parametersNode.InnerXml = formatRoutDataParameters_PlatedInternalRouts.InnerXml
                            End If
                        End If
                    ' Both test point counts are written as 0.
                    Case "ElectricalTestPoints"
                        Dim cstrChildNodeNames As New Collection(Of String)
                        cstrChildNodeNames = GetXMLParameterChildNodes(strNext)
                        For Each strChildNodeName In cstrChildNodeNames
                            Dim childXMLNode As Xml.XmlNode = XMLReportFile.GetXMLNode(xmlParametersDoc, String.Concat(strNext, ", ", strChildNodeName))
                            If Not childXMLNode Is xmlParametersDoc.DocumentElement Then
                                Select Case childXMLNode.Name
                                    Case "TopCopperQty"
                                        childXMLNode.InnerText = "0"
                                    Case "BottomCopperQty"
                                        childXMLNode.InnerText = "0"
                                End Select
                            End If
                        Next
                End Select
            End If
            ' The file is rewritten after every section. An early Exit Sub therefore still leaves
            ' the sections done so far on disk.
            Try
                Dim xmlTextWriter As New Xml.XmlTextWriter(String.Concat(TempDirectory, "\XMLParameters.xml"), System.Text.Encoding.UTF8)
                xmlParametersDoc.WriteTo(xmlTextWriter)
                xmlTextWriter.Close()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Returns the fixed child element names of a section, in order. The same list is used to build
    ''' the skeleton and to look up children during the fill. The three leaf sections return an
    ''' empty list; an unknown name shows a message and also returns an empty list.
    ''' </summary>
    Private Function GetXMLParameterChildNodes(ByVal strParentNodeName As String) As Collection(Of String)
        Dim cstrChildNodeNames As New Collection(Of String)
        Select Case strParentNodeName
            Case "CultureInfo"

            Case "PCBVendorName"

            Case "DFMRuleSetName"

            Case "GeneralPCBInfo"
                cstrChildNodeNames.Add("NumberOfBoardLayers")
                cstrChildNodeNames.Add("BoardWidth")
                cstrChildNodeNames.Add("BoardHeight")
                cstrChildNodeNames.Add("BoardArea")
                cstrChildNodeNames.Add("SurfaceFinish")
                cstrChildNodeNames.Add("BoardThickness")
                cstrChildNodeNames.Add("CopperThicknessInner")
                cstrChildNodeNames.Add("CopperThicknessOuter")
                cstrChildNodeNames.Add("SilkScreenColorTop")
                cstrChildNodeNames.Add("SilkScreenColorBottom")
                cstrChildNodeNames.Add("SolderMaskTop")
                cstrChildNodeNames.Add("SolderMaskBottom")
            Case "MinimumTraceWidth"
                cstrChildNodeNames.Add("HighestCost")
                cstrChildNodeNames.Add("MediumCost")
                cstrChildNodeNames.Add("LowestCost")
            Case "MinimumSpacing"
                cstrChildNodeNames.Add("HighestCost")
                cstrChildNodeNames.Add("MediumCost")
                cstrChildNodeNames.Add("LowestCost")
            Case "PlatedDrills"
                cstrChildNodeNames.Add("ToolList")
                cstrChildNodeNames.Add("SmallestDrillSize")
                cstrChildNodeNames.Add("TotalHoleCount")
            Case "NonPlatedDrills"
                cstrChildNodeNames.Add("ToolList")
                cstrChildNodeNames.Add("SmallestDrillSize")
                cstrChildNodeNames.Add("TotalHoleCount")
            Case "BoardOutlineRouts"
                cstrChildNodeNames.Add("ToolList")
                cstrChildNodeNames.Add("SmallestRoutSize")
                cstrChildNodeNames.Add("TotalNumberOfPaths")
                cstrChildNodeNames.Add("TotalPathLength")
            Case "NonPlatedInternalRouts"
                cstrChildNodeNames.Add("ToolList")
                cstrChildNodeNames.Add("SmallestRoutSize")
                cstrChildNodeNames.Add("TotalNumberOfPaths")
                cstrChildNodeNames.Add("TotalPathLength")
            Case "PlatedInternalRouts"
                cstrChildNodeNames.Add("ToolList")
                cstrChildNodeNames.Add("SmallestRoutSize")
                cstrChildNodeNames.Add("TotalNumberOfPaths")
                cstrChildNodeNames.Add("TotalPathLength")
            Case "ElectricalTestPoints"
                cstrChildNodeNames.Add("TopCopperQty")
                cstrChildNodeNames.Add("BottomCopperQty")
            Case Else
                MessageBox.Show("Additional cases need to be handled in LOST_Request_Quote; GetQuoteParameterChildNodes;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
        Return cstrChildNodeNames
    End Function

    ''' <summary>
    ''' Opens the parameters file in a modal viewer only if the file exists; a missing file does
    ''' nothing. The handler is attached just for the dialog's lifetime, so a report directory
    ''' chosen in the viewer is passed on to the host.
    ''' </summary>
    Private Sub ViewXMLParametersFile()
        If System.IO.File.Exists(String.Concat(TempDirectory, "\XMLParameters.xml")) Then
            Try
                Dim XMLPrinterAndViewer As New XMLViewerAndPrinter
                AddHandler XMLPrinterAndViewer.SetXMLViewerAndPrinterProperty_Event, AddressOf SetXMLPrinterAndViewerProperty_EventRaised_From_XMLViewerAndPrinter
                XMLPrinterAndViewer.ReportDirectory = ReportDirectory
                XMLPrinterAndViewer.XMLParametersFileName = String.Concat(TempDirectory, "\XMLParameters.xml")
                XMLPrinterAndViewer.ShowDialog()
                RemoveHandler XMLPrinterAndViewer.SetXMLViewerAndPrinterProperty_Event, AddressOf SetXMLPrinterAndViewerProperty_EventRaised_From_XMLViewerAndPrinter
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Renders the layer bitmaps first, then opens the modal report viewer with them, the vendor
    ''' XML, the culture and the report style. While ShowDialog runs, the viewer can raise property
    ''' requests, including one that renders another image through this control.
    ''' </summary>
    Private Sub ViewDFMReportFile()
        Dim cstrBitmapFileNames As New Collection(Of String)
        ' Must run before the viewer opens, because the viewer is given this list of bitmap paths.
        ' The list is empty when sketches are set to None.
        cstrBitmapFileNames = GetBitmapFileNames()

        ' Pairs with the MinimizeEZPCBQuote commands sent while the bitmaps were being made.
        WF_DFMResults("", "RestoreEZPCBQuote")

        Dim DFMReportViewerAndPrinter As New DFMReportViewerAndPrinter
        DFMReportViewerAndPrinter.TempDirectory = TempDirectory
        DFMReportViewerAndPrinter.DataSource = "CMST_GenerateReports"
        DFMReportViewerAndPrinter.PrintedReportStyle = PrintedReportStyle
        DFMReportViewerAndPrinter.DFMRuleSetCultureName = DFMRuleSetCultureName
        DFMReportViewerAndPrinter.XMLString = m_XMLString
        DFMReportViewerAndPrinter.BitmapFileNames = cstrBitmapFileNames
        AddHandler DFMReportViewerAndPrinter.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_DFMReportViewerAndPrinter
        DFMReportViewerAndPrinter.ShowDialog()
        RemoveHandler DFMReportViewerAndPrinter.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_DFMReportViewerAndPrinter
        DFMReportViewerAndPrinter.Dispose()

        WF_DFMResults("Yes", "")
    End Sub

    ''' <summary>
    ''' Renders one bitmap per selected layer into TempDirectory\Bitmap Files and returns the paths
    ''' in layer order. It frames the board outline plus a margin and zooms to that frame. Then, for
    ''' each layer, it shows only that layer and asks for a bitmap file.
    ''' </summary>
    Private Function GetBitmapFileNames() As Collection(Of String)
        ' With None selected no bitmap is made, and the host and the folder are left untouched.
        If GraphicSketchLayerNumbers = "None" Then Return New Collection(Of String)
        Dim strBitmapFileDirectory As String = String.Concat(TempDirectory, "\Bitmap Files")
        ' A missing folder is created, and an existing one is emptied of earlier bitmaps so that
        ' only this run's files remain. A failure to create the folder is only reported.
        If Not System.IO.Directory.Exists(strBitmapFileDirectory) Then
            Try
                System.IO.Directory.CreateDirectory(strBitmapFileDirectory)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        Else
            Dim BmpFilesDir As New System.IO.DirectoryInfo(strBitmapFileDirectory)
            For Each BmpFile As System.IO.FileInfo In BmpFilesDir.GetFiles
                BmpFile.Delete()
            Next
        End If

        Dim cstrBitmapFileNames As New Collection(Of String)

        Dim BoardOutlineCoordinatesOfLowerLeft As String = ""
        Dim BoardOutlineCoordinatesOfUpperLeft As String = ""
        Dim BoardOutlineCoordinatesOfUpperRight As String = ""
        Dim BoardOutlineCoordinatesOfLowerRight As String = ""
        Dim XOfLowerLeft As Double = 0.0
        Dim YOfLowerLeft As Double = 0.0
        Dim XOfUpperRight As Double = 0.0
        Dim YOfUpperRight As Double = 0.0
        Dim strBitmapLayerNumbers As String = GetBitmapLayerNumbers()
        Dim strLayerNumber As String = ""
        Dim bits As String() = strBitmapLayerNumbers.Split(","c)
        ' The frame comes from the board outline layer alone, so every layer sketch shares the
        ' same extent.
        Dim strBoardOutlineLayerNumber As String = GetLayerNumberOf("BoardOutline", cstrLayerNames)
        ' The code reads cstrDFMResults right after this call, so the results must already have
        ' arrived through ProcessDFMResults.
        WF_DFMResults("No", String.Concat("GetDimensions, ", strBoardOutlineLayerNumber, ", All, Full, False"))
        ' Fields 1 to 4 of each line are parsed with ciUS as lower-left X, lower-left Y,
        ' upper-right X and upper-right Y, in that order; field 0 is skipped. If several lines
        ' come back, the last one wins. If the list is empty, all four values stay 0.
        For Each strNext In cstrDFMResults
            Dim bits2 As String() = strNext.Split(","c)
            ' A line with fewer than five comma-separated fields makes these index reads throw,
            ' outside the Try.
            BoardOutlineCoordinatesOfLowerLeft = bits2(1).Trim
            BoardOutlineCoordinatesOfUpperLeft = bits2(2).Trim
            BoardOutlineCoordinatesOfUpperRight = bits2(3).Trim
            BoardOutlineCoordinatesOfLowerRight = bits2(4).Trim
            Try
                XOfLowerLeft = c2dbl(BoardOutlineCoordinatesOfLowerLeft, ciUS)
                YOfLowerLeft = c2dbl(BoardOutlineCoordinatesOfUpperLeft, ciUS)
                XOfUpperRight = c2dbl(BoardOutlineCoordinatesOfUpperRight, ciUS)
                YOfUpperRight = c2dbl(BoardOutlineCoordinatesOfLowerRight, ciUS)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        Next

        ' The margin and resolution follow the unit from GetUnits: 0.05 at 300 for inch, 50 at 300
        ' for mil, and 0.05 passed through ConvertNumber from in at 118 for cm and mm. An unlisted
        ' unit leaves a zero margin and an empty DPI text.
        WF_DFMResults("No", "GetUnits")
        Dim Delta As Double = 0.0
        Dim strDPI As String = ""
        Select Case strVMEZUnits
            Case "inch"
                Delta = 0.05
                strDPI = "300"
            Case "mil"
                Delta = 50.0
                strDPI = "300"
            Case "cm"
                Delta = ConvertNumber(0.05, "in", "cm")
                strDPI = "118"
            Case "mm"
                Delta = ConvertNumber(0.05, "in", "mm")
                strDPI = "118"
        End Select

        ' Widens the frame by Delta on every side. For example, in inches a board from (0, 0) to
        ' (2, 1.5) becomes (-0.05, -0.05) to (2.05, 1.55). The pattern below, which keeps three to
        ' six decimals, formats these as -0.050, -0.050, 2.050 and 1.550.
        XOfLowerLeft = XOfLowerLeft - Delta
        YOfLowerLeft = YOfLowerLeft - Delta
        XOfUpperRight = XOfUpperRight + Delta
        YOfUpperRight = YOfUpperRight + Delta
        ' The four string variables are reused to hold the widened values in SetFrame order: left
        ' X, bottom Y, right X, top Y.
        BoardOutlineCoordinatesOfLowerLeft = XOfLowerLeft.ToString("#####0.000###", ciUS)
        BoardOutlineCoordinatesOfUpperLeft = YOfLowerLeft.ToString("#####0.000###", ciUS)
        BoardOutlineCoordinatesOfUpperRight = XOfUpperRight.ToString("#####0.000###", ciUS)
        BoardOutlineCoordinatesOfLowerRight = YOfUpperRight.ToString("#####0.000###", ciUS)

        ' Only the outline is shown while the frame is set and zoomed.
        WF_DFMResults("No", String.Concat("SetLayerVisibility, Only, ", strBoardOutlineLayerNumber))

        WF_DFMResults("No", String.Concat("SetFrame, ", BoardOutlineCoordinatesOfLowerLeft, ", ", BoardOutlineCoordinatesOfUpperLeft, ", ", BoardOutlineCoordinatesOfUpperRight, ", ", BoardOutlineCoordinatesOfLowerRight))

        WF_DFMResults("No", "ZoomIn, Frame")

        ' Layer numbers come from the comma list built by GetBitmapLayerNumbers; for example, '1,
        ' 2' gives two passes, one for layer 1 and one for layer 2.
        For Each strLayerNumber In bits
            strLayerNumber = strLayerNumber.Trim

            WF_DFMResults("No", String.Concat("SetLayerVisibility, Only, ", strLayerNumber))

            ' The bitmap is named after the layer, so a layer named TopCopper gives Bitmap
            ' Files\TopCopper.bmp. The path is added to the list before the bitmap is requested,
            ' so it is listed even if creation fails.
            Dim strBitmapFileName As String = GetLayerNameOf(strLayerNumber, cstrLayerNames)
            strBitmapFileName = String.Concat(strBitmapFileDirectory, "\", strBitmapFileName, ".bmp")
            cstrBitmapFileNames.Add(strBitmapFileName)

            WF_DFMResults("No", "MinimizeEZPCBQuote")

            ' Screen Colors sends False as the second field, and the two monochrome styles send
            ' True. The style text itself is passed along as well.
            Select Case GraphicSketchParameters
                Case "Screen Colors"
                    WF_DFMResults("", String.Concat("CreateBitmapFile, False, ", GraphicSketchParameters, ", ", strDPI, ", ", strBitmapFileName))
                Case Else
                    WF_DFMResults("", String.Concat("CreateBitmapFile, True, ", GraphicSketchParameters, ", ", strDPI, ", ", strBitmapFileName))
            End Select

        Next

        Return cstrBitmapFileNames

    End Function

    ''' <summary>
    ''' Turns the layer choice into a list of layer numbers separated by a comma and a space. For
    ''' All, field 1 of each cstrLayerNames line is read as a name and mapped back to its number, so
    ''' layers 1, 2 and 5 give '1, 2, 5'. Top Only and Top and Bottom Only look up TopCopper and
    ''' BottomCopper. None gives an empty string, and so does any unknown choice, along with a
    ''' message.
    ''' </summary>
    Private Function GetBitmapLayerNumbers() As String
        Dim strLayerNumbers As String = ""
        Dim strSingleLayerNumber As String = ""
        Select Case GraphicSketchLayerNumbers
            Case "All"

                Dim strLayerNameAndLayerTypeInDFM = "", strLayerNameInDFM = ""
                For Each str As String In cstrLayerNames
                    Dim arr As String() = str.Split(","c)
                    strLayerNameInDFM = arr(1).Trim
                    strSingleLayerNumber = GetLayerNumberOf(strLayerNameInDFM, cstrLayerNames)
                    If strLayerNumbers = "" Then
                        strLayerNumbers = strSingleLayerNumber
                    Else
                        strLayerNumbers = String.Concat(strLayerNumbers, ", ", strSingleLayerNumber)
                    End If
                Next
            Case "None"

            Case "Top Only"
                strLayerNumbers = GetLayerNumberOf("TopCopper", cstrLayerNames)
            Case "Top and Bottom Only"
                strLayerNumbers = String.Concat(GetLayerNumberOf("TopCopper", cstrLayerNames), ", ")
                strLayerNumbers = String.Concat(strLayerNumbers, GetLayerNumberOf("BottomCopper", cstrLayerNames))

            Case Else
                MessageBox.Show("Additional cases need to be handled in PCCM_Generate_Reports; GetBitmapFileNames", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
        Return strLayerNumbers
    End Function

    ''' <summary>
    ''' Public, and also called from the report viewer's property event. It refreshes layer names
    ''' and units, shows only the board outline and top copper, and frames them with
    ''' SetFrameFromData, 0.0. It then renders a Black On White bitmap at the unit's DPI. The result
    ''' is Nothing if the file never appears or reading it fails.
    ''' </summary>
    Public Function GetTopCopperAndBoardOutlineImage() As System.Drawing.Image
        ' The lookups are repeated on each call because this can run while the report viewer is
        ' open, not only after setup.
        WF_DFMResults("", "GetF10LayerNames")
        WF_DFMResults("", "GetUnits")

        Dim strDPI As String = ""
        Select Case strVMEZUnits
            Case "inch"
                strDPI = "300"
            Case "mil"
                strDPI = "300"
            Case "cm"
                strDPI = "118"
            Case "mm"
                strDPI = "118"
        End Select

        Dim imgTopCopperAndBoardOutline As System.Drawing.Image = Nothing
        Dim strLayerNumbers As String = ""

        strLayerNumbers = GetLayerNumberOf("BoardOutline", cstrLayerNames)
        ' Both layer numbers go into one SetLayerVisibility list, for example '7, 1', so the image
        ' shows the outline and the top copper together.
        strLayerNumbers = String.Concat(strLayerNumbers, ", ", GetLayerNumberOf("TopCopper", cstrLayerNames))

        WF_DFMResults("", String.Concat("SetLayerVisibility, Only, ", strLayerNumbers))

        WF_DFMResults("", "SetFrameFromData, 0.0")

        WF_DFMResults("", "ZoomIn, Frame")

        Dim strBitmapFileName As String = String.Concat(TempDirectory, "\TopCopperAndBoardOutline.bmp")

        WF_DFMResults("", "MinimizeEZPCBQuote")

        WF_DFMResults("", String.Concat("CreateBitmapFile, True, Black On White, ", strDPI, ", ", strBitmapFileName))

        If System.IO.File.Exists(strBitmapFileName) = True Then
            Try
                ' Copying into a new Bitmap detaches the image from the stream. The stream can
                ' then close and the temporary file can be deleted while the returned image stays
                ' usable.
                Dim fs As New System.IO.FileStream(strBitmapFileName, System.IO.FileMode.Open)
                Using imgFromFile As System.Drawing.Image = System.Drawing.Image.FromStream(fs)
                    imgTopCopperAndBoardOutline = New System.Drawing.Bitmap(imgFromFile)
                End Using
                fs.Close()
                System.IO.File.Delete(strBitmapFileName)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        Else
        End If
        ' Sent whether or not the bitmap was made, and pairs with the MinimizeEZPCBQuote command
        ' above.
        WF_DFMResults("", "RestoreEZPCBQuote")
        Return imgTopCopperAndBoardOutline
    End Function

    ''' <summary>
    ''' Only ReportDirectory is forwarded to the host; any other property name shows a message.
    ''' </summary>
    Private Sub SetXMLPrinterAndViewerProperty_EventRaised_From_XMLViewerAndPrinter(ByVal sender As Object, ByVal e As XMLViewerAndPrinter.SetXMLViewerAndPrinterProperty_EventArgs)
        Dim strPropertyToSet As String = e.PropertyToSet
        Dim strPropertyValue As String = e.PropertyValue

        Select Case strPropertyToSet
            Case "ReportDirectory"
                SetEZPCBQuoteProperty("ReportDirectory", strPropertyValue)
            Case Else
                MessageBox.Show("Additional cases need to be handled in frmMain; SetDirectToFloorProperty_EventRaised_From_LoginForm_StageOne;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub

    Private Sub SetEZPCBQuoteProperty_EventRaised_From_DFMReportViewerAndPrinter(ByVal sender As Object, ByVal e As DFMReportViewerAndPrinter.SetEZPCBQuoteProperty_EventArgs)
        Dim strPropertyToSet As String = e.PropertyToSet
        Dim strPropertyValue As String = e.PropertyValue

        Select Case strPropertyToSet
            Case "GetTopCopperAndBoardOutlineBitmap"
                ' The sender is the viewer that made the request. The image is rendered now and
                ' handed straight back to that viewer.
                Dim DFMReportViewerAndPrinter As DFMReportViewerAndPrinter = sender
                Dim imgTopCopperAndBoardOutline As System.Drawing.Image = GetTopCopperAndBoardOutlineImage()
                DFMReportViewerAndPrinter.TopCopperAndBoardOutlineImage = imgTopCopperAndBoardOutline
            Case "PrintedReportStyle"
                ' Also kept locally, so the next viewer that ViewDFMReportFile opens starts with
                ' the style chosen here.
                PrintedReportStyle = strPropertyValue
                SetEZPCBQuoteProperty("PrintedReportStyle", PrintedReportStyle)
            Case "SaveDFMReportFile"
                ' Passed to the host unchanged.
                SetEZPCBQuoteProperty("SaveDFMReportFile", strPropertyValue)
            Case Else
                MessageBox.Show("Additional cases need to be handled in GenerateReports; SetEZPCBQuoteProperty_EventRaised_From_AnalyzeMyDesign;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub

End Class
