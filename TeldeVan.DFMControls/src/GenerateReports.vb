' Builds a quote-parameters XML file and layer bitmap sketches from a rules XML document, then
' opens viewer forms on them. On Load it writes an empty QuoteParameters skeleton to the temp
' folder, asks the parent for the rules XML through SetEZPCBQuoteProperty, fills the skeleton from
' that XML and reads the drill and rout flags. Every command to the host goes out through
' WF_DFMResults as a comma-separated string. Answers come back through the public
' ProcessDFMResults, which stores layer names, dimensions and units in shared fields that the
' caller reads right after raising the command. Events from the viewer forms are relayed upward as
' SetEZPCBQuoteProperty_Event.
#Region "Imports Statements"
Imports System.Xml
Imports System.IO
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Text
Imports System.Globalization
Imports System.Drawing.Image
Imports System.Drawing.Imaging
Imports System.Xml.Serialization
#End Region
''' <summary>
''' The form's state is a pipeline. Load must run before ViewDFMReportFile or GetBitmapFileNames,
''' because it fills Doc, cstrLayerNames and the four drill and rout flags that they read. The
''' public image methods request layer names and units again themselves, so for those values they do
''' not depend on Load, though they still read TempDirectory.
''' </summary>
Public Class GenerateReports

#Region "Initialize Variables"
#Region "Initialize Class Level Variables"
    ''' <summary>
    ''' Set True only as the last step of Load, so the CheckedChanged events caused when Load
    ''' presets the radio buttons are ignored and send nothing back to the parent.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' Layer entries returned for GetF10LayerNames, replaced as a whole on each such request and
    ''' never merged. GetBitmapLayerNumbers reads field 1 of each comma-split entry as the layer
    ''' name.
    ''' </summary>
    Private cstrLayerNames As New Collection(Of String)
    ''' <summary>
    ''' Scratch results of the latest GetDimensions or GetUnits request; each new request replaces
    ''' the contents, so callers must read it immediately after raising the command.
    ''' </summary>
    Private cstrDFMResults As New Collection(Of String)
    ''' <summary>
    ''' Rules XML obtained from the parent in Load; GetDrillRoutSpecs, PopulateXMLParametersFile,
    ''' GetChildNodeInnerText and the rule-node lookups all query this document.
    ''' </summary>
    Private Doc As XmlDocument = Nothing
    Private UC As New DFMUserControl
    ''' <summary>
    ''' Fixed en-US culture, so frame coordinates are formatted with a period as decimal separator
    ''' whatever the user's regional settings; the command strings use commas between fields, so a
    ''' comma decimal would split one number into two fields.
    ''' </summary>
    Private ciUS As New CultureInfo("en-US")

    ''' <summary>
    ''' Unit name from the latest GetUnits request, first line trimmed. GetBitmapFileNames and the
    ''' image methods choose margin and resolution from it, and choose none for anything but inch,
    ''' mil, cm or mm.
    ''' </summary>
    Private strVMEZUnits As String = ""
    ''' <summary>
    ''' Drill and rout flags parsed in Load from the Select_Specs section. All four stay False
    ''' unless the XML holds exactly True, and they are handed unchanged to the report viewer.
    ''' </summary>
    Private blnContainsPlatedThroughHoles As Boolean = False
    Private blnContainsNonPlatedThroughHoles As Boolean = False
    Private blnContainsPlatedInternalRouts As Boolean = False
    Private blnContainsNonPlatedInternalRouts As Boolean = False

    ''' <summary>
    ''' Holds whatever the parent supplied during the latest GetXMLString request; both Load and
    ''' ViewExcelXMLParamtersFile overwrite it.
    ''' </summary>
    Private m_XMLString As String = ""
    Private m_strXMLFormName As String = ""
    Private m_ExcelParametersFileName As String = ""

    Private m_TempDirectory As String = ""
    Private m_DataDirectory As String = ""
    Private m_ReportDirectory As String = ""
    ''' <summary>
    ''' One of All, None, Top Only or Top and Bottom Only. Load maps it to a radio button and
    ''' GetBitmapLayerNumbers maps it to layer numbers, so the strings in all three Select Case
    ''' blocks must stay identical.
    ''' </summary>
    Private m_GraphicSketchLayerNumbers As String = ""
    ''' <summary>
    ''' One of Screen Colors, Black On White or White On Black; the text is also passed verbatim
    ''' inside the CreateBitmapFile command.
    ''' </summary>
    Private m_GraphicSketchParameters As String = ""
    Private m_DFMRuleSetCultureName As String = ""
    Private m_VendorName As String = ""
    Private m_RuleSetName As String = ""
    Private m_PrintedReportStyle As String = ""
#End Region
#Region "Properties For Passing Values"
    ''' <summary>
    ''' Form name sent with the GetXMLString request in Load and handed on to the report viewer.
    ''' </summary>
    Public Property XMZFormName() As String
        Get
            Return m_strXMLFormName
        End Get
        Set(ByVal value As String)
            m_strXMLFormName = value
        End Set
    End Property
    ''' <summary>
    ''' Path of the Excel parameters file; ViewExcelXMLParamtersFile derives a sibling .xml path
    ''' from it.
    ''' </summary>
    Public Property ExcelQuoteParametersFileName() As String
        Get
            Return m_ExcelParametersFileName
        End Get
        Set(ByVal value As String)
            m_ExcelParametersFileName = value
        End Set
    End Property
    ''' <summary>
    ''' Write-only so the parent can push the XML text during a GetXMLString request; no getter
    ''' exists, so the text is only read through m_XMLString.
    ''' </summary>
    Public WriteOnly Property XML_String() As String
        Set(ByVal value As String)
            m_XMLString = value
        End Set
    End Property
    ''' <summary>
    ''' Folder for XMLParameters.xml, the Bitmap Files folder and temporary image files; every path
    ''' is built by appending a backslash and a name to it.
    ''' </summary>
    Public Property TempDirectory() As String
        Get
            Return m_TempDirectory
        End Get
        Set(ByVal value As String)
            m_TempDirectory = value
        End Set
    End Property
    Public Property DataDirectory() As String
        Get
            Return m_DataDirectory
        End Get
        Set(ByVal value As String)
            m_DataDirectory = value
        End Set
    End Property
    ''' <summary>
    ''' Passed to each viewer form; a change made in a viewer goes to the parent, not back into this
    ''' property.
    ''' </summary>
    Public Property ReportDirectory() As String
        Get
            Return m_ReportDirectory
        End Get
        Set(ByVal value As String)
            m_ReportDirectory = value
        End Set
    End Property
    Public Property GraphicSketchLayerNumbers() As String
        Get
            Return m_GraphicSketchLayerNumbers
        End Get
        Set(ByVal value As String)
            m_GraphicSketchLayerNumbers = value
        End Set
    End Property
    Public Property GraphicSketchParameters() As String
        Get
            Return m_GraphicSketchParameters
        End Get
        Set(ByVal value As String)
            m_GraphicSketchParameters = value
        End Set
    End Property
    ''' <summary>
    ''' Written into the CultureInfo section of the parameters file and passed to the report viewer.
    ''' </summary>
    Public Property DFMRuleSetCultureName() As String
        Get
            Return m_DFMRuleSetCultureName
        End Get
        Set(ByVal value As String)
            m_DFMRuleSetCultureName = value
        End Set
    End Property
    Public Property VendorName() As String
        Get
            Return m_VendorName
        End Get
        Set(ByVal value As String)
            m_VendorName = value
        End Set
    End Property
    Public Property RuleSetName() As String
        Get
            Return m_RuleSetName
        End Get
        Set(ByVal value As String)
            m_RuleSetName = value
        End Set
    End Property
    Public Property PrintedReportStyle() As String
        Get
            Return m_PrintedReportStyle
        End Get
        Set(ByVal value As String)
            m_PrintedReportStyle = value
        End Set
    End Property
#End Region
#End Region

    ''' <summary>
    ''' Wired in code rather than with Handles clauses, and called from Load before the radio
    ''' buttons are preset; every click and change funnels into one of two dispatchers keyed on the
    ''' control's Name.
    ''' </summary>
    Private Sub AddEventHandlers()
        AddHandler btnXMLParametersFile_ViewQuoteParameters.Click, AddressOf btnButton_Click
        AddHandler btnXMLParametersFile_ViewExtendedParameters.Click, AddressOf btnButton_Click
        AddHandler btnDFMReportFile_View.Click, AddressOf btnButton_Click
        AddHandler btnExcelXMLParametersFile_View.Click, AddressOf btnButton_Click
        AddHandler btnExcelXMLParamtersFile_OpenInExcel.Click, AddressOf btnButton_Click

        AddHandler optIncludeGraphicSketches_All.CheckedChanged, AddressOf optRadioButton_CheckedChanged
        AddHandler optIncludeGraphicSketches_None.CheckedChanged, AddressOf optRadioButton_CheckedChanged
        AddHandler optIncludeGraphicSketches_TopOnly.CheckedChanged, AddressOf optRadioButton_CheckedChanged
        AddHandler optIncludeGraphicSketches_TopAndBottomOnly.CheckedChanged, AddressOf optRadioButton_CheckedChanged

        AddHandler optSketchParameters_ScreenColors.CheckedChanged, AddressOf optRadioButton_CheckedChanged
        AddHandler optSketchParameters_BlackOnWhite.CheckedChanged, AddressOf optRadioButton_CheckedChanged
        AddHandler optSketchParameters_WhiteOnBlack.CheckedChanged, AddressOf optRadioButton_CheckedChanged
    End Sub
    ''' <summary>
    ''' Dispatch is by the control's Name string, so renaming a button in the designer without
    ''' updating the matching Case leaves its click silently ignored by Case Else.
    ''' </summary>
    Private Sub btnButton_Click(ByVal sender As System.Object, ByVal ea As System.EventArgs)
        Dim btn As Button = CType(sender, Button)
        Select Case btn.Name
            Case Is = "btnXMLParametersFile_ViewQuoteParameters" : ViewXMLParametersFile()

            Case Is = "btnXMLParametersFile_ViewExtendedParameters" : ViewExtendedParametersFile()

            Case Is = "btnDFMReportFile_View" : ViewDFMReportFile()

            Case Is = "btnExcelXMLParametersFile_View" : ViewExcelXMLParamtersFile()

            Case Is = "btnExcelXMLParamtersFile_OpenInExcel" : ViewExcelSpreadsheet()

            Case Else
                'Nop
        End Select
    End Sub
    ''' <summary>
    ''' CheckedChanged fires for the button being cleared and for the one being set; only the newly
    ''' checked one acts here.
    ''' </summary>
    Private Sub optRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal ea As System.EventArgs)
        If Me.blnMeLoadedAlready = False Then Exit Sub

        Dim rb As RadioButton = CType(sender, RadioButton)
        If rb.Checked = True Then

            Select Case rb.Name
                'GraphicSketchLayerNumbers
                Case Is = "optIncludeGraphicSketches_All" : GraphicSketchLayerNumbers = "All"

                Case Is = "optIncludeGraphicSketches_None" : GraphicSketchLayerNumbers = "None"

                Case Is = "optIncludeGraphicSketches_TopOnly" : GraphicSketchLayerNumbers = "Top Only"

                Case Is = "optIncludeGraphicSketches_TopAndBottomOnly" : GraphicSketchLayerNumbers = "Top and Bottom Only"

                    'GraphicSketchParameters
                Case Is = "optSketchParameters_ScreenColors" : GraphicSketchParameters = "Screen Colors"

                Case Is = "optSketchParameters_BlackOnWhite" : GraphicSketchParameters = "Black On White"

                Case Is = "optSketchParameters_WhiteOnBlack" : GraphicSketchParameters = "White On Black"

            End Select
            ' Whichever group changed, both current settings are sent to the parent, so it always
            ' holds the pair as shown on screen.
            SetEZPCBQuoteProperty("GraphicsSketchLayerNumbers", GraphicSketchLayerNumbers)
            SetEZPCBQuoteProperty("GraphicSketchParameters", GraphicSketchParameters)
        End If
    End Sub
    ''' <summary>
    ''' Closing with Cancel undoes nothing already sent to the parent through SetEZPCBQuoteProperty.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Order matters: the skeleton file is written first, then the rules XML is fetched and parsed
    ''' into Doc, and only then is the skeleton filled, since PopulateXMLParametersFile reads Doc.
    ''' Layer names are requested once here so GetBitmapFileNames can later use cstrLayerNames
    ''' without asking again.
    ''' </summary>
    Private Sub GenerateReports_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        btnXMLParametersFile_ViewExtendedParameters.Enabled = False
        btnExcelXMLParamtersFile_OpenInExcel.Enabled = False
        btnExcelXMLParamtersFile_OpenInExcel.Visible = False
        AddEventHandlers()
        Dim cstrXMLParameterNames As New Collection(Of String)
        ' Returns the ten section names, which become the work list for PopulateXMLParametersFile.
        cstrXMLParameterNames = InitializeXMLParametersFile()
        ' The parent is expected to answer by setting XML_String while this event is raised. With
        ' no handler attached RaiseEvent does nothing, m_XMLString stays empty, and LoadXml below
        ' fails with only a message shown.
        SetEZPCBQuoteProperty("GetXMLString", XMZFormName)
        Doc = New XmlDocument
        ' With no resolver, LoadXml does not fetch external DTDs or entities referenced by the
        ' supplied text.
        Doc.XmlResolver = Nothing
        Try
            Doc.LoadXml(m_XMLString)
        Catch exception As Exception
            MessageBox.Show(exception.Message)
        End Try
        PopulateXMLParametersFile(cstrXMLParameterNames)
        ' Passed on before the first results are read back, because ProcessDFMResults reads them
        ' through the same object.
        UC.TempDirectory = TempDirectory
        ' The answer arrives through ProcessDFMResults, which replaces cstrLayerNames; the code
        ' after this assumes that has happened before the call returns.
        WF_DFMResults("No", "GetF10LayerNames") 'Get ArrayList of layer names. 
        Dim cstrDrillRoutSpecs As New Collection(Of String)
        cstrDrillRoutSpecs = GetDrillRoutSpecs()
        'ContainsPlatedThroughHoles = true;ContainsNonPlatedThroughHoles = false
        For Each strELement As String In cstrDrillRoutSpecs
            ' Each entry looks like "ContainsPlatedThroughHoles = True"; splitting on = and
            ' trimming yields the name and True. The lone "Error" entry from GetDrillRoutSpecs has
            ' no = and matches no name, so strArray(1) is never indexed for it.
            Dim strArray As String() = strELement.Split("="c)
            Dim strName As String = (strArray(0)).Trim
            Select Case strName
                Case Is = "ContainsPlatedThroughHoles"
                    Dim strValue As String = (strArray(1)).Trim
                    ' Any text other than exactly True or False leaves the flag at its previous
                    ' value, which is False at start.
                    Select Case strValue
                        Case Is = "True" : Me.blnContainsPlatedThroughHoles = True
                        Case Is = "False" : Me.blnContainsPlatedThroughHoles = False
                    End Select

                Case Is = "ContainsNonPlatedThroughHoles"
                    Dim strValue As String = (strArray(1)).Trim
                    Select Case strValue
                        Case Is = "True" : Me.blnContainsNonPlatedThroughHoles = True
                        Case Is = "False" : Me.blnContainsNonPlatedThroughHoles = False
                    End Select

                Case Is = "ContainsNonPlatedInternalRouts"
                    Dim strValue As String = (strArray(1)).Trim
                    Select Case strValue
                        Case Is = "True" : Me.blnContainsNonPlatedInternalRouts = True
                        Case Is = "False" : Me.blnContainsNonPlatedInternalRouts = False
                    End Select

                Case Is = "ContainsPlatedInternalRouts"
                    Dim strValue As String = (strArray(1)).Trim
                    Select Case strValue
                        Case Is = "True" : Me.blnContainsPlatedInternalRouts = True
                        Case Is = "False" : Me.blnContainsPlatedInternalRouts = False
                    End Select

            End Select

        Next
        ' Presetting these buttons raises CheckedChanged, which does nothing yet because
        ' blnMeLoadedAlready is still False; a value outside the listed strings checks no button.
        Select Case GraphicSketchLayerNumbers
            Case Is = "All" : optIncludeGraphicSketches_All.Checked = True
            Case Is = "None" : optIncludeGraphicSketches_None.Checked = True
            Case Is = "Top Only" : optIncludeGraphicSketches_TopOnly.Checked = True
            Case Is = "Top and Bottom Only" : optIncludeGraphicSketches_TopAndBottomOnly.Checked = True
        End Select
        Select Case GraphicSketchParameters
            Case Is = "Screen Colors" : optSketchParameters_ScreenColors.Checked = True
            Case Is = "Black On White" : optSketchParameters_BlackOnWhite.Checked = True
            Case Is = "White On Black" : optSketchParameters_WhiteOnBlack.Checked = True
        End Select
        ' Both parameter-file groups start hidden, and nothing in this class makes them visible
        ' again.
        grpExcelXMLParametersFile.Visible = False
        grpXMLParametersFile.Visible = False
        blnMeLoadedAlready = True
    End Sub

    ''' <summary>
    ''' Turns the children of DFMRules/Select_Specs into "Name = value" strings, which Load splits
    ''' again on the = sign.
    ''' </summary>
    Friend Function GetDrillRoutSpecs() As Collection(Of String)
        Dim cstrDrillRoutSpecs As New Collection(Of String)
        ' The path is a comma-separated list of element names; a returned node identical to the
        ' document element is treated as not found.
        Dim n As XmlNode = XMLReportFile.GetXMLNode(Doc, "DFMRules, Select_Specs")
        If Not n Is Doc.DocumentElement Then
            If n.HasChildNodes Then
                For Each xmlChildNode As XmlNode In n.ChildNodes
                    Select Case xmlChildNode.Name
                        Case Is = "SelectedSpec" 'Ignore
                        Case Is = "ContainsPlatedThroughHoles" : cstrDrillRoutSpecs.Add("ContainsPlatedThroughHoles = " & xmlChildNode.InnerText)
                        Case Is = "ContainsNonPlatedThroughHoles" : cstrDrillRoutSpecs.Add("ContainsNonPlatedThroughHoles = " & xmlChildNode.InnerText)
                        Case Is = "ContainsPlatedInternalRouts" : cstrDrillRoutSpecs.Add("ContainsPlatedInternalRouts = " & xmlChildNode.InnerText)
                        Case Is = "ContainsNonPlatedInternalRouts" : cstrDrillRoutSpecs.Add("ContainsNonPlatedInternalRouts = " & xmlChildNode.InnerText)
                        Case Else
                            ' Reported but not fatal; the unexpected element is left out of the
                            ' list and the loop goes on.
                            MessageBox.Show("Additional cases need to be handled in GenerateReports; GetDrillRoutSpecs;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    End Select
                Next
            Else
                ' A section with no children, or no section at all, yields a single "Error" entry
                ' instead of an empty list; Load ignores it because it holds no = sign.
                cstrDrillRoutSpecs.Add("Error") : Return cstrDrillRoutSpecs
            End If
        Else
            cstrDrillRoutSpecs.Add("Error") : Return cstrDrillRoutSpecs
        End If
        Return cstrDrillRoutSpecs
    End Function
    ''' <summary>
    ''' Builds an empty QuoteParameters document with ten sections in fixed order and child elements
    ''' for the sections GetXMLParameterChildNodes lists, all with empty text. It writes the
    ''' document to XMLParameters.xml in TempDirectory, replacing any earlier file.
    ''' </summary>
    Private Function InitializeXMLParametersFile() As Collection(Of String)
        Dim xmlQuoteParameters As New XmlDocument
        Dim xdclQuoteParameters As XmlDeclaration = xmlQuoteParameters.CreateXmlDeclaration("1.0", "UTF-8", "yes")
        ' Create the root node
        xmlQuoteParameters.AppendChild(xdclQuoteParameters)
        Dim xelnRootNode As XmlElement = xmlQuoteParameters.CreateElement("QuoteParameters")
        ' This list sets both the skeleton's section order and the work list returned to Load; a
        ' name added here needs a Case in GetXMLParameterChildNodes, or that method shows its
        ' alert.
        Dim cstrQuoteParameterStrings As New Collection(Of String)
        cstrQuoteParameterStrings.Add("CultureInfo")
        cstrQuoteParameterStrings.Add("PCBVendorName")
        cstrQuoteParameterStrings.Add("DFMRuleSetName")
        cstrQuoteParameterStrings.Add("GeneralPCBInfo")
        cstrQuoteParameterStrings.Add("MinimumTraceWidth")
        cstrQuoteParameterStrings.Add("MinimumSpacing")
        cstrQuoteParameterStrings.Add("PlatedDrills")
        cstrQuoteParameterStrings.Add("NonPlatedDrills")
        cstrQuoteParameterStrings.Add("RoutInformation")
        cstrQuoteParameterStrings.Add("ElectricalTestPoints")
        ' Each section gets one empty element per child name, in list order, and is attached to
        ' the root only after its children.
        For Each strElement As String In cstrQuoteParameterStrings
            Dim xmlParentNode As XmlElement = xmlQuoteParameters.CreateElement(strElement)
            xmlParentNode.InnerText = ""
            Dim cstrQuoteParameterChildNodeStrings As New Collection(Of String)
            cstrQuoteParameterChildNodeStrings = GetXMLParameterChildNodes(strElement)
            For Each strChildElement As String In cstrQuoteParameterChildNodeStrings
                Dim xmlChildNode As XmlElement = xmlQuoteParameters.CreateElement(strChildElement)
                xmlChildNode.InnerText = ""
                xmlParentNode.AppendChild(xmlChildNode)
            Next

            xelnRootNode.AppendChild(xmlParentNode)
        Next
        ' Add the root node to the document
        xmlQuoteParameters.AppendChild(xelnRootNode)
        ' Save the document 
        Try
            ' A write failure, such as a missing TempDirectory, is only reported; the section list
            ' is still returned to Load.
            Dim xmlWriter As New Xml.XmlTextWriter(TempDirectory & "\XMLParameters.xml", System.Text.Encoding.UTF8)
            xmlQuoteParameters.WriteTo(xmlWriter)
            xmlWriter.Close()
        Catch exception As Exception
            MessageBox.Show(exception.Message)
        End Try
        Return cstrQuoteParameterStrings
    End Function
    ''' <summary>
    ''' Reloads the skeleton from disk, fills each section from Doc and writes the file back to the
    ''' same path. Sections with no Case here, such as ElectricalTestPoints with its TopCopperQty
    ''' and BottomCopperQty children, keep their empty text.
    ''' </summary>
    Private Sub PopulateXMLParametersFile(ByVal cstrQuoteParameters As Collection(Of String))
        Dim xmlDoc As New XmlDocument
        ' Load the document 
        Try
            ' Only XmlException is caught here; a missing or unreadable file raises a different
            ' exception, which leaves this method and Load with it.
            xmlDoc.Load(TempDirectory & "\XMLParameters.xml")
        Catch xmlException As XmlException
            MessageBox.Show(xmlException.Message)
        End Try
        ' Sections are filled in the order returned by InitializeXMLParametersFile.
        For Each strQuoteParameter As String In cstrQuoteParameters
            Dim xmlNode As XmlNode = XMLReportFile.GetXMLNode(xmlDoc, strQuoteParameter)
            ' If any listed section is absent from the skeleton, a message is shown and the method
            ' returns before the save at the end, so none of the values filled so far reach the
            ' file.
            If Not xmlNode Is xmlDoc.DocumentElement Then
                Select Case strQuoteParameter
                    Case Is = "CultureInfo" : xmlNode.InnerText = "" : xmlNode.InnerText = Me.m_DFMRuleSetCultureName
                    Case Is = "PCBVendorName" : xmlNode.InnerText = "" : xmlNode.InnerText = Me.m_VendorName
                    Case Is = "DFMRuleSetName" : xmlNode.InnerText = "" : xmlNode.InnerText = Me.m_RuleSetName
                    Case Is = "GeneralPCBInfo"
                        Dim strSectionName As String = ""
                        Dim cstrParameterChildNodes As New Collection(Of String)
                        cstrParameterChildNodes = GetXMLParameterChildNodes(strQuoteParameter)
                        For Each strQuoteParameterChild As String In cstrParameterChildNodes
                            Dim xmlChildNode As XmlNode = XMLReportFile.GetXMLNode(xmlDoc, strQuoteParameter & ", " & strQuoteParameterChild)
                            If Not xmlChildNode Is xmlDoc.DocumentElement Then
                                Select Case xmlChildNode.Name
                                    ' These seven children are copied from elements of the same
                                    ' name under DFMRules/General_PCB_Info; an absent source
                                    ' element gives empty text.
                                    Case Is = "NumberOfBoardLayers", "SurfaceFinish", "BoardThickness", _
                                        "SilkScreenColorTop", "SilkScreenColorBottom", "SolderMaskTop", _
                                        "SolderMaskBottom"
                                        strSectionName = "General_PCB_Info"
                                        xmlChildNode.InnerText = "" : xmlChildNode.InnerText = Me.GetChildNodeInnerText(strSectionName, xmlChildNode.Name)

                                    Case Is = "CopperThicknessInner", "CopperThicknessOuter"
                                        strSectionName = "General_PCB_Info"
                                        ' Inner and outer copper thickness both receive the single
                                        ' CopperWeight value; pages that give the two apart write
                                        ' CopperWeight_Inner and CopperWeight_Outer instead.
                                        xmlChildNode.InnerText = "" : xmlChildNode.InnerText = Me.GetChildNodeInnerText(strSectionName, "CopperWeight")
                                        ' Substring(15) drops the 15 characters of
                                        ' CopperThickness, so CopperThicknessInner falls back to
                                        ' CopperWeight_Inner and CopperThicknessOuter to
                                        ' CopperWeight_Outer when CopperWeight is empty or absent.
                                        If xmlChildNode.InnerText = "" Then xmlChildNode.InnerText = Me.GetChildNodeInnerText(strSectionName, "CopperWeight_" & xmlChildNode.Name.Substring(15))

                                    Case Is = "BoardWidth"
                                        ' A Nothing result leaves BoardWidth empty. Only the Width
                                        ' element under the rule's DFMValues is copied; with
                                        ' several DFMValues children, the last one holding a Width
                                        ' wins.
                                        Dim xmlNodeBoardDimensions As XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Board Dimensions")
                                        If Not xmlNodeBoardDimensions Is Nothing Then
                                            If xmlNodeBoardDimensions.HasChildNodes Then
                                                For Each xmlNode_BoardDimensionsChild As XmlNode In xmlNodeBoardDimensions.ChildNodes
                                                    Select Case xmlNode_BoardDimensionsChild.Name
                                                        Case Is = "DFMValues"
                                                            If xmlNode_BoardDimensionsChild.HasChildNodes Then
                                                                For Each xmlNode_DFMValuesChild As XmlNode In xmlNode_BoardDimensionsChild.ChildNodes
                                                                    Select Case xmlNode_DFMValuesChild.Name
                                                                        Case Is = "Width"
                                                                            xmlChildNode.InnerText = "" : xmlChildNode.InnerText = xmlNode_DFMValuesChild.InnerText
                                                                    End Select
                                                                Next
                                                            End If
                                                    End Select
                                                Next
                                            End If
                                        End If

                                    ' Same lookup as BoardWidth, reading Height instead; the rule
                                    ' node is fetched anew for each of the three dimensions.
                                    Case Is = "BoardHeight"
                                        Dim xmlNodeBoardDimensions As XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Board Dimensions")
                                        If Not xmlNodeBoardDimensions Is Nothing Then
                                            If xmlNodeBoardDimensions.HasChildNodes Then
                                                For Each xmlNode_BoardDimensionsChild As XmlNode In xmlNodeBoardDimensions.ChildNodes
                                                    Select Case xmlNode_BoardDimensionsChild.Name
                                                        Case Is = "DFMValues"
                                                            If xmlNode_BoardDimensionsChild.HasChildNodes Then
                                                                For Each xmlNode_DFMValuesChild As XmlNode In xmlNode_BoardDimensionsChild.ChildNodes
                                                                    Select Case xmlNode_DFMValuesChild.Name
                                                                        Case Is = "Height"
                                                                            xmlChildNode.InnerText = "" : xmlChildNode.InnerText = xmlNode_DFMValuesChild.InnerText
                                                                    End Select
                                                                Next
                                                            End If
                                                    End Select
                                                Next
                                            End If
                                        End If

                                    ' Same lookup again, reading the Area element.
                                    Case Is = "BoardArea"
                                        Dim xmlNodeBoardDimensions As XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Board Dimensions")
                                        If Not xmlNodeBoardDimensions Is Nothing Then
                                            If xmlNodeBoardDimensions.HasChildNodes Then
                                                For Each xmlNode_BoardDimensionsChild As XmlNode In xmlNodeBoardDimensions.ChildNodes
                                                    Select Case xmlNode_BoardDimensionsChild.Name
                                                        Case Is = "DFMValues"
                                                            If xmlNode_BoardDimensionsChild.HasChildNodes Then
                                                                For Each xmlNode_DFMValuesChild As XmlNode In xmlNode_BoardDimensionsChild.ChildNodes
                                                                    Select Case xmlNode_DFMValuesChild.Name
                                                                        Case Is = "Area"
                                                                            xmlChildNode.InnerText = "" : xmlChildNode.InnerText = xmlNode_DFMValuesChild.InnerText
                                                                    End Select
                                                                Next
                                                            End If
                                                    End Select
                                                Next
                                            End If
                                        End If
                                    ' Reached when GetXMLParameterChildNodes lists a
                                    ' GeneralPCBInfo child that has no Case above; the alert fires
                                    ' once per such child and the loop carries on.
                                    Case Else
                                        MessageBox.Show("Additional cases need to be handled in GenerateReports; PopulateQuoteParametersXMLFile;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                                End Select
                            End If
                        Next
                    ' The whole content of the section is replaced by the inner markup of the
                    ' rule's DFMValues, so its child elements are copied as they stand rather than
                    ' named here. With several DFMValues children the last one remains.
                    Case Is = "MinimumTraceWidth"
                        Dim xmlNodeMinimumTraceWidth As XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Minimum Trace Width")
                        If Not xmlNodeMinimumTraceWidth Is Nothing Then
                            If xmlNodeMinimumTraceWidth.HasChildNodes Then
                                For Each xmlNode_MinimumTraceWidthChild As XmlNode In xmlNodeMinimumTraceWidth.ChildNodes
                                    Select Case xmlNode_MinimumTraceWidthChild.Name
                                        Case Is = "DFMValues"
                                            xmlNode.InnerXml = xmlNode_MinimumTraceWidthChild.InnerXml
                                    End Select
                                Next
                            End If
                        End If

                    ' Same copy as MinimumTraceWidth, taken from the Minimum Spacing rule.
                    Case Is = "MinimumSpacing"
                        Dim xmlNodeMinimumSpacing As XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Minimum Spacing")
                        If Not xmlNodeMinimumSpacing Is Nothing Then
                            If xmlNodeMinimumSpacing.HasChildNodes Then
                                For Each xmlNode_MinimumSpacingChild As XmlNode In xmlNodeMinimumSpacing.ChildNodes
                                    Select Case xmlNode_MinimumSpacingChild.Name
                                        Case Is = "DFMValues"
                                            xmlNode.InnerXml = xmlNode_MinimumSpacingChild.InnerXml
                                    End Select
                                Next
                            End If
                        End If

                    ' Lists the tool codes of the Only Drill Tools On Drill Layers rule whose
                    ' LayerType is PlatedDrills. The four strings collect one tool's fields, which
                    ' are then written as a NewToolCode element under ToolList.
                    Case Is = "PlatedDrills"
                        Dim strPlatedDrillToolCodesToolCodeNumber As String = ""
                        Dim strPlatedDrillToolCodesToolDiameter As String = ""
                        Dim strPlatedDrillToolCodesHoleCount As String = ""
                        Dim strPlatedDrillToolCodesToolType As String = ""
                        Dim xmlElementToolList As XmlElement = xmlDoc.CreateElement("ToolList")
                        ' ToolList is appended before the rule is looked up, so the section always
                        ' contains it, empty when the rule or its tools are absent; the total and
                        ' smallest-size elements follow it in the order they appear in DFMValues.
                        xmlNode.AppendChild(xmlElementToolList)
                        Dim xmlNodeOnlyDrillToolsOnDrillLayers As XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Only Drill Tools On Drill Layers")
                        If Not xmlNodeOnlyDrillToolsOnDrillLayers Is Nothing Then
                            If xmlNodeOnlyDrillToolsOnDrillLayers.HasChildNodes Then
                                For Each xmlNode_OnlyDrillToolsOnDrillLayersChild As XmlNode In xmlNodeOnlyDrillToolsOnDrillLayers.ChildNodes
                                    Select Case xmlNode_OnlyDrillToolsOnDrillLayersChild.Name
                                        Case Is = "DFMValues"
                                            Dim blnHavePlatedDrills As Boolean = False
                                            If xmlNode_OnlyDrillToolsOnDrillLayersChild.HasChildNodes Then
                                                For Each xmlNode_DFMValuesChild As XmlNode In xmlNode_OnlyDrillToolsOnDrillLayersChild.ChildNodes
                                                    Select Case xmlNode_DFMValuesChild.Name
                                                        Case Is = "ToolCodes"
                                                            ' Get the platedDrills Tool Code information.
                                                            If xmlNode_DFMValuesChild.HasChildNodes Then
                                                                For Each xmlNode_ToolCodesChild As XmlNode In xmlNode_DFMValuesChild.ChildNodes
                                                                    ' Reset for each tool, so a tool is written only if
                                                                    ' its own LayerType reads PlatedDrills.
                                                                    blnHavePlatedDrills = False
                                                                    If xmlNode_ToolCodesChild.HasChildNodes Then
                                                                        For Each xmlNode_ToolCodeChild As XmlNode In xmlNode_ToolCodesChild.ChildNodes
                                                                            Select Case xmlNode_ToolCodeChild.Name
                                                                                Case Is = "LayerType"
                                                                                    If xmlNode_ToolCodeChild.InnerText = "PlatedDrills" Then
                                                                                        blnHavePlatedDrills = True
                                                                                    Else
                                                                                        ' Exit For leaves only the loop over this tool's
                                                                                        ' fields; the loop over tools goes on with the next
                                                                                        ' one, and the flag stays False so nothing is
                                                                                        ' written for this tool.
                                                                                        Exit For
                                                                                    End If

                                                                                ' Fields are read in document order, and the four
                                                                                ' strings keep their values from tool to tool, so a
                                                                                ' tool lacking one of these elements is written with
                                                                                ' the value last read.
                                                                                Case Is = "ToolCodeNumber" : strPlatedDrillToolCodesToolCodeNumber = xmlNode_ToolCodeChild.InnerText
                                                                                Case Is = "ToolDiameter" : strPlatedDrillToolCodesToolDiameter = xmlNode_ToolCodeChild.InnerText
                                                                                Case Is = "HoleCount" : strPlatedDrillToolCodesHoleCount = xmlNode_ToolCodeChild.InnerText
                                                                                Case Is = "ToolType" : strPlatedDrillToolCodesToolType = xmlNode_ToolCodeChild.InnerText
                                                                            End Select
                                                                        Next
                                                                    End If
                                                                    ' Example: a tool with LayerType PlatedDrills,
                                                                    ' ToolCodeNumber T3, ToolDiameter 0.035, HoleCount
                                                                    ' 12 and a ToolType becomes one NewToolCode holding
                                                                    ' those four values as child elements.
                                                                    If blnHavePlatedDrills = True Then
                                                                        Dim xmlElementNewToolCode As XmlElement = xmlDoc.CreateElement("NewToolCode")
                                                                        xmlElementToolList.AppendChild(xmlElementNewToolCode)

                                                                        Dim xmlElementToolCodeNumber As XmlElement = xmlDoc.CreateElement("ToolCodeNumber")
                                                                        xmlElementToolCodeNumber.InnerText = strPlatedDrillToolCodesToolCodeNumber : xmlElementNewToolCode.AppendChild(xmlElementToolCodeNumber)

                                                                        Dim xmlElementToolDiameter As XmlElement = xmlDoc.CreateElement("ToolDiameter")
                                                                        xmlElementToolDiameter.InnerText = strPlatedDrillToolCodesToolDiameter : xmlElementNewToolCode.AppendChild(xmlElementToolDiameter)

                                                                        Dim xmlElementHoleCount As XmlElement = xmlDoc.CreateElement("HoleCount")
                                                                        xmlElementHoleCount.InnerText = strPlatedDrillToolCodesHoleCount : xmlElementNewToolCode.AppendChild(xmlElementHoleCount)

                                                                        Dim xmlElementToolType As XmlElement = xmlDoc.CreateElement("ToolType")
                                                                        xmlElementToolType.InnerText = strPlatedDrillToolCodesToolType : xmlElementNewToolCode.AppendChild(xmlElementToolType)
                                                                    End If
                                                                Next
                                                            End If

                                                        ' Totals are added as new elements directly under
                                                        ' the PlatedDrills section, beside ToolList rather
                                                        ' than inside it.
                                                        Case Is = "TotalPlatedDrillsHoleCount"
                                                            Dim xmlElementTotalPlatedDrillsHoleCount As XmlElement = xmlDoc.CreateElement("TotalPlatedDrillsHoleCount")
                                                            xmlElementTotalPlatedDrillsHoleCount.InnerText = xmlNode_DFMValuesChild.InnerText : xmlNode.AppendChild(xmlElementTotalPlatedDrillsHoleCount)

                                                        Case Is = "SmallestPlatedDrillSize"
                                                            Dim xmlElementSmallestPlatedDrillSize As XmlElement = xmlDoc.CreateElement("SmallestPlatedDrillSize")
                                                            xmlElementSmallestPlatedDrillSize.InnerText = xmlNode_DFMValuesChild.InnerText : xmlNode.AppendChild(xmlElementSmallestPlatedDrillSize)
                                                    End Select
                                                Next
                                            End If
                                    End Select
                                Next
                            End If
                        End If

                    ' Mirror of PlatedDrills over the same rule, keeping only tools whose
                    ' LayerType reads NonPlatedDrills and copying the non-plated total and
                    ' smallest size.
                    Case Is = "NonPlatedDrills"
                        Dim strNonPlatedDrillToolCodesToolCodeNumber As String = ""
                        Dim strNonPlatedDrillToolCodesToolDiameter As String = ""
                        Dim strNonPlatedDrillToolCodesHoleCount As String = ""
                        Dim strNonPlatedDrillToolCodesToolType As String = ""
                        Dim xmlElementToolList2 As XmlElement = xmlDoc.CreateElement("ToolList")
                        xmlNode.AppendChild(xmlElementToolList2)
                        Dim xmlNodeOnlyDrillToolsOnDrillLayers As XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Only Drill Tools On Drill Layers")
                        If Not xmlNodeOnlyDrillToolsOnDrillLayers Is Nothing Then
                            If xmlNodeOnlyDrillToolsOnDrillLayers.HasChildNodes Then
                                For Each xmlNode_OnlyDrillToolsOnDrillLayersChild As XmlNode In xmlNodeOnlyDrillToolsOnDrillLayers.ChildNodes
                                    Select Case xmlNode_OnlyDrillToolsOnDrillLayersChild.Name
                                        Case Is = "DFMValues"
                                            Dim blnHaveNonPlatedDrills As Boolean = False
                                            If xmlNode_OnlyDrillToolsOnDrillLayersChild.HasChildNodes Then
                                                For Each xmlNode_DFMValuesChild As XmlNode In xmlNode_OnlyDrillToolsOnDrillLayersChild.ChildNodes
                                                    Select Case xmlNode_DFMValuesChild.Name
                                                        Case Is = "ToolCodes"
                                                            ' Get the Non platedDrills Tool Code information.
                                                            If xmlNode_DFMValuesChild.HasChildNodes Then
                                                                For Each xmlNode_ToolCodesChild As XmlNode In xmlNode_DFMValuesChild.ChildNodes
                                                                    blnHaveNonPlatedDrills = False
                                                                    If xmlNode_ToolCodesChild.HasChildNodes Then
                                                                        For Each xmlNode_ToolCodeChild As XmlNode In xmlNode_ToolCodesChild.ChildNodes
                                                                            Select Case xmlNode_ToolCodeChild.Name
                                                                                Case Is = "LayerType"
                                                                                    If xmlNode_ToolCodeChild.InnerText = "NonPlatedDrills" Then
                                                                                        blnHaveNonPlatedDrills = True
                                                                                    Else
                                                                                        Exit For
                                                                                    End If

                                                                                Case Is = "ToolCodeNumber" : strNonPlatedDrillToolCodesToolCodeNumber = xmlNode_ToolCodeChild.InnerText
                                                                                Case Is = "ToolDiameter" : strNonPlatedDrillToolCodesToolDiameter = xmlNode_ToolCodeChild.InnerText
                                                                                Case Is = "HoleCount" : strNonPlatedDrillToolCodesHoleCount = xmlNode_ToolCodeChild.InnerText
                                                                                Case Is = "ToolType" : strNonPlatedDrillToolCodesToolType = xmlNode_ToolCodeChild.InnerText
                                                                            End Select
                                                                        Next
                                                                    End If
                                                                    If blnHaveNonPlatedDrills = True Then
                                                                        Dim xmlElementNewToolCode As XmlElement = xmlDoc.CreateElement("NewToolCode")
                                                                        xmlElementToolList2.AppendChild(xmlElementNewToolCode)

                                                                        Dim xmlElementToolCodeNumber As XmlElement = xmlDoc.CreateElement("ToolCodeNumber")
                                                                        xmlElementToolCodeNumber.InnerText = strNonPlatedDrillToolCodesToolCodeNumber : xmlElementNewToolCode.AppendChild(xmlElementToolCodeNumber)

                                                                        Dim xmlElementToolDiameter As XmlElement = xmlDoc.CreateElement("ToolDiameter")
                                                                        xmlElementToolDiameter.InnerText = strNonPlatedDrillToolCodesToolDiameter : xmlElementNewToolCode.AppendChild(xmlElementToolDiameter)

                                                                        Dim xmlElementHoleCount As XmlElement = xmlDoc.CreateElement("HoleCount")
                                                                        xmlElementHoleCount.InnerText = strNonPlatedDrillToolCodesHoleCount : xmlElementNewToolCode.AppendChild(xmlElementHoleCount)

                                                                        Dim xmlElementToolType As XmlElement = xmlDoc.CreateElement("ToolType")
                                                                        xmlElementToolType.InnerText = strNonPlatedDrillToolCodesToolType : xmlElementNewToolCode.AppendChild(xmlElementToolType)
                                                                    End If
                                                                Next
                                                            End If

                                                        Case Is = "TotalNonPlatedDrillsHoleCount"
                                                            Dim xmlElementTotalNonPlatedDrillsHoleCount As XmlElement = xmlDoc.CreateElement("TotalNonPlatedDrillsHoleCount")
                                                            xmlElementTotalNonPlatedDrillsHoleCount.InnerText = xmlNode_DFMValuesChild.InnerText : xmlNode.AppendChild(xmlElementTotalNonPlatedDrillsHoleCount)

                                                        Case Is = "SmallestNonPlatedDrillSize"
                                                            Dim xmlElementSmallestNonPlatedDrillSize As XmlElement = xmlDoc.CreateElement("SmallestNonPlatedDrillSize")
                                                            xmlElementSmallestNonPlatedDrillSize.InnerText = xmlNode_DFMValuesChild.InnerText : xmlNode.AppendChild(xmlElementSmallestNonPlatedDrillSize)
                                                    End Select
                                                Next
                                            End If
                                    End Select
                                Next
                            End If
                        End If

                    ' Copies the inner markup of RoutInfo from the Format Rout Data rule's
                    ' DFMValues into the section.
                    Case Is = "RoutInformation"
                        Dim xmlNodeFormatRoutData As XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Format Rout Data")
                        If Not xmlNodeFormatRoutData Is Nothing Then
                            If xmlNodeFormatRoutData.HasChildNodes Then
                                For Each xmlNodeFormatRoutDataChildNode As XmlNode In xmlNodeFormatRoutData.ChildNodes
                                    Select Case xmlNodeFormatRoutDataChildNode.Name
                                        Case Is = "DFMValues"
                                            If xmlNodeFormatRoutDataChildNode.HasChildNodes Then
                                                For Each xmlNodeFormatRoutDataChild As XmlNode In xmlNodeFormatRoutDataChildNode.ChildNodes
                                                    Select Case xmlNodeFormatRoutDataChild.Name
                                                        Case Is = "RoutInfo"
                                                            xmlNode.InnerXml = xmlNodeFormatRoutDataChild.InnerXml
                                                    End Select
                                                    ' This Exit For ends the loop on its first pass, so
                                                    ' only the first child of DFMValues is examined, and
                                                    ' RoutInfo is copied only when it is that first
                                                    ' child.
                                                    Exit For
                                                Next
                                            End If

                                            ' Likewise the outer loop stops after the first
                                            ' DFMValues child of the rule, even when it held no
                                            ' RoutInfo.
                                            Exit For
                                    End Select
                                Next
                            End If
                        End If

                End Select
            Else
                MessageBox.Show("Could not find XML node called: " & strQuoteParameter, "XML Node not found.", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Exit Sub
            End If
        Next
        ' Save the document 
        Try
            ' The filled document overwrites the skeleton at the same path, which the view methods
            ' later open.
            Dim xmlWriter As New Xml.XmlTextWriter(TempDirectory & "\XMLParameters.xml", System.Text.Encoding.UTF8)
            xmlDoc.WriteTo(xmlWriter)
            xmlWriter.Close()
        Catch exception As Exception
            MessageBox.Show(exception.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the path DFMRules, section, child for GetXMLNode; for example General_PCB_Info and
    ''' BoardThickness look up DFMRules/General_PCB_Info/BoardThickness. A not-found result gives
    ''' empty text rather than Nothing.
    ''' </summary>
    Private Function GetChildNodeInnerText(ByVal strParentNodeName As String, ByVal strChildNodeName As String) As String
        Dim strChildNodeInnerText As String = ""
        Dim xmlChildNode As XmlNode = XMLReportFile.GetXMLNode(Doc, "DFMRules, " & strParentNodeName & ", " & strChildNodeName)
        If Not xmlChildNode Is Doc.DocumentElement Then
            strChildNodeInnerText = xmlChildNode.InnerText
        End If
        Return strChildNodeInnerText
    End Function
    ''' <summary>
    ''' Child names for each section, used both to build the skeleton and to walk GeneralPCBInfo
    ''' when filling it, so the order here is the order of the elements in the file. Sections ending
    ''' in Exit Select have no fixed children.
    ''' </summary>
    Private Function GetXMLParameterChildNodes(ByVal strParentNodeName As String) As Collection(Of String)
        Dim cstrSubParameterStrings As New Collection(Of String)
        Select Case strParentNodeName
            Case Is = "CultureInfo" : Exit Select
            Case Is = "PCBVendorName" : Exit Select
            Case Is = "DFMRuleSetName" : Exit Select
            Case Is = "GeneralPCBInfo"
                cstrSubParameterStrings.Add("NumberOfBoardLayers")
                cstrSubParameterStrings.Add("BoardWidth")
                cstrSubParameterStrings.Add("BoardHeight")
                cstrSubParameterStrings.Add("BoardArea")
                cstrSubParameterStrings.Add("SurfaceFinish")
                cstrSubParameterStrings.Add("BoardThickness")
                cstrSubParameterStrings.Add("CopperThicknessInner")
                cstrSubParameterStrings.Add("CopperThicknessOuter")
                cstrSubParameterStrings.Add("SilkScreenColorTop")
                cstrSubParameterStrings.Add("SilkScreenColorBottom")
                cstrSubParameterStrings.Add("SolderMaskTop")
                cstrSubParameterStrings.Add("SolderMaskBottom")

            Case Is = "MinimumTraceWidth" : Exit Select

            Case Is = "MinimumSpacing" : Exit Select

            Case Is = "PlatedDrills" : Exit Select

            Case Is = "NonPlatedDrills" : Exit Select

            Case Is = "RoutInformation" : Exit Select

            Case Is = "ElectricalTestPoints"
                cstrSubParameterStrings.Add("TopCopperQty")
                cstrSubParameterStrings.Add("BottomCopperQty")

            ' An unknown section name still returns an empty list after the alert, so the caller
            ' goes on with a childless element.
            Case Else
                MessageBox.Show("Additional cases need to be handled in GenerateReports; GetQuoteParameterChildNodes;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Select
        Return cstrSubParameterStrings
    End Function
    ''' <summary>
    ''' Shows the parameter file in a modal viewer, and does nothing when the file is absent. While
    ''' the dialog is open, a ReportDirectory change made in the viewer is relayed to the parent.
    ''' </summary>
    Private Sub ViewXMLParametersFile()
        If System.IO.File.Exists(Me.TempDirectory & "\XMLParameters.xml") = True Then
            Try
                Dim frmXMLViewerAndPrinter As New XMLViewerAndPrinter
                AddHandler frmXMLViewerAndPrinter.SetXMLViewerAndPrinterProperty_Event, AddressOf SetXMLPrinterAndViewerProperty_EventRaised_From_XMLViewerAndPrinter
                frmXMLViewerAndPrinter.ReportDirectory = Me.ReportDirectory
                frmXMLViewerAndPrinter.XMLParametersFileName = Me.TempDirectory & "\XMLParameters.xml"
                frmXMLViewerAndPrinter.ShowDialog()
                RemoveHandler frmXMLViewerAndPrinter.SetXMLViewerAndPrinterProperty_Event, AddressOf SetXMLPrinterAndViewerProperty_EventRaised_From_XMLViewerAndPrinter
            Catch exception As Exception
                MessageBox.Show(exception.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Opens the same XMLParameters.xml in the same viewer as ViewXMLParametersFile; its button is
    ''' disabled in Load.
    ''' </summary>
    Private Sub ViewExtendedParametersFile()
        If System.IO.File.Exists(Me.TempDirectory & "\XMLParameters.xml") = True Then
            Try
                Dim frmXMLViewerAndPrinter As New XMLViewerAndPrinter
                AddHandler frmXMLViewerAndPrinter.SetXMLViewerAndPrinterProperty_Event, AddressOf SetXMLPrinterAndViewerProperty_EventRaised_From_XMLViewerAndPrinter
                frmXMLViewerAndPrinter.ReportDirectory = Me.ReportDirectory
                frmXMLViewerAndPrinter.XMLParametersFileName = Me.TempDirectory & "\XMLParameters.xml"
                frmXMLViewerAndPrinter.ShowDialog()
                RemoveHandler frmXMLViewerAndPrinter.SetXMLViewerAndPrinterProperty_Event, AddressOf SetXMLPrinterAndViewerProperty_EventRaised_From_XMLViewerAndPrinter
            Catch exception As Exception
                MessageBox.Show(exception.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Fetches the XML text behind ExcelQuoteParametersFileName from the parent, writes it to a
    ''' sibling .xml file, shows that file in the viewer and deletes it afterwards. Does nothing
    ''' when the named file does not exist.
    ''' </summary>
    Private Sub ViewExcelXMLParamtersFile()
        If System.IO.File.Exists(Me.m_ExcelParametersFileName) = True Then
            Dim strExcelParametersFileName As String = ""
            ' Example: dir\Quote.xls yields dir\Quote.xml, with the same folder and base name and
            ' only the extension replaced.
            strExcelParametersFileName = System.IO.Path.GetDirectoryName(Me.m_ExcelParametersFileName)
            strExcelParametersFileName = strExcelParametersFileName & "\" & System.IO.Path.GetFileNameWithoutExtension(Me.m_ExcelParametersFileName)
            strExcelParametersFileName = strExcelParametersFileName & ".xml"
            ' Reuses the GetXMLString request with a file name instead of a form name, and
            ' overwrites m_XMLString, the same field ViewDFMReportFile later hands to the report
            ' viewer.
            SetEZPCBQuoteProperty("GetXMLString", Me.m_ExcelParametersFileName)
            Dim tempXMLdoc As New XmlDocument
            tempXMLdoc.XmlResolver = Nothing
            Dim xmlWriter As Xml.XmlTextWriter = Nothing
            Try
                ' If the text fails to parse, the message is shown and no file is written, and the
                ' code still goes on to open the viewer with that file name.
                tempXMLdoc.LoadXml(Me.m_XMLString)
                xmlWriter = New Xml.XmlTextWriter(strExcelParametersFileName, System.Text.Encoding.UTF8)
                tempXMLdoc.WriteTo(xmlWriter)
                xmlWriter.Close()
            Catch exception As Exception
                MessageBox.Show(exception.Message)
            Finally
                ' Closes the writer whether or not writing failed, so the file is released before
                ' the viewer opens it and before it is deleted.
                If Not xmlWriter Is Nothing Then xmlWriter.Close()
            End Try
            Try
                Dim frmXMLViewerAndPrinter As New XMLViewerAndPrinter
                AddHandler frmXMLViewerAndPrinter.SetXMLViewerAndPrinterProperty_Event, AddressOf SetXMLPrinterAndViewerProperty_EventRaised_From_XMLViewerAndPrinter
                frmXMLViewerAndPrinter.ReportDirectory = Me.ReportDirectory
                frmXMLViewerAndPrinter.XMLParametersFileName = strExcelParametersFileName
                frmXMLViewerAndPrinter.ShowDialog()
                RemoveHandler frmXMLViewerAndPrinter.SetXMLViewerAndPrinterProperty_Event, AddressOf SetXMLPrinterAndViewerProperty_EventRaised_From_XMLViewerAndPrinter
                ' The temporary .xml exists only for viewing, and is removed once the modal viewer
                ' returns.
                If System.IO.File.Exists(strExcelParametersFileName) = True Then
                    Try
                        System.IO.File.Delete(strExcelParametersFileName)
                    Catch exception As Exception
                        MessageBox.Show(exception.Message)
                    End Try
                End If

            Catch exception As Exception
                MessageBox.Show(exception.Message)
            End Try
        End If
    End Sub

    Private Sub ViewExcelSpreadsheet()
    End Sub
    ''' <summary>
    ''' Sketches are generated first, because GetBitmapFileNames drives the host's layer display.
    ''' RestoreEZPCBQuote is sent next, and only then is the modal report viewer opened with the XML
    ''' text, sketch files, print style, culture and drill and rout flags.
    ''' </summary>
    Private Sub ViewDFMReportFile()
        '   Get a collection of the bitmap file names, which are being
        '   used by the View DFM Report Form.
        Dim cstrBitmapFileNames As New Collection(Of String)
        cstrBitmapFileNames = GetBitmapFileNames()
        WF_DFMResults("", "RestoreEZPCBQuote") 'Return EZPCBQuote to its original state.
        Dim frmDFMReportViewerAndPrinter As New DFMReportViewerAndPrinter
        frmDFMReportViewerAndPrinter.TempDirectory = Me.TempDirectory
        frmDFMReportViewerAndPrinter.DataSource = "AnalyzeMyDesign"
        frmDFMReportViewerAndPrinter.PrintedReportStyle = Me.m_PrintedReportStyle
        frmDFMReportViewerAndPrinter.DFMRuleSetCultureName = DFMRuleSetCultureName
        frmDFMReportViewerAndPrinter.XMZFormName = Me.m_strXMLFormName
        frmDFMReportViewerAndPrinter.XMLString = Me.m_XMLString
        ' An empty list when the None option is checked; the file names are passed even if a
        ' CreateBitmapFile request produced no file.
        frmDFMReportViewerAndPrinter.BitmapFileNames = cstrBitmapFileNames
        frmDFMReportViewerAndPrinter.ContainsPlatedThroughHoles = Me.blnContainsPlatedThroughHoles
        frmDFMReportViewerAndPrinter.ContainsNonPlatedThroughHoles = Me.blnContainsNonPlatedThroughHoles
        frmDFMReportViewerAndPrinter.ContainsNonPlatedInternalRouts = Me.blnContainsNonPlatedInternalRouts
        frmDFMReportViewerAndPrinter.ContainsPlatedInternalRouts = Me.blnContainsPlatedInternalRouts

        ' Requests from the viewer, such as the one for the top copper image, are handled only
        ' while the dialog is open.
        AddHandler frmDFMReportViewerAndPrinter.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_DFMReportViewerAndPrinter
        frmDFMReportViewerAndPrinter.ShowDialog()
        RemoveHandler frmDFMReportViewerAndPrinter.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_DFMReportViewerAndPrinter

    End Sub
    ''' <summary>
    ''' Clears or creates TempDirectory\Bitmap Files, frames the view on the board outline with a
    ''' margin, then for each chosen layer shows only that layer and requests a bitmap named after
    ''' it. Returns the file names in layer order.
    ''' </summary>
    Private Function GetBitmapFileNames() As Collection(Of String)
        Dim cstrBitmapFileNames As New Collection(Of String)
        ' Reads the radio button itself rather than GraphicSketchLayerNumbers; with None checked
        ' no folder is touched and no commands are sent.
        If Me.optIncludeGraphicSketches_None.Checked = True Then Return cstrBitmapFileNames
        '   Create the BitmapFiles in the TempDirectory and return the 
        '   BitmapFileNames, to possibly be used by the frmDFMReportViewerAndPrinter.
        Dim strBitmapFileDirectory As String = TempDirectory & "\Bitmap Files"
        If Not Directory.Exists(strBitmapFileDirectory) Then
            Try
                Directory.CreateDirectory(strBitmapFileDirectory)
            Catch exception As Exception
                MessageBox.Show(exception.Message)
            End Try
        Else
            Dim diBitmapFileDirectory As New DirectoryInfo(strBitmapFileDirectory)
            ' Every file already in the folder is deleted, so afterwards it holds only the
            ' sketches from this run.
            For Each fiBitmapFile As FileInfo In diBitmapFileDirectory.GetFiles()
                fiBitmapFile.Delete()
            Next
        End If
        ' Get the frame boundries
        Dim strLeft As String = ""
        Dim strBottom As String = ""
        Dim strRight As String = ""
        Dim strTop As String = ""

        Dim dblFrameLeft As Double = 0.0
        Dim dblFrameBottom As Double = 0.0
        Dim dblFrameRight As Double = 0.0
        Dim dblFrameTop As Double = 0.0

        ' Comma-separated layer numbers, for example "1, 4" for Top and Bottom Only, split on
        ' commas and trimmed per layer below.
        Dim strBitmapLayerNumbersCVS As String = Me.GetBitmapLayerNumbers()
        Dim strCurrent_LayerNumber As String = ""

        Dim strBitmapLayerNumbersArray As String() = strBitmapLayerNumbersCVS.Split(","c)

        Dim strBoardOutlineLayerNumber As String = UC.GetLayerNumberOf("BoardOutline", cstrLayerNames)

        ' Asks for the outline layer's extents; the answer lands in cstrDFMResults through
        ' ProcessDFMResults and is read immediately below.
        WF_DFMResults("No", "GetDimensions" & ", " & strBoardOutlineLayerNumber & ", " & "All, Full, False")
        For Each strLine As String In cstrDFMResults
            Dim strLineArray As String() = strLine.Split(","c) ' VMEZQuote uses Commas as delimiter, not spaces
            ' Fields 1 to 4 are left, bottom, right and top, and field 0 is not used. Indexing
            ' happens outside the Try, so a line with fewer than five fields raises an exception
            ' here; with several lines the last one wins.
            strLeft = strLineArray(1).Trim : strBottom = strLineArray(2).Trim : strRight = strLineArray(3).Trim : strTop = strLineArray(4).Trim
            Try
                dblFrameLeft = UC.c2dbl(strLeft, ciUS)
                dblFrameBottom = UC.c2dbl(strBottom, ciUS)
                dblFrameRight = UC.c2dbl(strRight, ciUS)
                dblFrameTop = UC.c2dbl(strTop, ciUS)
            Catch exception As Exception
                MessageBox.Show(exception.Message)
            End Try
        Next
        ' Sets strVMEZUnits, which chooses the margin and bitmap resolution below.
        WF_DFMResults("No", "GetUnits")
        'Notice: DFMResults should contain the string returned from VMEZQuote.

        Dim dblFrameEdgeOffset As Double = 0.0
        Dim strBitmapResolution As String = ""
        ' inch and mil get margins of 0.05 and 50 with resolution 300; cm and mm get the 0.05-inch
        ' margin converted by ConvertNumber with resolution 118. Any other unit leaves a zero
        ' margin and an empty resolution field.
        Select Case strVMEZUnits
            Case Is = "inch" : dblFrameEdgeOffset = 0.05 : strBitmapResolution = "300"

            Case Is = "mil" : dblFrameEdgeOffset = 50 : strBitmapResolution = "300"

            Case Is = "cm" : dblFrameEdgeOffset = UC.ConvertNumber(0.05, "in", "cm") : strBitmapResolution = "118"

            Case Is = "mm" : dblFrameEdgeOffset = UC.ConvertNumber(0.05, "in", "mm") : strBitmapResolution = "118"

        End Select
        ' Widens the frame on every side. In inches, left 0.5, bottom 0.25, right 4.5 and top 3.25
        ' become 0.45, 0.2, 4.55 and 3.3.
        dblFrameLeft = dblFrameLeft - dblFrameEdgeOffset
        dblFrameBottom = dblFrameBottom - dblFrameEdgeOffset
        dblFrameRight = dblFrameRight + dblFrameEdgeOffset
        dblFrameTop = dblFrameTop + dblFrameEdgeOffset
        ' The format keeps three to six decimals, so 0.45 is sent as 0.450 and 4.55 as 4.550.
        strLeft = dblFrameLeft.ToString("#####0.000###", ciUS)
        strBottom = dblFrameBottom.ToString("#####0.000###", ciUS)
        strRight = dblFrameRight.ToString("#####0.000###", ciUS)
        strTop = dblFrameTop.ToString("#####0.000###", ciUS)
        ' Frame and zoom are set once with only the outline showing, so every sketch below shares
        ' the same framing.
        WF_DFMResults("No", "SetLayerVisibility" & ", " & "Only" & ", " & strBoardOutlineLayerNumber)
        WF_DFMResults("No", "SetFrame" & ", " & strLeft & ", " & strBottom & ", " & strRight & ", " & strTop)
        WF_DFMResults("No", "ZoomIn" & ", " & "Frame")
        'Notice: The LayerNumbers are individually unknown, but the BitmapLayerNumbers is known.
        'Therefore, parse the strBitmapLayerNumbersCVS string obtain each layers LayerNumber.
        For intI As Integer = 0 To strBitmapLayerNumbersArray.GetUpperBound(0)
            strCurrent_LayerNumber = strBitmapLayerNumbersArray(intI).Trim
            WF_DFMResults("No", "SetLayerVisibility" & ", " & "Only" & ", " & strCurrent_LayerNumber)
            Dim strCurrentLayerName As String = UC.GetLayerNameOf(strCurrent_LayerNumber, cstrLayerNames)
            Dim strBitmapFileName As String = ""
            strBitmapFileName = strBitmapFileDirectory & "\" & strCurrentLayerName & ".bmp"
            ' The name is listed before the bitmap is requested, so its presence in the list does
            ' not show that the file was created.
            cstrBitmapFileNames.Add(strBitmapFileName)
            WF_DFMResults("No", "MinimizeEZPCBQuote") 'Smaller screen allow easier access to VMEZQuote menubar at the top of the screen.
            ' The second field is False for Screen Colors and True for both other styles, and the
            ' style text itself follows it.
            Select Case GraphicSketchParameters 'GraphicSketchColors = ScreenColors BlackOnWhite WhiteOnBlack
                Case Is = "Screen Colors" 'GraphicSketchColors = ScreenColors 
                    WF_DFMResults("", "CreateBitmapFile" & ", " & "False" & ", " & _
                    GraphicSketchParameters & ", " & strBitmapResolution & ", " & strBitmapFileName)
                Case Else
                    WF_DFMResults("", "CreateBitmapFile" & ", " & "True" & ", " & _
                    GraphicSketchParameters & ", " & strBitmapResolution & ", " & strBitmapFileName)
            End Select
        Next
        Return cstrBitmapFileNames
    End Function
    ''' <summary>
    ''' Maps the GraphicSketchLayerNumbers choice to a comma-separated list of layer numbers; None
    ''' and unknown choices give an empty string.
    ''' </summary>
    Private Function GetBitmapLayerNumbers() As String
        Dim strBitmapLayerNumbers As String = ""
        Dim strLayerNumber As String = ""
        Select Case GraphicSketchLayerNumbers
            ' Field 1 of each entry is taken as the layer name and looked up again to get its
            ' number; numbers are joined with ", " in cstrLayerNames order, giving for example "1,
            ' 2, 3".
            Case Is = "All"
                For Each strLayerNameLayerNumber As String In cstrLayerNames
                    Dim strArray As String() = strLayerNameLayerNumber.Split(","c)
                    Dim strLayerName As String = strArray(1).Trim
                    strLayerNumber = UC.GetLayerNumberOf(strLayerName, cstrLayerNames)
                    If strBitmapLayerNumbers = "" Then
                        strBitmapLayerNumbers = strLayerNumber
                    Else
                        strBitmapLayerNumbers = strBitmapLayerNumbers & ", " & strLayerNumber
                    End If
                Next
            Case Is = "None" 'Nop
            Case Is = "Top Only"
                strBitmapLayerNumbers = UC.GetLayerNumberOf("TopCopper", cstrLayerNames)
            Case Is = "Top and Bottom Only"
                ' Top and bottom copper numbers joined with ", ", for example "1, 4".
                strBitmapLayerNumbers = UC.GetLayerNumberOf("TopCopper", cstrLayerNames) & ", "
                strBitmapLayerNumbers = strBitmapLayerNumbers & UC.GetLayerNumberOf("BottomCopper", cstrLayerNames)
            Case Else
                MessageBox.Show("Additional cases need to be handled in PCCM_Generate_Reports; GetBitmapFileNames", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Select
        Return strBitmapLayerNumbers
    End Function
    ''' <summary>
    ''' Public so a caller can fetch the image on demand, as the report viewer does through its
    ''' event. Requests layer names and units again, shows only outline and top copper, frames on
    ''' the data and writes a Black On White bitmap to TempDirectory. It then loads the file,
    ''' deletes it and sends RestoreEZPCBQuote, returning Nothing if no file appeared or loading
    ''' failed.
    ''' </summary>
    Public Function GetTopCopperAndBoardOutlineImage() As System.Drawing.Image
        ' Sets the shared TempDirectory only while it is still empty, so a value set in Load is
        ' kept.
        If UC.TempDirectory = "" Then UC.TempDirectory = Me.TempDirectory
        WF_DFMResults("", "GetF10LayerNames") 'Get ArrayList of layer names.
        WF_DFMResults("", "GetUnits")

        Dim strBitmapResolution As String = ""
        ' Same unit-to-resolution choice as GetBitmapFileNames, without the margin step; an
        ' unknown unit leaves the resolution field empty.
        Select Case strVMEZUnits
            Case Is = "inch" : strBitmapResolution = "300"

            Case Is = "mil" : strBitmapResolution = "300"

            Case Is = "cm" : strBitmapResolution = "118"

            Case Is = "mm" : strBitmapResolution = "118"

        End Select
        Dim imageBitmap As System.Drawing.Image = Nothing
        Dim strLayerNumbers As String = ""
        strLayerNumbers = UC.GetLayerNumberOf("BoardOutline", cstrLayerNames)
        strLayerNumbers = strLayerNumbers & ", " & UC.GetLayerNumberOf("TopCopper", cstrLayerNames)
        WF_DFMResults("", "SetLayerVisibility" & ", " & "Only" & ", " & strLayerNumbers)

        WF_DFMResults("", "SetFrameFromData" & ", " & "0.0")
        WF_DFMResults("", "ZoomIn" & ", " & "Frame")

        Dim strBitmapFileName As String = ""
        strBitmapFileName = TempDirectory & "\TopCopperAndBoardOutline.bmp"
        WF_DFMResults("", "MinimizeEZPCBQuote") 'Smaller screen allow easier access to VMEZQuote menubar at the top of the screen.
        'Return the BitmapImage.
        ' GenerateReports.GetTopCopperAndBoardOutlineImage
        WF_DFMResults("", "CreateBitmapFile" & ", " & "True" & ", " & "Black On White" & ", " & _
                      strBitmapResolution & ", " & strBitmapFileName)
        If File.Exists(strBitmapFileName) Then
            Try
                Dim fs As New FileStream(strBitmapFileName, FileMode.Open)
                ' An image loaded with FromStream needs its stream to stay open, so it is copied
                ' into a new Bitmap; the copy lets the stream be closed and the file deleted while
                ' the image is still returned.
                Using imgLoaded As Image = Bitmap.FromStream(fs)
                    imageBitmap = New Bitmap(imgLoaded)
                End Using
                'Close the filestream
                fs.Close()
                File.Delete(strBitmapFileName)
            Catch exception As Exception
                MessageBox.Show(exception.Message)
            End Try
        End If
        'Return y design to its original state.
        WF_DFMResults("", "RestoreEZPCBQuote")

        Return imageBitmap
    End Function
    ''' <summary>
    ''' Same steps as GetTopCopperAndBoardOutlineImage at half the resolution, 150 or 59, but
    ''' returns the bitmap as XML text instead of an Image. Returns an empty string if no file
    ''' appeared or any step failed.
    ''' </summary>
    Public Function GetTopCopperAndBoardOutlineImageString() As String
        Dim strXMLImageString As String = ""
        If UC.TempDirectory = "" Then UC.TempDirectory = Me.TempDirectory
        WF_DFMResults("", "GetF10LayerNames") 'Get ArrayList of layer names.
        WF_DFMResults("", "GetUnits")

        Dim strBitmapResolution As String = ""
        Select Case strVMEZUnits
            Case Is = "inch" : strBitmapResolution = "150"

            Case Is = "mil" : strBitmapResolution = "150"

            Case Is = "cm" : strBitmapResolution = "59"

            Case Is = "mm" : strBitmapResolution = "59"

        End Select
        Dim imageBitmap As System.Drawing.Image = Nothing
        Dim strLayerNumbers As String = ""
        strLayerNumbers = UC.GetLayerNumberOf("BoardOutline", cstrLayerNames)
        strLayerNumbers = strLayerNumbers & ", " & UC.GetLayerNumberOf("TopCopper", cstrLayerNames)
        WF_DFMResults("", "SetLayerVisibility" & ", " & "Only" & ", " & strLayerNumbers)

        WF_DFMResults("", "SetFrameFromData" & ", " & "0.0")
        WF_DFMResults("", "ZoomIn" & ", " & "Frame")

        Dim strBitmapFileName As String = ""
        strBitmapFileName = TempDirectory & "\TopCopperAndBoardOutline.bmp"
        WF_DFMResults("", "MinimizeEZPCBQuote") 'Smaller screen allow easier access to VMEZQuote menubar at the top of the screen.
        WF_DFMResults("", "CreateBitmapFile" & ", " & "True" & ", " & "Black On White" & ", " & _
                      strBitmapResolution & ", " & strBitmapFileName)
        If File.Exists(strBitmapFileName) Then
            Try
                Dim fs As New FileStream(strBitmapFileName, FileMode.Open)
                imageBitmap = Bitmap.FromStream(fs)

                ' The image is re-encoded as BMP in memory, and its byte array is then written by
                ' XmlSerializer, which renders a Byte array as Base64 text in a single element.
                Dim ms As New MemoryStream ' Code for serialization
                imageBitmap.Save(ms, ImageFormat.Bmp) 'Code for serialization

                Dim byImageArray() As Byte
                byImageArray = ms.GetBuffer
                ms.Close() ' Code for serialization

                Dim xs As New XmlSerializer(byImageArray.GetType)
                Dim strName As String = TempDirectory & "\Temp.xml"
                Dim f As New FileStream(strName, FileMode.Create)

                xs.Serialize(f, byImageArray)
                f.Close() ' Code for serialization

                Dim xml As New XmlDocument
                xml.Load(strName)
                ' InnerXml of the reloaded document is returned, so the string is the serialized
                ' document carrying the Base64 image text.
                strXMLImageString = xml.InnerXml

                'Close the filestream
                fs.Close()

                'Delete the FileName and TempName.xml files
                File.Delete(strBitmapFileName)
                File.Delete(strName)

            Catch exception As Exception
                MessageBox.Show(exception.Message)
            End Try
        End If
        'Return y design to its original state.
        WF_DFMResults("", "RestoreEZPCBQuote")

        Return strXMLImageString
    End Function

    ''' <summary>
    ''' Receives the answer to a command sent through WF_DFMResults. The command name is the text
    ''' before the first comma, so "GetDimensions, 3, All, Full, False" is handled as GetDimensions.
    ''' </summary>
    Public Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)
        Dim strDoDFM_EventArgument As String = ""
        If DoDFM_EventArgument.IndexOf(",") <> -1 Then
            Dim strArray As String() = DoDFM_EventArgument.Split(","c)
            strDoDFM_EventArgument = strArray(0).Trim
        Else
            strDoDFM_EventArgument = DoDFM_EventArgument
        End If
        Select Case strDoDFM_EventArgument
            Case Is = "GetF10LayerNames"
                ' The collection is replaced by the newly read one, so earlier entries never mix
                ' with new ones.
                If Me.cstrLayerNames.Count <> 0 Then Me.cstrLayerNames.Clear()
                Me.cstrLayerNames = UC.ReadDFMResultsFile(strReturnedFromVMEZQ)

            Case Is = "GetDimensions"
                If cstrDFMResults.Count <> 0 Then cstrDFMResults.Clear()
                cstrDFMResults = UC.ReadDFMResultsFile(strReturnedFromVMEZQ)

            Case Is = "GetUnits"
                If cstrDFMResults.Count <> 0 Then cstrDFMResults.Clear()
                cstrDFMResults = UC.ReadDFMResultsFile(strReturnedFromVMEZQ)
                ' The first line, trimmed, becomes the units; an empty result makes this index
                ' fail.
                strVMEZUnits = cstrDFMResults(0).Trim

            ' Commands whose answers are not needed here are accepted quietly; only names outside
            ' both lists raise the alert.
            Case Is = "SetLayerVisibility" : Exit Sub

            Case Is = "MinimizeEZPCBQuote", "CreateBitmapFile", "ZoomIn", _
            "SetFrame", "SetFrameFromData", "RestoreEZPCBQuote"

            Case Else
                MessageBox.Show("Additional cases need to be handled in GenerateReports; ProcessDFMResults;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Select
    End Sub

#Region "Events Raised to Parent Form: AnalyzeMyDesign"
    ''' <summary>
    ''' Raised to ask the parent to store a value or, for GetXMLString, to supply XML through
    ''' XML_String during the call.
    ''' </summary>
    Public Event SetEZPCBQuoteProperty_Event As SetEZPCBQuoteProperty_EventHandler
    Public Delegate Sub SetEZPCBQuoteProperty_EventHandler(ByVal sender As Object, ByVal e As SetEZPCBQuoteProperty_EventArgs)
    ''' <summary>
    ''' Carries a key and a string value, both fixed at construction.
    ''' </summary>
    Public Class SetEZPCBQuoteProperty_EventArgs
        Inherits CancelEventArgs
        Private m_PropertyToSet As String
        Private m_PropertyValue As String

        Sub New(ByVal PropertyToSet As String, ByVal PropertyValue As String)
            m_PropertyToSet = PropertyToSet
            m_PropertyValue = PropertyValue
        End Sub

        Public ReadOnly Property PropertyToSet() As String
            Get
                Return m_PropertyToSet
            End Get
        End Property
        Public ReadOnly Property PropertyValue() As String
            Get
                Return m_PropertyValue
            End Get
        End Property
    End Class
    ''' <summary>
    ''' RaiseEvent runs handlers synchronously and does nothing when none is attached, so any reply
    ''' the parent writes back is in place when this returns.
    ''' </summary>
    Public Sub SetEZPCBQuoteProperty(ByVal PropertyToSet As String, ByVal PropertyValue As String)
        Dim args As New SetEZPCBQuoteProperty_EventArgs(PropertyToSet, PropertyValue)
        RaiseEvent SetEZPCBQuoteProperty_Event(Me, args)
    End Sub
    ''' <summary>
    ''' Carries each command for the host as one comma-separated string, command name first.
    ''' </summary>
    Public Event WF_DFMResults_Event As WF_DFMResults_EventHandler
    Public Delegate Sub WF_DFMResults_EventHandler(ByVal sender As Object, ByVal e As WF_DFMResults_EventArgs)
    ''' <summary>
    ''' EnableInterface travels as text; the callers in this class pass No or an empty string.
    ''' </summary>
    Public Class WF_DFMResults_EventArgs
        Inherits CancelEventArgs
        Private m_EnableInterface As String
        Private m_DFMRule As String


        Sub New(ByVal EnableInterface As String, ByVal DFMRule As String)
            m_EnableInterface = EnableInterface ' new, readonly property
            m_DFMRule = DFMRule
        End Sub

        Public ReadOnly Property EnableInterface() As String
            Get
                Return m_EnableInterface
            End Get
        End Property
        Public ReadOnly Property DFMRule() As String
            Get
                Return m_DFMRule
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Callers read cstrLayerNames, cstrDFMResults or strVMEZUnits right after this returns,
    ''' relying on the handler having delivered the answer to ProcessDFMResults within the call.
    ''' </summary>
    Public Sub WF_DFMResults(ByVal EnableInterface As String, ByVal DFMRule As String)
        Dim args As New WF_DFMResults_EventArgs(EnableInterface, DFMRule)
        RaiseEvent WF_DFMResults_Event(Me, args)
    End Sub
#End Region

#Region "Event Handlers"
    ''' <summary>
    ''' Only ReportDirectory is relayed, straight to the parent; this form's own ReportDirectory
    ''' property is not updated.
    ''' </summary>
    Private Sub SetXMLPrinterAndViewerProperty_EventRaised_From_XMLViewerAndPrinter(ByVal sender As Object, ByVal e As XMLViewerAndPrinter.SetXMLViewerAndPrinterProperty_EventArgs)
        Dim strPropertyToSet As String = e.PropertyToSet
        Dim strPropertyValue As String = e.PropertyValue
        Select Case strPropertyToSet
            Case Is = "ReportDirectory" : SetEZPCBQuoteProperty("ReportDirectory", strPropertyValue)

            Case Else
                MessageBox.Show("Additional cases need to be handled in GenerateReports; SetDirectToFloorProperty_EventRaised_From_LoginForm_StageOne;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Select
    End Sub
    ''' <summary>
    ''' Handles requests from the report viewer while it is modal. The image request is served
    ''' synchronously and the result stored on the sender form, so it is present by the time the
    ''' viewer's RaiseEvent returns.
    ''' </summary>
    Private Sub SetEZPCBQuoteProperty_EventRaised_From_DFMReportViewerAndPrinter(ByVal sender As Object, ByVal e As DFMReportViewerAndPrinter.SetEZPCBQuoteProperty_EventArgs)
        Dim strPropertyToSet As String = e.PropertyToSet
        Dim strPropertyValue As String = e.PropertyValue
        Select Case strPropertyToSet
            Case Is = "GetTopCopperAndBoardOutlineBitmap"
                Dim frm As DFMReportViewerAndPrinter = CType(sender, DFMReportViewerAndPrinter)
                Dim tempbitmap As System.Drawing.Image = GetTopCopperAndBoardOutlineImage()
                frm.TopCopperAndBoardOutlineImage = tempbitmap

            ' Stored here as well as forwarded, so a later ViewDFMReportFile on this form opens
            ' with the chosen style.
            Case Is = "PrintedReportStyle"
                Me.PrintedReportStyle = strPropertyValue
                SetEZPCBQuoteProperty("PrintedReportStyle", Me.m_PrintedReportStyle)

            ' Forwarded unchanged with whatever value the viewer supplies.
            Case Is = "SaveDFMReportFile" : SetEZPCBQuoteProperty("SaveDFMReportFile", strPropertyValue)

            Case Else
                MessageBox.Show("Additional cases need to be handled in GenerateReports; SetEZPCBQuoteProperty_EventRaised_From_AnalyzeMyDesign;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Select
    End Sub
#End Region

End Class
