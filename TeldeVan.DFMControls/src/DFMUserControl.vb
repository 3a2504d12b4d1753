Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Security.Cryptography
Imports System.Xml

''' <summary>
''' User control that DFM step controls derive from. It holds rule-set values, counters and folder
''' settings that the host assigns, and offers Overridable hooks that derived controls fill in. It
''' talks to its host only through two events: WF_DFMResults_Event carries a rule string, and
''' SetEZPCBQuoteProperty_Event carries a property request. Layer bin files pass through it in both
''' directions. SaveEncodedBinFile splits a saved file into five part files and encodes three of
''' them, and RegenerateBinFile rebuilds the file before a LoadBinFile rule is raised. Many methods
''' share the Friend scratch fields strNext, astrNextParts and intLoop, so a call can overwrite
''' values its caller set.
''' </summary>
Public Class DFMUserControl
    Inherits System.Windows.Forms.UserControl

    ' Smart DFM
    Private blnBinFileSaveFailed As Boolean = False

    ' Smart DFM Class
    Private m_JobNumber As String = ""
    Public Property JobNumber() As String
        Get
            JobNumber = m_JobNumber
        End Get
        Set(ByVal value As String)
            m_JobNumber = value
        End Set
    End Property
    Private m_EditorName As String = ""
    Public Property EditorName() As String
        Get
            EditorName = m_EditorName
        End Get
        Set(ByVal value As String)
            m_EditorName = value
        End Set
    End Property
    Private blnAutomaticallyGetAnInstantQuote As Boolean = False
    Public Property AutomaticallyGetAnInstantQuote() As Boolean
        Get
            AutomaticallyGetAnInstantQuote = blnAutomaticallyGetAnInstantQuote
        End Get
        Set(ByVal value As Boolean)
            blnAutomaticallyGetAnInstantQuote = value
        End Set
    End Property
    Private m_PrintedReportStyle As String = ""
    Public Property PrintedReportStyle() As String
        Get
            PrintedReportStyle = m_PrintedReportStyle
        End Get
        Set(ByVal value As String)
            m_PrintedReportStyle = value
        End Set
    End Property
    Private m_UploadJobToTeldeVan As String = ""
    Public Property UploadJobToTeldeVan() As String
        Get
            UploadJobToTeldeVan = m_UploadJobToTeldeVan
        End Get
        Set(ByVal value As String)
            m_UploadJobToTeldeVan = value
        End Set
    End Property

    ' Smart DFM
    Private blnFileTransferInProgress As Boolean = False

    ' Smart DFM Class
    Private swSW As New Stopwatch

    ' Smart DFM
    Private m_ShowInsertEdgeClearanceWarning As Boolean = True
    Public Property ShowInsertEdgeClearanceWarning() As Boolean
        Get
            ShowInsertEdgeClearanceWarning = m_ShowInsertEdgeClearanceWarning
        End Get
        Set(ByVal value As Boolean)
            m_ShowInsertEdgeClearanceWarning = value
        End Set
    End Property

    ' Both Smart DFM and Smart SMT
    Friend blnControlShouldBeSkipped As Boolean = False

    ' Smart DFM only
    Friend intNumberOfBoardLayers As Integer = 0

    ' Smart DFM Class
    Friend ciCurrentCulture As New System.Globalization.CultureInfo(System.Globalization.CultureInfo.CurrentCulture.Name)
    ''' <summary>
    ''' Fixed en-US culture, so numbers written into rule strings and parsed tolerances use "." as
    ''' the decimal separator whatever the user's culture. InsertElements formats element widths
    ''' with it, and ValuesAreCloseEnough parses percentages with it.
    ''' </summary>
    Friend ciUS As System.Globalization.CultureInfo = New System.Globalization.CultureInfo("en-US")
    ''' <summary>
    ''' Units the host reports in reply to a GetUnits request, with "inch" shortened to "in" so the
    ''' value matches the unit keys of ConvertNumber. GetParameterValueFromHoleRange converts rule
    ''' values into these units whenever they differ from DFMRuleSetUnits_Geometry.
    ''' </summary>
    Friend strVMEZUnits As String = ""
    Friend intJobNumber As Integer = -1
    Private encoding As System.Text.Encoding = System.Text.Encoding.UTF8
    Friend blnRunningDFMReview As Boolean = False
    Public Property RunningDFMReview() As Boolean
        Get
            RunningDFMReview = blnRunningDFMReview
        End Get
        Set(ByVal value As Boolean)
            blnRunningDFMReview = value
        End Set
    End Property
    Private m_EventSource As String = ""
    ''' <summary>
    ''' Loop counter shared by many methods, used both as a For variable and as an index. A method
    ''' that loops on it and calls another method that also loops on it would have its count
    ''' changed, so new nested calls need a local counter.
    ''' </summary>
    Public intLoop As Integer = 0
    Private strErrorLayerNumber As String = ""
    ''' <summary>
    ''' Shared scratch for the current line and its split fields. GetErrorCollection,
    ''' CreateErrorMarkerFile, the bin file name parsers and others overwrite these, so their
    ''' contents are meaningful only until the next such call.
    ''' </summary>
    Friend strNext As String = ""
    Friend astrNextParts() As String
    ''' <summary>
    ''' File name taken from the second comma field of a SaveBinFile or LoadBinFile reply. The
    ''' SaveBinFile branch of ProcessDFMResults checks and splits the file named here.
    ''' </summary>
    Friend strInputFileName As String = ""
    Friend strOutputFileName As String = ""
    ''' <summary>
    ''' Reset to ErrorMarkers.txt whenever TempDirectory is assigned.
    ''' </summary>
    Friend m_strMarkerFileName As String = ""
    ''' <summary>
    ''' Scratch used while parsing part file names. strLayerType also carries the two-letter code
    ''' from GetLayerType into CreateBinFileNameArray, which reads the field and not a parameter.
    ''' </summary>
    Private strLayerIndex As String = ""
    Private strLayerType As String = ""
    Private strBinFileIndex As String = ""
    ''' <summary>
    ''' Text forms of the randomly drawn lengths of segments 0, 2 and 4; these texts also become
    ''' part of those segments' file names.
    ''' </summary>
    Private strA As String = ""
    Private strB As String = ""
    Private strC As String = ""
    Private strD As String = ""
    ''' <summary>
    ''' Integer segment lengths. intA, intC and intD come from the strings above, and intB is
    ''' computed from what remains. Segment 3 takes whatever is left after all four.
    ''' </summary>
    Private intA As Integer = 0
    Private intB As Integer = 0
    Private intC As Integer = 0
    Private intD As Integer = 0
    ''' <summary>
    ''' Password text of the part being encoded or decoded, as ExtractPWFromBinFileName returns it
    ''' from the last nine characters of the part's file name.
    ''' </summary>
    Private strPW As String = ""
    ''' <summary>
    ''' The five part file names of the layer being saved, indexed 0 to 4 in the same order as the
    ''' byte segments they hold.
    ''' </summary>
    Private astrBinFileNames(4) As String
    Private astrLayerIndex(4) As String
    Private aintLayerIndex(4) As Integer
    ''' <summary>
    ''' Part letters written into each name right after the layer type code. RegenerateBinFile reads
    ''' them back to decide which segment a file holds and whether it must be decoded.
    ''' </summary>
    Private astrBinFileIndex() As String = {"A", "C", "E", "G", "I"}
    Private astrA(4) As String
    Private astrB(4) As String
    Private astrC(4) As String
    Private astrD(4) As String
    ''' <summary>
    ''' Per-part password suffix: a marker letter followed by the nine password digits turned into
    ''' letters by ConvertB_ToString. The marker is P for parts 0, 2 and 4 and U for parts 1 and 3.
    ''' </summary>
    Private astrPW(4) As String
    ''' <summary>
    ''' Byte count of each of the five segments of the current layer. UpdateLayerLengthCollection
    ''' writes these counts to AL.bin, and Populate_aintArrayLength reloads them so decoded parts
    ''' can be cut back to their true size.
    ''' </summary>
    Private aintArrayLength(4) As Integer
    ''' <summary>
    ''' In-memory copy of AL.bin, one line per segment in the form "type, part, length", for example
    ''' "ZY, 1, 7520".
    ''' </summary>
    Friend cstrAllArrayLengths As New Collection(Of String)
    Friend m_StopAfterXErrors As String = ""
    Public Property StopAfterXErrors() As String
        Get
            StopAfterXErrors = m_StopAfterXErrors
        End Get
        Set(ByVal value As String)
            m_StopAfterXErrors = value
        End Set
    End Property
    ''' <summary>
    ''' The DFMRuleSetUnits properties hold the unit names of rule values as plain text.
    ''' DFMRuleSetUnits_Geometry is compared with strVMEZUnits and passed to ConvertNumber, so it
    ''' must use that method's spellings, such as in, mil, cm or mm, for a conversion to happen.
    ''' </summary>
    Friend m_DFMRuleSetUnits_BoardThickness As String = ""
    Public Property DFMRuleSetUnits_BoardThickness() As String
        Get
            DFMRuleSetUnits_BoardThickness = m_DFMRuleSetUnits_BoardThickness
        End Get
        Set(ByVal value As String)
            m_DFMRuleSetUnits_BoardThickness = value
        End Set
    End Property
    Friend m_DFMRuleSetUnits_CopperWeight As String = ""
    Public Property DFMRuleSetUnits_CopperWeight() As String
        Get
            DFMRuleSetUnits_CopperWeight = m_DFMRuleSetUnits_CopperWeight
        End Get
        Set(ByVal value As String)
            m_DFMRuleSetUnits_CopperWeight = value
        End Set
    End Property
    Friend m_DFMRuleSetUnits_Size As String = ""
    Public Property DFMRuleSetUnits_Size() As String
        Get
            DFMRuleSetUnits_Size = m_DFMRuleSetUnits_Size
        End Get
        Set(ByVal value As String)
            m_DFMRuleSetUnits_Size = value
        End Set
    End Property
    Friend m_DFMRuleSetUnits_Geometry As String = ""
    Public Property DFMRuleSetUnits_Geometry() As String
        Get
            DFMRuleSetUnits_Geometry = m_DFMRuleSetUnits_Geometry
        End Get
        Set(ByVal value As String)
            m_DFMRuleSetUnits_Geometry = value
        End Set
    End Property
    Friend m_DFMRuleSetUnits_Drill As String = ""
    Public Property DFMRuleSetUnits_Drill() As String
        Get
            DFMRuleSetUnits_Drill = m_DFMRuleSetUnits_Drill
        End Get
        Set(ByVal value As String)
            m_DFMRuleSetUnits_Drill = value
        End Set
    End Property
    Friend m_DFMRuleSetUnits_Rout As String = ""
    Public Property DFMRuleSetUnits_Rout() As String
        Get
            DFMRuleSetUnits_Rout = m_DFMRuleSetUnits_Rout
        End Get
        Set(ByVal value As String)
            m_DFMRuleSetUnits_Rout = value
        End Set
    End Property
    ' Smart DFM
    Private m_DFMStatus As String = "Question"
    Public Property DFMStatus() As String
        Get
            DFMStatus = m_DFMStatus
        End Get
        Set(ByVal value As String)
            m_DFMStatus = value
        End Set
    End Property
    Private m_TempDirectory As String = ""
    ''' <summary>
    ''' Setting the temp directory also derives the bin file folder and the marker file name. It
    ''' must therefore be set before any split, regenerate or marker method runs.
    ''' </summary>
    Public Property TempDirectory() As String
        Get
            TempDirectory = m_TempDirectory
        End Get
        Set(ByVal value As String)
            m_TempDirectory = value
            ' The folder name ends in a backslash because SaveSplitBinaryFiles and
            ' RegenerateBinFile append part names to it directly; a TempDirectory of T gives T\DFM
            ' Bin Files\.
            m_DFMBinFilesDirectory = m_TempDirectory & "\DFM Bin Files\"
            m_strMarkerFileName = "ErrorMarkers.txt"
        End Set
    End Property
    Private m_QuoteDirectory As String = ""
    Public Property QuoteDirectory() As String
        Get
            QuoteDirectory = m_QuoteDirectory
        End Get
        Set(ByVal value As String)
            m_QuoteDirectory = value
        End Set
    End Property
    Private m_MyBinFilesDirectory As String = ""
    Public Property MyBinFilesDirectory() As String
        Get
            MyBinFilesDirectory = m_MyBinFilesDirectory
        End Get
        Set(ByVal value As String)
            m_MyBinFilesDirectory = value
        End Set
    End Property
    Private m_DFMBinFilesDirectory As String = ""
    Public ReadOnly Property DFMBinFilesDirectory() As String
        Get
            DFMBinFilesDirectory = m_DFMBinFilesDirectory
        End Get
    End Property
    Public strDFMResults As String = "\DFMResults.txt"
    Private m_ReportDirectory As String = ""
    Public Property ReportDirectory() As String
        Get
            ReportDirectory = m_ReportDirectory
        End Get
        Set(ByVal value As String)
            m_ReportDirectory = value
        End Set
    End Property

    ' Smart DFM Class
    Private m_cstrLabelDetails As Collection(Of String) ' Set by the MainForm, when new break along tabs are detected.
    Public Property LabelDetails() As Collection(Of String)
        Get
            LabelDetails = m_cstrLabelDetails
        End Get
        Set(ByVal value As Collection(Of String))
            m_cstrLabelDetails = value
        End Set
    End Property
    ''' <summary>
    ''' Marker lines whose fields are separated by "|". Field 1 is the layer number and field 2 the
    ''' marker kind, as CreateErrorMarkerFile and ShowError read them.
    ''' </summary>
    Private m_cstrErrorMarkers As Collection(Of String)
    Public Property ErrorMarkers() As Collection(Of String)
        Get
            ErrorMarkers = m_cstrErrorMarkers
        End Get
        Set(ByVal value As Collection(Of String))
            m_cstrErrorMarkers = value
        End Set
    End Property
    Private m_cstrDFMResults As Collection(Of String)
    Public Property DFMResults() As Collection(Of String)
        Get
            DFMResults = m_cstrDFMResults
        End Get
        Set(ByVal value As Collection(Of String))
            m_cstrDFMResults = value
        End Set
    End Property
    ''' <summary>
    ''' Warning and error counters, overall and per cost level, are plain stored values with no
    ''' logic in this class. RecalculateErrorMargins, the hook that takes a cost type, does nothing
    ''' in the base.
    ''' </summary>
    Private m_WarningQty As Integer = 0
    Public Property WarningQty() As Integer
        Get
            WarningQty = m_WarningQty
        End Get
        Set(ByVal value As Integer)
            m_WarningQty = value
        End Set
    End Property
    Private m_ErrorQty As Integer = 0
    Public Property ErrorQty() As Integer
        Get
            ErrorQty = m_ErrorQty
        End Get
        Set(ByVal value As Integer)
            m_ErrorQty = value
        End Set
    End Property
    Private m_ErrorQty_LowestCost As Integer = 0
    Public Property ErrorQty_LowestCost() As Integer
        Get
            ErrorQty_LowestCost = m_ErrorQty_LowestCost
        End Get
        Set(ByVal value As Integer)
            m_ErrorQty_LowestCost = value
        End Set
    End Property
    Private m_ErrorQty_MediumCost As Integer = 0
    Public Property ErrorQty_MediumCost() As Integer
        Get
            ErrorQty_MediumCost = m_ErrorQty_MediumCost
        End Get
        Set(ByVal value As Integer)
            m_ErrorQty_MediumCost = value
        End Set
    End Property
    Private m_ErrorQty_HighestCost As Integer = 0
    Public Property ErrorQty_HighestCost() As Integer
        Get
            ErrorQty_HighestCost = m_ErrorQty_HighestCost
        End Get
        Set(ByVal value As Integer)
            m_ErrorQty_HighestCost = value
        End Set
    End Property
    Private m_WarningQty_LowestCost As Integer = 0
    Public Property WarningQty_LowestCost() As Integer
        Get
            WarningQty_LowestCost = m_WarningQty_LowestCost
        End Get
        Set(ByVal value As Integer)
            m_WarningQty_LowestCost = value
        End Set
    End Property
    Private m_WarningQty_MediumCost As Integer = 0
    Public Property WarningQty_MediumCost() As Integer
        Get
            WarningQty_MediumCost = m_WarningQty_MediumCost
        End Get
        Set(ByVal value As Integer)
            m_WarningQty_MediumCost = value
        End Set
    End Property
    Private m_WarningQty_HighestCost As Integer = 0
    Public Property WarningQty_HighestCost() As Integer
        Get
            WarningQty_HighestCost = m_WarningQty_HighestCost
        End Get
        Set(ByVal value As Integer)
            m_WarningQty_HighestCost = value
        End Set
    End Property
    Private m_SelectedCostType As String = ""
    Public Property SelectedCostType() As String
        Get
            SelectedCostType = m_SelectedCostType
        End Get
        Set(ByVal value As String)
            m_SelectedCostType = value
        End Set
    End Property
    Private m_AutoOrManual As String = ""
    Public Property AutoOrManual() As String
        Get
            AutoOrManual = m_AutoOrManual
        End Get
        Set(ByVal value As String)
            m_AutoOrManual = value
        End Set
    End Property
    Private m_StopAfter As String = ""
    Public Property StopAfter() As String
        Get
            StopAfter = m_StopAfter
        End Get
        Set(ByVal value As String)
            m_StopAfter = value
        End Set
    End Property
    Private m_DFMTitle As String = ""
    Public Property DFMTitle() As String
        Get
            DFMTitle = m_DFMTitle
        End Get
        Set(ByVal value As String)
            m_DFMTitle = value
        End Set
    End Property
    Private m_strXMLReportName As String = ""
    Public Property XMLReportName() As String
        Get
            XMLReportName = m_strXMLReportName
        End Get
        Set(ByVal value As String)
            m_strXMLReportName = value
        End Set
    End Property
    Private m_strXMZFormName As String = ""
    Public Property XMZFormName() As String
        Get
            XMZFormName = m_strXMZFormName
        End Get
        Set(ByVal value As String)
            m_strXMZFormName = value
        End Set
    End Property
    Private m_strEZPCBQuoteFileName As String = ""
    Public Property EZPCBQuoteFileName() As String
        Get
            EZPCBQuoteFileName = m_strEZPCBQuoteFileName
        End Get
        Set(ByVal value As String)
            m_strEZPCBQuoteFileName = value
        End Set
    End Property
    Private stopW As New Stopwatch
    Private m_PropertyToSet As String = ""
    Private m_PropertyValue As String = ""
    ''' <summary>
    ''' Raw XML from the host. GetXMLDocument raises SetEZPCBQuoteProperty with "GetXMLString" and
    ''' parses this field right afterwards. The handler must therefore assign XML_String before the
    ''' event returns; otherwise the previous XML is parsed again.
    ''' </summary>
    Friend m_XMLString As String = ""
    Public WriteOnly Property XML_String() As String
        Set(ByVal value As String)
            m_XMLString = value
        End Set
    End Property
    Private m_DirectToFloor_LockedFilesDirectoryName As String = ""
    Public Property DirectToFloor_LockedFilesDirectoryName() As String
        Get
            DirectToFloor_LockedFilesDirectoryName = m_DirectToFloor_LockedFilesDirectoryName
        End Get
        Set(ByVal value As String)
            m_DirectToFloor_LockedFilesDirectoryName = value
        End Set
    End Property
    ''' <summary>
    ''' These write-only properties let the host trigger methods by assignment. The value given here
    ''' goes to AssignDFMProperty, which does nothing unless a derived control overrides it.
    ''' </summary>
    Public WriteOnly Property SetDFMProperty() As String
        Set(ByVal value As String)
            AssignDFMProperty(value)
        End Set
    End Property
    ''' <summary>
    ''' Any assigned value is ignored; the assignment itself runs SaveAllVMEZData.
    ''' </summary>
    Public WriteOnly Property SAVMEZD() As String
        Set(ByVal value As String)
            SaveAllVMEZData()
        End Set
    End Property
    ''' <summary>
    ''' Any assigned value is ignored; the assignment itself runs ReadAllVMEZData.
    ''' </summary>
    Public WriteOnly Property RAVMEZD() As String
        Set(ByVal value As String)
            ReadAllVMEZData()
        End Set
    End Property

    ' Smart DFM
    Private cstrLayerNames As New Collection(Of String)
    ''' <summary>
    ''' Lines of the last GetUnits reply; only the first line is used.
    ''' </summary>
    Private cstrDFMResults As New Collection(Of String)
    ''' <summary>
    ''' LayerRGBColor texts gathered by ReorderViewMasterEZFiles. SetLayerColors expects each one as
    ''' "layer number, red, green, blue".
    ''' </summary>
    Private cstrRGBLayerColors As New Collection(Of String)
    Friend clrDrillData As System.Drawing.Color = System.Drawing.Color.FromArgb(0, 255, 255)
    Friend clrBoardOutline As System.Drawing.Color = System.Drawing.Color.FromArgb(255, 0, 0)
    Friend clrTopSilkScreen As System.Drawing.Color = System.Drawing.Color.FromArgb(255, 255, 0)
    Friend clrTopSolderMask As System.Drawing.Color = System.Drawing.Color.FromArgb(0, 127, 0)
    Friend clrTopCopper As System.Drawing.Color = System.Drawing.Color.FromArgb(255, 127, 0)
    Friend clr2 As System.Drawing.Color = System.Drawing.Color.FromArgb(127, 127, 127)
    Friend clr3 As System.Drawing.Color = System.Drawing.Color.FromArgb(127, 127, 127)
    Friend clr4 As System.Drawing.Color = System.Drawing.Color.FromArgb(127, 127, 127)
    Friend clr5 As System.Drawing.Color = System.Drawing.Color.FromArgb(127, 127, 127)
    Friend clrBottomCopper As System.Drawing.Color = System.Drawing.Color.FromArgb(127, 0, 127)
    Friend clrBottomSolderMask As System.Drawing.Color = System.Drawing.Color.FromArgb(0, 127, 0)
    Friend clrBottomSilkScreen As System.Drawing.Color = System.Drawing.Color.FromArgb(255, 255, 0)
    Friend clrInternalLayer_Signal As System.Drawing.Color = System.Drawing.Color.FromArgb(127, 0, 0)
    Friend clrInternalLayer_PowerOrGND As System.Drawing.Color = System.Drawing.Color.FromArgb(0, 0, 143)
    Private cstrColorPalette As New Collection(Of String)
    Private m_GraphicSketchLayerNumbers As String = ""
    Public Property GraphicSketchLayerNumbers() As String
        Get
            GraphicSketchLayerNumbers = m_GraphicSketchLayerNumbers
        End Get
        Set(ByVal value As String)
            m_GraphicSketchLayerNumbers = value
        End Set
    End Property
    Private m_GraphicSketchParameters As String = ""
    Public Property GraphicSketchParameters() As String
        Get
            GraphicSketchParameters = m_GraphicSketchParameters
        End Get
        Set(ByVal value As String)
            m_GraphicSketchParameters = value
        End Set
    End Property
    Friend m_QuoteMode As String = ""
    Public Property QuoteMode() As String
        Get
            QuoteMode = m_QuoteMode
        End Get
        Set(ByVal value As String)
            m_QuoteMode = value
        End Set
    End Property
    Friend m_DFMSummaryDataSource As String = ""
    Public Property DFMSummaryDataSource() As String
        Get
            DFMSummaryDataSource = m_DFMSummaryDataSource
        End Get
        Set(ByVal value As String)
            m_DFMSummaryDataSource = value
        End Set
    End Property
    ' Smart DFM
    ' Smart DFM Class
    Friend m_DFMRuleSetCulture As System.Globalization.CultureInfo = Nothing
    ''' <summary>
    ''' Reads back the culture name, or an empty string when none is set. Assigning a name the
    ''' runtime does not know makes the CultureInfo constructor throw.
    ''' </summary>
    Public Property DFMRuleSetCultureName() As String
        Get
            If Not m_DFMRuleSetCulture Is Nothing Then
                DFMRuleSetCultureName = m_DFMRuleSetCulture.Name

            Else
                DFMRuleSetCultureName = ""
            End If
        End Get
        Set(ByVal Value As String)
            m_DFMRuleSetCulture = New System.Globalization.CultureInfo(Value)
        End Set
    End Property
    Private m_VendorName As String = ""
    Public Property VendorName() As String
        Get
            VendorName = m_VendorName
        End Get
        Set(ByVal value As String)
            m_VendorName = value
        End Set
    End Property
    Private m_VendorID As String = ""
    Public Property VendorID() As String
        Get
            VendorID = m_VendorID
        End Get
        Set(ByVal value As String)
            m_VendorID = value
        End Set
    End Property
    Private m_RuleSetName As String = ""
    Public Property RuleSetName() As String
        Get
            RuleSetName = m_RuleSetName
        End Get
        Set(ByVal value As String)
            m_RuleSetName = value
        End Set
    End Property
    Private m_RuleSetID As String = ""
    Public Property RuleSetID() As String
        Get
            RuleSetID = m_RuleSetID
        End Get
        Set(ByVal value As String)
            m_RuleSetID = value
        End Set
    End Property
    Private m_RuleSetType As String = ""
    Public Property RuleSetType() As String
        Get
            RuleSetType = m_RuleSetType
        End Get
        Set(ByVal value As String)
            m_RuleSetType = value
        End Set
    End Property
    Private m_MinDLLReq As String = ""
    Public Property MinDLLReq() As String
        Get
            MinDLLReq = m_MinDLLReq
        End Get
        Set(ByVal value As String)
            m_MinDLLReq = value
        End Set
    End Property
    Private m_RuleSetVersion As String = ""
    Public Property RuleSetVersion() As String
        Get
            RuleSetVersion = m_RuleSetVersion
        End Get
        Set(ByVal value As String)
            m_RuleSetVersion = value
        End Set
    End Property
    Private m_MinimumPCBSizeXAxis As String = ""
    Public Property MinimumPCBSizeXAxis() As String
        Get
            MinimumPCBSizeXAxis = m_MinimumPCBSizeXAxis
        End Get
        Set(ByVal value As String)
            m_MinimumPCBSizeXAxis = value
        End Set
    End Property
    Private m_MaximumPCBSizeXAxis As String = ""
    Public Property MaximumPCBSizeXAxis() As String
        Get
            MaximumPCBSizeXAxis = m_MaximumPCBSizeXAxis
        End Get
        Set(ByVal value As String)
            m_MaximumPCBSizeXAxis = value
        End Set
    End Property
    Private m_MinimumPCBSizeYAxis As String = ""
    Public Property MinimumPCBSizeYAxis() As String
        Get
            MinimumPCBSizeYAxis = m_MinimumPCBSizeYAxis
        End Get
        Set(ByVal value As String)
            m_MinimumPCBSizeYAxis = value
        End Set
    End Property
    Private m_MaximumPCBSizeYAxis As String = ""
    Public Property MaximumPCBSizeYAxis() As String
        Get
            MaximumPCBSizeYAxis = m_MaximumPCBSizeYAxis
        End Get
        Set(ByVal value As String)
            m_MaximumPCBSizeYAxis = value
        End Set
    End Property
    Private m_MinimumPCBArea As String = ""
    Public Property MinimumPCBArea() As String
        Get
            MinimumPCBArea = m_MinimumPCBArea
        End Get
        Set(ByVal value As String)
            m_MinimumPCBArea = value
        End Set
    End Property
    Private m_MaximumPCBArea As String = ""
    Public Property MaximumPCBArea() As String
        Get
            MaximumPCBArea = m_MaximumPCBArea
        End Get
        Set(ByVal value As String)
            m_MaximumPCBArea = value
        End Set
    End Property
    Private m_CoreMaterials() As String
    Public Property CoreMaterials() As String()
        Get
            CoreMaterials = m_CoreMaterials
        End Get
        Set(ByVal value As String())
            m_CoreMaterials = value
        End Set
    End Property
    Private m_SurfaceFinishes() As String
    Public Property SurfaceFinishes() As String()
        Get
            SurfaceFinishes = m_SurfaceFinishes
        End Get
        Set(ByVal value As String())
            m_SurfaceFinishes = value
        End Set
    End Property
    Private m_LayerCounts() As String
    Public Property LayerCounts() As String()
        Get
            LayerCounts = m_LayerCounts
        End Get
        Set(ByVal value As String())
            m_LayerCounts = value
        End Set
    End Property
    Private m_BoardThicknesses() As String
    Public Property BoardThicknesses() As String()
        Get
            BoardThicknesses = m_BoardThicknesses
        End Get
        Set(ByVal value As String())
            m_BoardThicknesses = value
        End Set
    End Property
    Private m_CopperWeights() As String
    Public Property CopperWeights() As String()
        Get
            CopperWeights = m_CopperWeights
        End Get
        Set(ByVal value As String())
            m_CopperWeights = value
        End Set
    End Property
    Private m_MaximumHoleDensity As String = ""
    Public Property MaximumHoleDensity() As String
        Get
            MaximumHoleDensity = m_MaximumHoleDensity
        End Get
        Set(ByVal value As String)
            m_MaximumHoleDensity = value
        End Set
    End Property
    Private m_HoleDensitySurcharge As String = ""
    Public Property HoleDensitySurcharge() As String
        Get
            HoleDensitySurcharge = m_HoleDensitySurcharge
        End Get
        Set(ByVal value As String)
            m_HoleDensitySurcharge = value
        End Set
    End Property
    Private m_MinimumEdgeClearance_Outer As String = ""
    Public Property MinimumEdgeClearance_Outer() As String
        Get
            MinimumEdgeClearance_Outer = m_MinimumEdgeClearance_Outer
        End Get
        Set(ByVal value As String)
            m_MinimumEdgeClearance_Outer = value
        End Set
    End Property
    Private m_MinimumDrillClearance_Outer As String = ""
    Public Property MinimumDrillClearance_Outer() As String
        Get
            MinimumDrillClearance_Outer = m_MinimumDrillClearance_Outer
        End Get
        Set(ByVal value As String)
            m_MinimumDrillClearance_Outer = value
        End Set
    End Property
    Private m_MinimumDrillPad_Outer As String = ""
    Public Property MinimumDrillPad_Outer() As String
        Get
            MinimumDrillPad_Outer = m_MinimumDrillPad_Outer
        End Get
        Set(ByVal value As String)
            m_MinimumDrillPad_Outer = value
        End Set
    End Property
    Private m_MinimumEdgeClearance_Inner As String = ""
    Public Property MinimumEdgeClearance_Inner() As String
        Get
            MinimumEdgeClearance_Inner = m_MinimumEdgeClearance_Inner
        End Get
        Set(ByVal value As String)
            m_MinimumEdgeClearance_Inner = value
        End Set
    End Property
    Private m_MinimumDrillClearance_Inner As String = ""
    Public Property MinimumDrillClearance_Inner() As String
        Get
            MinimumDrillClearance_Inner = m_MinimumDrillClearance_Inner
        End Get
        Set(ByVal value As String)
            m_MinimumDrillClearance_Inner = value
        End Set
    End Property
    ''' <summary>
    ''' Hole range records separated by "*". Each record has "|" fields for type, small diameter,
    ''' large diameter and value, which CreateHoleRangeCollection parses.
    ''' </summary>
    Private m_MARandMDCHoleRanges As String = ""
    Public Property MARandMDCHoleRanges() As String
        Get
            MARandMDCHoleRanges = m_MARandMDCHoleRanges
        End Get
        Set(ByVal value As String)
            m_MARandMDCHoleRanges = value
        End Set
    End Property
    Private m_MinimumDrillPad_Inner As String = ""
    Public Property MinimumDrillPad_Inner() As String
        Get
            MinimumDrillPad_Inner = m_MinimumDrillPad_Inner
        End Get
        Set(ByVal value As String)
            m_MinimumDrillPad_Inner = value
        End Set
    End Property
    Private m_MinimumCharacterThickness_Error As String = ""
    Public Property MinimumCharacterThickness_Error() As String
        Get
            MinimumCharacterThickness_Error = m_MinimumCharacterThickness_Error
        End Get
        Set(ByVal value As String)
            m_MinimumCharacterThickness_Error = value
        End Set
    End Property
    Private m_MinimumCharacterThickness_Warning As String = ""
    Public Property MinimumCharacterThickness_Warning() As String
        Get
            MinimumCharacterThickness_Warning = m_MinimumCharacterThickness_Warning
        End Get
        Set(ByVal value As String)
            m_MinimumCharacterThickness_Warning = value
        End Set
    End Property
    Private m_MinimumCharacterSpacing_Error As String = ""
    Public Property MinimumCharacterSpacing_Error() As String
        Get
            MinimumCharacterSpacing_Error = m_MinimumCharacterSpacing_Error
        End Get
        Set(ByVal value As String)
            m_MinimumCharacterSpacing_Error = value
        End Set
    End Property
    Private m_MinimumCharacterSpacing_Warning As String = ""
    Public Property MinimumCharacterSpacing_Warning() As String
        Get
            MinimumCharacterSpacing_Warning = m_MinimumCharacterSpacing_Warning
        End Get
        Set(ByVal value As String)
            m_MinimumCharacterSpacing_Warning = value
        End Set
    End Property
    Private m_MinimumWebStraights_Warning As String = ""
    Public Property MinimumWebStraights_Warning() As String
        Get
            MinimumWebStraights_Warning = m_MinimumWebStraights_Warning
        End Get
        Set(ByVal value As String)
            m_MinimumWebStraights_Warning = value
        End Set
    End Property
    Private m_MinimumWebRounds_Warning As String = ""
    Public Property MinimumWebRounds_Warning() As String
        Get
            MinimumWebRounds_Warning = m_MinimumWebRounds_Warning
        End Get
        Set(ByVal value As String)
            m_MinimumWebRounds_Warning = value
        End Set
    End Property
    Private m_MinimumTraceWidths() As String
    Public Property MinimumTraceWidths() As String()
        Get
            MinimumTraceWidths = m_MinimumTraceWidths
        End Get
        Set(ByVal value As String())
            m_MinimumTraceWidths = value
        End Set
    End Property
    Private m_MinimumSpacings() As String
    Public Property MinimumSpacings() As String()
        Get
            MinimumSpacings = m_MinimumSpacings
        End Get
        Set(ByVal value As String())
            m_MinimumSpacings = value
        End Set
    End Property
    Private m_StopOnSilkScreenWarnings As String = ""
    Public Property StopOnSilkScreenWarnings() As String
        Get
            StopOnSilkScreenWarnings = m_StopOnSilkScreenWarnings
        End Get
        Set(ByVal value As String)
            m_StopOnSilkScreenWarnings = value
        End Set
    End Property
    Private m_StopOnSolderMaskWarnings As String = ""
    Public Property StopOnSolderMaskWarnings() As String
        Get
            StopOnSolderMaskWarnings = m_StopOnSolderMaskWarnings
        End Get
        Set(ByVal value As String)
            m_StopOnSolderMaskWarnings = value
        End Set
    End Property
    Private m_SilkScreenProcesses() As String
    Public Property SilkScreenProcesses() As String()
        Get
            SilkScreenProcesses = m_SilkScreenProcesses
        End Get
        Set(ByVal value As String())
            m_SilkScreenProcesses = value
        End Set
    End Property
    Private m_SolderMaskProcesses() As String
    Public Property SolderMaskProcesses() As String()
        Get
            SolderMaskProcesses = m_SolderMaskProcesses
        End Get
        Set(ByVal value As String())
            m_SolderMaskProcesses = value
        End Set
    End Property
    Private m_AllowedDrillSizes() As String
    Public Property AllowedDrillSizes() As String()
        Get
            AllowedDrillSizes = m_AllowedDrillSizes
        End Get
        Set(ByVal value As String())
            m_AllowedDrillSizes = value
        End Set
    End Property
    Private m_AllowedRoutSizes() As String
    Public Property AllowedRoutSizes() As String()
        Get
            AllowedRoutSizes = m_AllowedRoutSizes
        End Get
        Set(ByVal value As String())
            m_AllowedRoutSizes = value
        End Set
    End Property
    Private m_DefaultRoutSizes() As String
    Public Property DefaultRoutSizes() As String()
        Get
            DefaultRoutSizes = m_DefaultRoutSizes
        End Get
        Set(ByVal value As String())
            m_DefaultRoutSizes = value
        End Set
    End Property
    Private m_PlatedRoutDefaultSize As String = ""
    Public Property PlatedRoutDefaultSize() As String
        Get
            PlatedRoutDefaultSize = m_PlatedRoutDefaultSize
        End Get
        Set(ByVal value As String)
            m_PlatedRoutDefaultSize = value
        End Set
    End Property
    Private m_NonPlatedRoutDefaultSize As String = ""
    Public Property NonPlatedRoutDefaultSize() As String
        Get
            NonPlatedRoutDefaultSize = m_NonPlatedRoutDefaultSize
        End Get
        Set(ByVal value As String)
            m_NonPlatedRoutDefaultSize = value
        End Set
    End Property
    Private m_HoleRangeLow As String = ""
    Public Property HoleRangeLow() As String
        Get
            HoleRangeLow = m_HoleRangeLow
        End Get
        Set(ByVal value As String)
            m_HoleRangeLow = value
        End Set
    End Property
    Private m_MinimumHoleSpacing_Low_Warning As String = ""
    Public Property MinimumHoleSpacing_Low_Warning() As String
        Get
            MinimumHoleSpacing_Low_Warning = m_MinimumHoleSpacing_Low_Warning
        End Get
        Set(ByVal value As String)
            m_MinimumHoleSpacing_Low_Warning = value
        End Set
    End Property
    Private m_MinimumHoleSpacing_Low_Error As String = ""
    Public Property MinimumHoleSpacing_Low_Error() As String
        Get
            MinimumHoleSpacing_Low_Error = m_MinimumHoleSpacing_Low_Error
        End Get
        Set(ByVal value As String)
            m_MinimumHoleSpacing_Low_Error = value
        End Set
    End Property
    Private m_HoleRangeHigh As String = ""
    Public Property HoleRangeHigh() As String
        Get
            HoleRangeHigh = m_HoleRangeHigh
        End Get
        Set(ByVal value As String)
            m_HoleRangeHigh = value
        End Set
    End Property
    Private m_MinimumHoleSpacing_High_Warning As String = ""
    Public Property MinimumHoleSpacing_High_Warning() As String
        Get
            MinimumHoleSpacing_High_Warning = m_MinimumHoleSpacing_High_Warning
        End Get
        Set(ByVal value As String)
            m_MinimumHoleSpacing_High_Warning = value
        End Set
    End Property
    Private m_MinimumHoleSpacing_High_Error As String = ""
    Public Property MinimumHoleSpacing_High_Error() As String
        Get
            MinimumHoleSpacing_High_Error = m_MinimumHoleSpacing_High_Error
        End Get
        Set(ByVal value As String)
            m_MinimumHoleSpacing_High_Error = value
        End Set
    End Property

    ''' <summary>
    ''' The base answer is False; a derived control overrides this to have itself skipped.
    ''' </summary>
    Public Overridable Function ControlShouldBeSkipped() As Boolean
        Return False
    End Function
    ''' <summary>
    ''' The base hooks here and below do nothing. Derived controls override them to load their
    ''' settings, start a step or accept a property value.
    ''' </summary>
    Public Overridable Sub LoadDFMControlFromFormReport(ByVal strControlText As String)

    End Sub
    Public Overridable Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)

    End Sub
    Friend Overridable Sub AssignDFMProperty(ByVal strValue As String)

    End Sub
    ''' <summary>
    ''' The base returns an empty list, so callers can iterate the result without a Nothing check.
    ''' </summary>
    Public Overridable Function GetDFMControlParameters() As Collection(Of String)
        Dim cstrParameters As New Collection(Of String)
        Return cstrParameters
    End Function
    ''' <summary>
    ''' Handles the host's reply to a rule string. DoDFM_EventArgument is the rule that was sent,
    ''' and strReturnedFromVMEZQ is the reply text. The first comma field picks the action, and
    ''' replies to words not listed below are ignored.
    ''' </summary>
    Public Overridable Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)
        Dim strTicklerWord As String = ""
        Dim astrTicklerWordParts() As String

        ' Do some tickle word detection.
        If DoDFM_EventArgument.IndexOf(","c) = -1 Then
            ' A rule with no comma, such as GetUnits, is used whole as the word.
            strTicklerWord = DoDFM_EventArgument
        Else
            ' With commas, the first field is the word, and for SaveBinFile or LoadBinFile the
            ' second field is the file. For example, "SaveBinFile, T\TopCopper.bin, All, True, 3"
            ' gives the word SaveBinFile and the file T\TopCopper.bin.
            astrTicklerWordParts = DoDFM_EventArgument.Split(","c)
            strTicklerWord = astrTicklerWordParts(0).Trim
            If strTicklerWord = "SaveBinFile" Then
                strInputFileName = astrTicklerWordParts(1).Trim

            ElseIf strTicklerWord = "LoadBinFile" Then
                strInputFileName = astrTicklerWordParts(1).Trim
            End If
        End If

        ' Determine which Tickler Word that was sent out.
        Select Case strTicklerWord
            Case "GetF10LayerNames"
                ' Replaces the layer list with the reply lines. SaveAllVMEZData and
                ' ReadAllVMEZData send this word and then read cstrLayerNames, so they depend on
                ' this branch running inside the event.
                If cstrLayerNames.Count <> 0 Then cstrLayerNames.Clear()
                cstrLayerNames = ReadDFMResultsFile(strReturnedFromVMEZQ)

            Case "GetUnits"
                If cstrDFMResults.Count <> 0 Then cstrDFMResults.Clear()
                cstrDFMResults = ReadDFMResultsFile(strReturnedFromVMEZQ)
                If cstrDFMResults.Count <> 0 Then
                    ' Only the first reply line is kept as the unit name; an empty reply leaves
                    ' strVMEZUnits as it was.
                    strVMEZUnits = cstrDFMResults(0).Trim
                    Select Case strVMEZUnits
                        Case "inch"
                            strVMEZUnits = "in"

                        Case Else
                            ' Do nothing

                    End Select
                End If

            Case "LoadBinFile"
                ' After a LoadBinFile, the regenerated Temp.bin in the temp folder is removed,
                ' which lets the next layer be rebuilt under the same name.
                Dim strEZPCBTempFolder As String = TempDirectory

                Dim strReroutedOutputFile As String = strEZPCBTempFolder & "\" & "Temp.bin"
                Dim i As Integer = 1
                ' i counts attempts from 1. A success jumps it to 5, and each failure adds 1 and
                ' waits 50 ms, so the delete is tried at most four times and only the fourth
                ' failure is shown.
                While i <> 5
                    Try
                        If System.IO.File.Exists(strReroutedOutputFile) Then
                            System.IO.File.Delete(strReroutedOutputFile)
                        End If
                        i = 5
                    Catch ex As Exception
                        i += 1
                        System.Threading.Thread.Sleep(50)
                        If i = 5 Then
                            MessageBox.Show(ex.Message)
                        End If
                    End Try
                End While

            Case "SaveBinFile"
                ' A missing file marks the save as failed and returns before splitting, so
                ' SaveAllVMEZData can send the request again. The message appears on every failed
                ' try.
                If File.Exists(strInputFileName) = False Then
                    blnBinFileSaveFailed = True
                    MessageBox.Show("Saving of the following bin file failed:" & vbCrLf & vbCrLf & _
                                    "  Smart DFM will attempt to save the file again.", "File Save Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
                ' An existing file is split into encoded part files and then deleted by
                ' SaveEncodedBinFile.
                SaveEncodedBinFile(strInputFileName)
        End Select
    End Sub
    Public Overridable Function DetermineDFMStatus() As String
        Return "Question"
    End Function
    ''' <summary>
    ''' Turns a reply text into trimmed lines. Splitting on line feeds and trimming each piece also
    ''' drops the carriage return of CRLF endings. Only a single empty last line is removed:
    ''' "a\r\nb\r\n" gives a and b, an empty string gives an empty collection, and blank lines in
    ''' the middle are kept.
    ''' </summary>
    Public Function ReadDFMResultsFile(ByVal strData As String) As Collection(Of String)
        Dim cstrDFMResults As New Collection(Of String)
        Dim astrResultData() As String = strData.Split(ControlChars.Lf)
        For i As Integer = 0 To astrResultData.GetUpperBound(0)
            cstrDFMResults.Add(astrResultData(i).Trim)
        Next
        If cstrDFMResults.Count > 0 Then
            Dim j As Integer = cstrDFMResults.Count - 1
            If cstrDFMResults(j) = "" Then
                cstrDFMResults.RemoveAt(j)
            End If
        End If
        Return cstrDFMResults
    End Function
    ''' <summary>
    ''' Returns, unchanged, the lines whose first comma field is Error; GetWarningCollection does
    ''' the same for Warning. Both overwrite the shared strNext and astrNextParts.
    ''' </summary>
    Friend Function GetErrorCollection(ByVal cstrDFMResults As Collection(Of String)) As Collection(Of String)
        Dim cstrErrorList As New Collection(Of String)
        For Each strNext In cstrDFMResults
            astrNextParts = strNext.Split(","c)
            If astrNextParts(0).Trim = "Error" Then
                cstrErrorList.Add(strNext)
            End If
        Next
        Return cstrErrorList
    End Function
    Friend Function GetWarningCollection(ByVal cstrDFMResults As Collection(Of String)) As Collection(Of String)
        Dim cstrWarningList As New Collection(Of String)
        For Each strNext In cstrDFMResults
            astrNextParts = strNext.Split(","c)
            If astrNextParts(0).Trim = "Warning" Then
                cstrWarningList.Add(strNext)
            End If
        Next
        Return cstrWarningList
    End Function
    Friend Overridable Sub CreateErrorMarkerCollection()

    End Sub
    ''' <summary>
    ''' Writes the markers from intStartIndex to intEndIndex, zero-based and inclusive, into the
    ''' temp folder. The header counts the whole collection, not just the written range. Returns
    ''' "OK", or "Error" after a message if writing or indexing fails.
    ''' </summary>
    Friend Function CreateErrorMarkerFile(ByVal cstrErrorMarkers As Collection(Of String), ByVal intStartIndex As Integer, ByVal intEndIndex As Integer, _
                                          ByVal strMarkerFileName As String) As String
        Dim srErrors As System.IO.StreamWriter = Nothing
        Try
            srErrors = New System.IO.StreamWriter(TempDirectory & "\" & strMarkerFileName)
            ' The header carries the local date and time in short form.
            srErrors.WriteLine(cstrErrorMarkers.Count & " Error Markers" & " created on " & Now.ToShortDateString & ", " & Now.ToShortTimeString)
            For intLoop = intStartIndex To intEndIndex
                strNext = cstrErrorMarkers(intLoop)
                ' Position and Arrow markers are rewritten without field 0, as comma lists of four
                ' and six fields; "3|2|Position|1.0|2.0" becomes "2, Position, 1.0, 2.0". Other
                ' marker kinds are written as they came, still separated by bars.
                astrNextParts = strNext.Split("|"c)
                Select Case astrNextParts(2).Trim
                    Case "Position"
                        strNext = astrNextParts(1).Trim & ", " & astrNextParts(2).Trim & ", " & astrNextParts(3).Trim & ", " & astrNextParts(4).Trim
                    Case "Arrow"
                        strNext = astrNextParts(1).Trim & ", " & astrNextParts(2).Trim & ", " & astrNextParts(3).Trim & ", " & astrNextParts(4).Trim _
                            & ", " & astrNextParts(5).Trim & ", " & astrNextParts(6).Trim
                End Select
                srErrors.WriteLine(strNext)
            Next
            srErrors.Close()
            Return "OK"
        Catch err As Exception
            If srErrors IsNot Nothing Then srErrors.Close()
            MessageBox.Show(err.Message, "Error Occurred While Writing Error Markers", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return "Error"
        End Try
    End Function
    ''' <summary>
    ''' Shows one marker in the host. intErrorNumber counts from 1, so the first marker is number 1,
    ''' and field 1 of the marker is its layer number.
    ''' </summary>
    Friend Overridable Function ShowError(ByVal cstrErrorMarkers As Collection(Of String), ByVal intErrorNumber As Integer) As String
        Dim strErrorLine As String = cstrErrorMarkers(intErrorNumber - 1)
        Dim astrParts() As String = strErrorLine.Split("|"c)
        strErrorLayerNumber = astrParts(1).Trim

        ' First limits the display to the marker's layer, then sends the marker itself as a rule.
        WF_DFMResults("", "SetLayerVisibility, Only, " & strErrorLayerNumber)

        Try
            strErrorLine = strErrorLine.Replace("|"c, ","c) 'The ErrorMarkers.txt uses "|" to separate elements, VMEZQ uses ",". 
            WF_DFMResults("", strErrorLine)
            WF_DFMResults("Yes", "")   ' It is imperative that the last DFMRule sent to VMEZQ be de-registered.  Do NOT remove this line!!!!
            Return "OK"
        Catch err As Exception
            MessageBox.Show(err.Message, "Error occured while trying to ""Show Next Error""", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return "Error"
        End Try
    End Function
    Public Overridable Sub RecalculateErrorMargins(ByVal strCostType As String)

    End Sub
    ''' <summary>
    ''' Returns the name field of the first line whose number field equals strLayerNumber, or an
    ''' empty string if no line matches.
    ''' </summary>
    Public Function GetLayerNameOf(ByVal strLayerNumber As String, ByVal cstrLayerNames As Collection(Of String)) As String
        Dim strLayerName As String = ""
        Dim strNext As String = ""
        Dim astrNextParts() As String
        For Each strNext In cstrLayerNames
            astrNextParts = strNext.Split(","c)
            If astrNextParts(0).Trim = strLayerNumber Then
                strLayerName = astrNextParts(1).Trim
                Exit For
            End If
        Next
        Return strLayerName
    End Function
    ''' <summary>
    ''' Finds a layer number by name, first by an exact match on the name field. For the standard
    ''' names listed below it then tries matching field 2 against a three-letter type code. A name
    ''' that matches neither way returns an empty string.
    ''' </summary>
    Public Function GetLayerNumberOf(ByVal strLayerName As String, ByVal cstrLayerNames As Collection(Of String)) As String
        Dim strLayerNumber As String = ""
        Dim strAlternateLayerType As String = ""
        Dim strF10Layer As String
        Dim strNext As String
        Dim astrNextParts() As String

        Select Case strLayerName
            Case "Drill"
                strAlternateLayerType = "DRI"

            Case "PlatedDrills"
                strAlternateLayerType = "PTH"

            Case "NonPlatedDrills"
                strAlternateLayerType = "NTH"

            Case "PlatedInternalRouts"
                strAlternateLayerType = "RPI"

            Case "NonPlatedInternalRouts"
                strAlternateLayerType = "RNI"

            Case "BoardOutline"
                strAlternateLayerType = "BOL"

            Case "TopCopper"
                strAlternateLayerType = "CPU"

            Case "TopSilkScreen"
                strAlternateLayerType = "SKU"

            Case "TopSolderMask"
                strAlternateLayerType = "MSU"

            Case "BottomSolderMask"
                strAlternateLayerType = "MSL"

            Case "BottomSilkScreen"
                strAlternateLayerType = "SKL"

            Case "BottomCopper"
                strAlternateLayerType = "CPL"
        End Select

        strF10Layer = ""
        strNext = ""
        ' A direct name match wins; a list line "1, TopCopper, CPU" returns "1" for TopCopper
        ' straight away.
        For Each strNext In cstrLayerNames
            astrNextParts = strNext.Split(","c)
            If astrNextParts(1).Trim = strLayerName Then
                strLayerNumber = astrNextParts(0).Trim
                Return strLayerNumber
            End If
        Next
        ' Reached only when no name matched. A line such as "1, Layer1, CPU" then still returns
        ' "1" for TopCopper through its type code.
        If strLayerNumber = "" Then
            If strAlternateLayerType <> "" Then
                For Each strNext In cstrLayerNames
                    astrNextParts = strNext.Split(","c)
                    strF10Layer = astrNextParts(2).Trim
                    If strF10Layer = strAlternateLayerType Then
                        strLayerNumber = astrNextParts(0).Trim

                        Return strLayerNumber
                    End If
                Next
            End If
        End If
        Return strLayerNumber
    End Function
    ''' <summary>
    ''' Returns field 2, the type code, of the first line with the given number, or an empty string
    ''' when no line matches.
    ''' </summary>
    Friend Function GetLayerTypeOf(ByVal strLayerNumber As String, ByVal cstrLayerNames As Collection(Of String)) As String
        Dim strLayerType As String = ""
        Dim strNext As String = ""
        Dim astrNextParts() As String
        For Each strNext In cstrLayerNames
            astrNextParts = strNext.Split(","c)
            If astrNextParts(0).Trim = strLayerNumber Then
                strLayerType = astrNextParts(2).Trim
                Exit For
            End If
        Next
        Return strLayerType
    End Function
    ''' <summary>
    ''' Returns field 3, the polarity, of the first line with the given number, or an empty string
    ''' when no line matches.
    ''' </summary>
    Friend Function GetLayerPolarityOf(ByVal strLayerNumber As String, ByVal cstrLayerNames As Collection(Of String)) As String
        Dim strLayerPolarity As String = ""
        Dim strNext As String = ""
        Dim astrNextParts() As String
        For Each strNext In cstrLayerNames
            astrNextParts = strNext.Split(","c)
            If astrNextParts(0).Trim = strLayerNumber Then
                strLayerPolarity = astrNextParts(3).Trim
                Exit For
            End If
        Next
        Return strLayerPolarity
    End Function
    ''' <summary>
    ''' Returns field 4, the scratch setting, of the first line with the given number, or an empty
    ''' string when no line matches.
    ''' </summary>
    Friend Function GetLayerScratchOf(ByVal strLayerNumber As String, ByVal cstrLayerNames As Collection(Of String)) As String
        Dim strLayerScratch As String = ""
        Dim strNext As String = ""
        Dim astrNextParts() As String
        For Each strNext In cstrLayerNames
            astrNextParts = strNext.Split(","c)
            If astrNextParts(0).Trim = strLayerNumber Then
                strLayerScratch = astrNextParts(4).Trim
                Exit For
            End If
        Next
        Return strLayerScratch
    End Function
    ''' <summary>
    ''' Builds the ordered list of form tab names for the board from the form XML and
    ''' strSelectedSpec. The order is outline first, then the drill and rout tabs whose flags are
    ''' True, top silk and mask, the copper tabs, and finally bottom mask and silk. Also refreshes
    ''' intNumberOfBoardLayers.
    ''' </summary>
    Friend Function GetLayerNames(ByVal strSelectedSpec As String) As Collection(Of String)
        Dim blnHasPlatedThroughHoles As Boolean = False
        Dim blnHasNonPlatedThroughHoles As Boolean = False
        Dim blnHasPlatedInternalRouts As Boolean = False
        Dim blnHasNonPlatedInternalRouts As Boolean = False
        Dim strTopSilkScreenColor As String = ""
        Dim strBottomSilkScreenColor As String = ""
        Dim strTopSolderMaskColor As String = ""
        Dim strBottomSolderMaskColor As String = ""
        Dim xmlDOM As New System.Xml.XmlDocument
        xmlDOM = GetXMLDocument(XMZFormName)

        Dim xmlGeneral_PCB_Info As XmlNode = XMLReportFile.GetXMLNode(xmlDOM, "DFMRules, General_PCB_Info")
        ' The code treats getting the document element back as the section being absent; the board
        ' details then keep their defaults.
        If xmlGeneral_PCB_Info Is xmlDOM.DocumentElement Then
            ' Do nothing here.  
            ' All calling subs should check for this return value.
        Else
            If xmlGeneral_PCB_Info.HasChildNodes Then
                For Each xmlNextChild As XmlNode In xmlGeneral_PCB_Info.ChildNodes
                    Select Case xmlNextChild.Name
                        Case "NumberOfBoardLayers"
                            If xmlNextChild.InnerText <> "" Then
                                Try
                                    ' A count that is not an integer shows a message and leaves
                                    ' intNumberOfBoardLayers at its previous value.
                                    intNumberOfBoardLayers = CInt(xmlNextChild.InnerText)

                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                End Try

                            End If

                        Case "SilkScreenColorTop"
                            If xmlNextChild.InnerText <> "" Then strTopSilkScreenColor = xmlNextChild.InnerText

                        Case "SilkScreenColorBottom"
                            If xmlNextChild.InnerText <> "" Then strBottomSilkScreenColor = xmlNextChild.InnerText

                        Case "SolderMaskTop"
                            If xmlNextChild.InnerText <> "" Then strTopSolderMaskColor = xmlNextChild.InnerText

                        Case "SolderMaskBottom"
                            If xmlNextChild.InnerText <> "" Then strBottomSolderMaskColor = xmlNextChild.InnerText

                    End Select
                Next
            End If
        End If

        Dim xmlSelect_Specs As XmlNode = XMLReportFile.GetXMLNode(xmlDOM, "DFMRules, Select_Specs")
        If xmlSelect_Specs Is xmlDOM.DocumentElement Then
            ' Do nothing here.  
            ' All calling subs should check for this return value.
        Else
            If xmlSelect_Specs.HasChildNodes Then
                For Each xmlNextChild As XmlNode In xmlSelect_Specs.ChildNodes
                    Select Case xmlNextChild.Name
                        Case "SelectedSpec"
                            ' Do nothing
                        Case "ContainsPlatedThroughHoles"
                            ' Each flag accepts only the exact texts True and False. Anything else
                            ' shows a message and leaves the flag False.
                            Select Case xmlNextChild.InnerText
                                Case "True"
                                    blnHasPlatedThroughHoles = True
                                Case "False"
                                    blnHasPlatedThroughHoles = False
                                Case Else
                                    MessageBox.Show("Additional cases need to be handled in DFMUserControl; GetLayerNames;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select

                        Case "ContainsNonPlatedThroughHoles"
                            Select Case xmlNextChild.InnerText
                                Case "True"
                                    blnHasNonPlatedThroughHoles = True
                                Case "False"
                                    blnHasNonPlatedThroughHoles = False
                                Case Else
                                    MessageBox.Show("Additional cases need to be handled in DFMUserControl; GetLayerNames;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select

                        Case "ContainsPlatedInternalRouts"
                            Select Case xmlNextChild.InnerText
                                Case "True"
                                    blnHasPlatedInternalRouts = True
                                Case "False"
                                    blnHasPlatedInternalRouts = False
                                Case Else
                                    MessageBox.Show("Additional cases need to be handled in DFMUserControl; GetLayerNames;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select

                        Case "ContainsNonPlatedInternalRouts"
                            Select Case xmlNextChild.InnerText
                                Case "True"
                                    blnHasNonPlatedInternalRouts = True
                                Case "False"
                                    blnHasNonPlatedInternalRouts = False
                                Case Else
                                    MessageBox.Show("Additional cases need to be handled in DFMUserControl; GetLayerNames;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select

                        ' Any other child name under Select_Specs also shows a message, so new
                        ' nodes there must be added to this Select.
                        Case Else
                            MessageBox.Show("Additional cases need to be handled in DFMUserControl; GetLayerNames;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Select
                Next
            End If
        End If

        Dim cstrLayerNames As New Collection(Of String)
        cstrLayerNames.Add("Board Outline")
        If blnHasPlatedThroughHoles = True Then cstrLayerNames.Add("Plated Drills")
        If blnHasNonPlatedThroughHoles = True Then cstrLayerNames.Add("NonPlated Drills")
        If blnHasPlatedInternalRouts = True Then cstrLayerNames.Add("Plated Internal Routs")
        If blnHasNonPlatedInternalRouts = True Then cstrLayerNames.Add("NonPlated Internal Routs")
        ' A silk or mask tab is left out only when the colour text is exactly None. A missing or
        ' empty colour node leaves the text empty, so the tab is still added.
        If strTopSilkScreenColor <> "None" Then cstrLayerNames.Add("Top SilkScreen")
        If strTopSolderMaskColor <> "None" Then cstrLayerNames.Add("Top SolderMask")
        ' One-layer specs add a single copper tab and ignore the layer count.
        Select Case strSelectedSpec
            Case "1LayerCopperOnTopWithoutMask", "1LayerCopperOnTopWithMask"
                cstrLayerNames.Add("Top Copper")
            Case "1LayerCopperOnBottomWithoutMask", "1LayerCopperOnBottomWithMask"
                cstrLayerNames.Add("Bottom Copper")
            Case Else
                If intNumberOfBoardLayers = 2 Then
                    ' With 2 layer boards, things are handled differently from a form tab naming perspective.
                    ' For example, with a 2 layer composite tab, the form tabs will be named "Top Copper" and "Bottom Copper". 
                    ' However, in this one situation, 2 Form tabs will be displayed for a single composite tab.  

                    cstrLayerNames.Add("Top Copper")
                    cstrLayerNames.Add("Bottom Copper")
                Else
                    cstrLayerNames.Add("Top Copper")
                    ' Inner layers are named by number, so 4 layers give Top Copper, 2, 3, Bottom
                    ' Copper. With a count of 0 or 1 the loop does not run and only the two outer
                    ' copper tabs are added.
                    For intLoop = 2 To intNumberOfBoardLayers - 1
                        cstrLayerNames.Add(intLoop.ToString)
                    Next
                    cstrLayerNames.Add("Bottom Copper")
                End If
        End Select
        If strBottomSolderMaskColor <> "None" Then cstrLayerNames.Add("Bottom SolderMask")
        If strBottomSilkScreenColor <> "None" Then cstrLayerNames.Add("Bottom SilkScreen")
        Return cstrLayerNames

    End Function
    ''' <summary>
    ''' Splits one saved layer file into five part files in the bin folder. It draws random segment
    ''' lengths and passwords and builds part names carrying the layer code, part letter and
    ''' password. Each byte range is written to its part, the lengths go to AL.bin, and parts 0, 2
    ''' and 4 are encoded in place. RegenerateBinFile reverses these steps.
    ''' </summary>
    Friend Sub SaveSplitBinaryFiles(ByVal strInputFileName As String)
        Dim bytTestArray() As Byte
        Dim bytBackupArray() As Byte
        Dim bytSavedArray() As Byte
        Dim bytInputArray() As Byte = Nothing
        Dim bytSavedArray_Decoded() As Byte
        Dim intBinFileLength As Integer = -1 '  ' An integer used to hold the length of the original bin file.
        Try
            ' The whole file is read into memory. A read failure shows a message, and nothing is
            ' written or deleted here.
            bytInputArray = File.ReadAllBytes(strInputFileName)
            ' Populate the intBinFileLength variable
            intBinFileLength = bytInputArray.GetUpperBound(0) + 1
        Catch ex As Exception
            MessageBox.Show("SSBF" & vbCrLf & vbCrLf & ex.Message)
            Exit Sub
        End Try

        ' //////////////////////////////////////////////////////////////////////////////////////
        ' Next, get random Layer Names.
        Dim cstrLayerIndex As New Collection(Of String)
        Dim strLayerIndex As String = ""
        Dim intLoop2 As Integer = 0

        ' Five random digits, one per part, become the placeholder counts and first letters of the
        ' part names.
        For intLoop = 0 To 4
            strLayerIndex = GetRandomString("strLayerIndex", intBinFileLength)
            cstrLayerIndex.Add(strLayerIndex)
        Next
        CreateBinFileArray("strLayerIndex", cstrLayerIndex)

        ' The layer is named after the file, so "TopCopper.bin" gives TopCopper and GetLayerType
        ' gives ZY. The code is stored in strLayerType for the name builder.
        Dim strLayerName As String = Path.GetFileNameWithoutExtension(strInputFileName)

        strLayerType = GetLayerType(strLayerName)

        ' Removes every earlier part of this layer type first. RegenerateBinFile collects parts by
        ' type code, so leftover parts would be mixed in with the new ones.
        DeleteSplitFiles(strLayerType)

        If cstrLayerIndex.Count <> 0 Then cstrLayerIndex.Clear()

        ' End of LayerName population
        ' //////////////////////////////////////////////////////////////////////////////////////

        ' //////////////////////////////////////////////////////////////////////////////////////
        ' Code for populating segment lengths (strA, strB, strC, and strD) and their int equivalents.
        strA = GetRandomString("strA", intBinFileLength)
        ' Segment lengths, for example: with a 10000-byte file and draws A=100, C=200 and D=300,
        ' intB = CInt(0.8 * 9400) = 7520, and segment 3 gets the remaining 1880 bytes.
        strC = GetRandomString("strC", intBinFileLength)
        strD = GetRandomString("strD", intBinFileLength)
        intA = CInt(strA)
        intC = CInt(strC)
        intD = CInt(strD)
        intB = CInt(0.8 * (intBinFileLength - (intA + intC + intD)))

        ' End of strA, strB, strC, and strD and their int equivalents.
        ' //////////////////////////////////////////////////////////////////////////////////////

        ' //////////////////////////////////////////////////////////////////////////////////////
        ' Get some random passwords for encoding and decoding.
        If cstrLayerIndex.Count <> 0 Then cstrLayerIndex.Clear()
        ' Five nine-digit passwords, one per part; CreateBinFileArray turns them into the letter
        ' suffixes in astrPW.
        For intLoop = 0 To 4
            strLayerIndex = GetRandomString("strPW", intBinFileLength)
            cstrLayerIndex.Add(strLayerIndex)
        Next
        CreateBinFileArray("strPW", cstrLayerIndex)
        ' Password generation complete.
        ' //////////////////////////////////////////////////////////////////////////////////////

        CreateBinFileNameArray()

        ' ReplaceXXX must run after CreateBinFileNameArray, since it rewrites the placeholder run
        ' that method adds.
        ReplaceXXX()

        Dim strSaveFileParentPathName As String = DFMBinFilesDirectory
        Dim intIndex As Integer = 0
        Dim intStartIndex As Integer = 0
        Dim intEndIndex As Integer = 0

        ' Each part file is created or overwritten in the bin folder and receives one contiguous
        ' byte range of the input.
        For intLoop = 0 To 4
            Dim fsNew As New FileStream(strSaveFileParentPathName & astrBinFileNames(intLoop), FileMode.Create)
            Dim binwNew As New BinaryWriter(fsNew)
            ' Ranges are inclusive and back to back: 0..A-1, then A..A+B-1, then A+B..A+B+C-1,
            ' then everything up to the last D bytes, then the last D bytes. With the numbers
            ' above this gives 0..99, 100..7619, 7620..7819, 7820..9699 and 9700..9999.
            Select Case intLoop
                Case 0
                    intStartIndex = 0
                    intEndIndex = intA - 1
                Case 1
                    intStartIndex = intA
                    intEndIndex = intA + intB - 1
                Case 2
                    intStartIndex = intA + intB
                    intEndIndex = intA + intB + intC - 1
                Case 3
                    intStartIndex = intA + intB + intC
                    intEndIndex = intBinFileLength - intD - 1
                Case 4
                    intStartIndex = intBinFileLength - intD
                    intEndIndex = intBinFileLength - 1
            End Select

            ' The true length of each segment is kept. Encoding lengthens parts 0, 2 and 4, and
            ' RegenerateBinFile uses these lengths to cut them back.
            aintArrayLength(intLoop) = intEndIndex - intStartIndex + 1

            For intIndex = intStartIndex To intEndIndex
                Try
                    binwNew.Write(bytInputArray(intIndex))
                Catch ex As Exception
                    MessageBox.Show("Could not write Split Binary Files", "BW Failure", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            Next
            binwNew.Close()
            fsNew.Close()
        Next
        ' Lengths are stored only after all five parts are written, replacing any earlier lengths
        ' for this layer type.
        UpdateLayerLengthCollection(strLayerType, aintArrayLength)

        ' The same file is input and output: EncodeBinaryFile reads the bytes before deleting the
        ' file and writing the encoded version under the same name. Parts 1 and 3 stay as written.
        EncodeBinaryFile(strSaveFileParentPathName & astrBinFileNames(0), strSaveFileParentPathName & astrBinFileNames(0))
        EncodeBinaryFile(strSaveFileParentPathName & astrBinFileNames(2), strSaveFileParentPathName & astrBinFileNames(2))
        EncodeBinaryFile(strSaveFileParentPathName & astrBinFileNames(4), strSaveFileParentPathName & astrBinFileNames(4))
    End Sub
    ''' <summary>
    ''' Deletes every file in the bin folder whose type code equals strLayerTypeToFind. The code
    ''' sits right after the first letter and its placeholder run, so a name starting with G has it
    ''' at zero-based positions 4 and 5. A failed delete shows messages, and the loop carries on.
    ''' </summary>
    Private Sub DeleteSplitFiles(ByVal strLayerTypeToFind As String)
        Dim strLayerType As String = ""
        Dim strLayerIndex As String = ""
        Dim strBinFileDirName As String = DFMBinFilesDirectory
        Dim di As System.IO.DirectoryInfo = New DirectoryInfo(strBinFileDirName)
        Dim fiArray As System.IO.FileInfo() = di.GetFiles
        For Each fiNext In fiArray
            strNext = fiNext.Name
            strLayerIndex = strNext.Substring(0, 1)
            Dim j As Integer = GetLayerIndexInteger(strLayerIndex)
            strLayerType = strNext.Substring(j + 1, 2)
            If strLayerType = strLayerTypeToFind Then
                Try
                    fiNext.Delete()
                Catch ex As Exception
                    MessageBox.Show("Error occured while trying to delete split files.")
                    MessageBox.Show(ex.Message)
                End Try

            End If
        Next
    End Sub
    Friend Sub RegenerateBinFile(ByVal strLayerName As String, ByVal strOutputFileName As String)
        ' NOTE: The output file name (strOutputfilename) should be passed in as the same value that was passed in in
        ' NOTE: SaveSplitBinaryFiles for strInputFileName
        Dim bytArray_A() As Byte = New Byte(-1) {}
        ' The part arrays start empty rather than Nothing, so a part that is not found contributes
        ' no bytes.
        Dim bytArray_C() As Byte = New Byte(-1) {}
        Dim bytArray_E() As Byte = New Byte(-1) {}
        Dim bytArray_G() As Byte = New Byte(-1) {}
        Dim bytArray_I() As Byte = New Byte(-1) {}
        Dim intIndex_A As Integer = -1
        Dim intIndex_C As Integer = -1
        Dim intIndex_E As Integer = -1
        Dim intIndex_G As Integer = -1
        Dim intIndex_I As Integer = -1
        Dim strSaveFileParentPathName As String = DFMBinFilesDirectory
        Dim strActual_Save_FileName As String = ""
        Dim strLayerTypeToFind As String = GetLayerType(strLayerName)
        Dim cstrBinFileNames As New Collection(Of String)
        cstrBinFileNames = GetAllBinFileNames()
        ' Must run before the parts are read, since the cut lengths come from aintArrayLength.
        Populate_aintArrayLength(strLayerTypeToFind)

        For Each strNext In cstrBinFileNames
            strLayerIndex = strNext.Substring(0, 1)
            Dim intIndex As Integer = GetLayerIndexInteger(strLayerIndex)
            strLayerType = strNext.Substring(intIndex + 1, 2)
            If strLayerType = strLayerTypeToFind Then
                strActual_Save_FileName = strSaveFileParentPathName & strNext
                ' The part letter follows the two-letter type code, so for a name starting with G
                ' it is at zero-based position 6.
                strBinFileIndex = strNext.Substring(intIndex + 3, 1)
                Select Case strBinFileIndex
                    Case "A"
                        Try
                            bytArray_A = DecodeBinaryFile(strActual_Save_FileName)
                            ' Decoding returns more bytes than the segment had, so the array is
                            ' cut to the stored length.
                            Array.Resize(bytArray_A, aintArrayLength(0))
                            intIndex_A = bytArray_A.GetUpperBound(0)
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                            File.Delete(strOutputFileName)
                            Exit Sub
                        End Try

                    Case "C"
                        Try
                            ' Parts C and G were never encoded, so they are read back as they are.
                            bytArray_C = File.ReadAllBytes(strActual_Save_FileName)
                            ' Populate the intIndex_C variable
                            intIndex_C = bytArray_C.GetUpperBound(0)
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try

                    Case "E"
                        Try
                            bytArray_E = DecodeBinaryFile(strActual_Save_FileName)
                            Array.Resize(bytArray_E, aintArrayLength(2))
                            intIndex_E = bytArray_E.GetUpperBound(0)
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                            File.Delete(strOutputFileName)
                            Exit Sub
                        End Try

                    Case "G"
                        Try
                            bytArray_G = File.ReadAllBytes(strActual_Save_FileName)
                            ' Populate the intIndex_G variable
                            intIndex_G = bytArray_G.GetUpperBound(0)
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try

                    Case "I"
                        Try
                            bytArray_I = DecodeBinaryFile(strActual_Save_FileName)
                            Array.Resize(bytArray_I, aintArrayLength(4))
                            intIndex_I = bytArray_I.GetUpperBound(0)
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                            File.Delete(strOutputFileName)
                            Exit Sub
                        End Try

                End Select
            End If
        Next

        ' The total length is the sum of the five parts; with every part present and intact it
        ' equals the original file length.
        Dim intFinalArraySize As Integer = bytArray_A.GetUpperBound(0) + 1
        intFinalArraySize += bytArray_C.GetUpperBound(0) + 1
        intFinalArraySize += bytArray_E.GetUpperBound(0) + 1
        intFinalArraySize += bytArray_G.GetUpperBound(0) + 1
        intFinalArraySize += bytArray_I.GetUpperBound(0) + 1
        ' Declaring the array with upper bound intFinalArraySize - 1 gives exactly
        ' intFinalArraySize bytes; a total of 0 gives an empty array.
        Dim bytBinFileData(intFinalArraySize - 1) As Byte
        Dim intCopyToIndex As Integer = -1

        ' The copy index starts at -1 and is advanced before each byte, so it runs 0, 1, 2 and on
        ' across all five loops. In this first loop it equals the source index.
        For intLoop = 0 To bytArray_A.GetUpperBound(0)
            intCopyToIndex += 1
            bytBinFileData(intCopyToIndex) = bytArray_A(intCopyToIndex)
        Next

        For intLoop = 0 To bytArray_C.GetUpperBound(0)
            intCopyToIndex += 1
            bytBinFileData(intCopyToIndex) = bytArray_C(intLoop)
        Next

        For intLoop = 0 To bytArray_E.GetUpperBound(0)
            intCopyToIndex += 1
            bytBinFileData(intCopyToIndex) = bytArray_E(intLoop)
        Next

        For intLoop = 0 To bytArray_G.GetUpperBound(0)
            intCopyToIndex += 1
            bytBinFileData(intCopyToIndex) = bytArray_G(intLoop)
        Next

        For intLoop = 0 To bytArray_I.GetUpperBound(0)
            intCopyToIndex += 1
            bytBinFileData(intCopyToIndex) = bytArray_I(intLoop)
        Next

        ' Next, delete the file with the same name as the original one.
        If File.Exists(strOutputFileName) Then
            ' Any older file with the output name is removed first. The delete is retried up to
            ' four times 50 ms apart, and only the last failure is shown.
            Dim intCounter As Integer = 1
            While intCounter <> 5
                Try
                    File.Delete(strOutputFileName)
                    intCounter = 5
                Catch ex As Exception
                    intCounter += 1
                    System.Threading.Thread.Sleep(50)
                    If intCounter = 5 Then
                        MessageBox.Show(ex.Message)
                    End If
                End Try
            End While
        End If

        ' A write failure only shows a message; LoadEncodedBinFile still goes on to send its load
        ' rule for that file name.
        Try
            ' Write the bin file.
            File.WriteAllBytes(strOutputFileName, bytBinFileData)


        Catch ex As Exception
            MessageBox.Show("RBF" & vbCrLf & vbCrLf & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Draws one random value as text: a layer digit, a segment length or a password, depending on
    ''' strType. An unknown strType returns an empty string.
    ''' </summary>
    Private Function GetRandomString(ByVal strType As String, ByVal intBufferLength As Integer) As String
        Dim strRandomString As String = ""
        ' Randomize is only needed for the initial call of Rnd() within the
        ' program, but it can't hurt to call it more than once.
        Randomize()
        Select Case strType
            Case "strLayerIndex"
                ' Rnd returns a value from 0 up to but not including 1, so this gives a digit from
                ' 1 to 9.
                strRandomString = CInt(Int((9 * Rnd()) + 1)).ToString

            Case "strA", "strC", "strD" ' Make strC long enough to scare off most hacker types!!!
                ' Keep in mind that intLowerBound MUST
                ' be at least 0.1 * intBufferLength to ensure that intB will be positive.
                ' Deacreasing the size of these values will decrease the array size of the associated bin files.
                Dim intLowerBound As Integer = 64
                Dim intUpperBound As Integer = 992
                ' Below 4000 bytes the range shrinks with the file. For 1000 bytes the upper bound
                ' is 200 and the lower 40, so three segments take at most 600 bytes, and intB =
                ' CInt(0.8 * 400) = 320 still leaves 80 bytes for segment 3.
                If intBufferLength < 4000 Then
                    intUpperBound = CInt(0.2 * intBufferLength)
                    intLowerBound = CInt(0.2 * intUpperBound)
                End If
                Dim intRange As Integer = (intUpperBound - intLowerBound) + 1
                ' Truncating Rnd * intRange + intLowerBound gives a value from intLowerBound to
                ' intUpperBound inclusive, 64 to 992 for larger files.
                strRandomString = CInt(Int((intRange * Rnd()) + intLowerBound)).ToString

            Case "strPW"
                Dim bytRandom(3) As Byte
                Using rngProvider As New RNGCryptoServiceProvider()
                    rngProvider.GetBytes(bytRandom)
                End Using
                ' Four bytes from the cryptographic generator, taken modulo 900000000 and raised
                ' by 100000000, give a number from 100000000 to 999999999. The password is
                ' therefore always nine digits, which ExtractPWFromBinFileName relies on.
                strRandomString = (CInt(BitConverter.ToUInt32(bytRandom, 0) Mod 900000000UI) + 100000000).ToString
        End Select
        Return (strRandomString)
    End Function
    ''' <summary>
    ''' Stores the drawn layer digits or passwords into the per-part arrays; strArrayName picks
    ''' which.
    ''' </summary>
    Private Sub CreateBinFileArray(ByVal strArrayName As String, ByVal cstrData As Collection(Of String))
        Select Case strArrayName
            Case "strLayerIndex"
                For intLoop = 0 To 4
                    astrBinFileNames(intLoop) = ""
                    aintLayerIndex(intLoop) = CInt(cstrData(intLoop))
                Next

                For intLoop = 0 To 4
                    ' Digit d becomes letter number 10 - d of the alphabet: 1 gives I, 5 gives E
                    ' and 9 gives A, the inverse of GetLayerIndexInteger.
                    Select Case cstrData(intLoop)
                        Case "1"
                            astrLayerIndex(intLoop) = "I"
                        Case "2"
                            astrLayerIndex(intLoop) = "H"
                        Case "3"
                            astrLayerIndex(intLoop) = "G"
                        Case "4"
                            astrLayerIndex(intLoop) = "F"
                        Case "5"
                            astrLayerIndex(intLoop) = "E"
                        Case "6"
                            astrLayerIndex(intLoop) = "D"
                        Case "7"
                            astrLayerIndex(intLoop) = "C"
                        Case "8"
                            astrLayerIndex(intLoop) = "B"
                        Case "9"
                            astrLayerIndex(intLoop) = "A"
                    End Select
                Next

            Case "strPW"
                For intPWIndex As Integer = 0 To 4
                    ' This local intA shadows the field of the same name, so the segment length
                    ' held in the field is left untouched.
                    Dim intA As Integer = CInt(cstrData(intPWIndex))
                    Select Case intPWIndex
                        ' For example, password 305000000 for part 1 becomes U followed by
                        ' KHMHHHHHH.
                        Case 0, 2, 4
                            Me.astrPW(intPWIndex) = "P"
                        Case 1, 3
                            Me.astrPW(intPWIndex) = "U"
                    End Select
                    Me.astrPW(intPWIndex) &= ConvertB_ToString(intA)
                Next
        End Select

    End Sub
    ''' <summary>
    ''' Maps a layer name to the two-letter code used in part file names; inner layers are named by
    ''' their number text, 2 to 9. The result is also stored in the field strLayerType, and a name
    ''' not listed returns whatever that field held before.
    ''' </summary>
    Private Function GetLayerType(ByVal strLayerName As String) As String
        Select Case strLayerName
            Case "TopSilkScreen"
                strLayerType = "QR"
            Case "TopSolderMask"
                strLayerType = "RS"
            Case "TopCopper"
                strLayerType = "ZY"
            Case "2"
                strLayerType = "ZX"
            Case "3"
                strLayerType = "ZW"
            Case "4"
                strLayerType = "ZV"
            Case "5"
                strLayerType = "ZU"
            Case "6"
                strLayerType = "ZT"
            Case "7"
                strLayerType = "ZS"
            Case "8"
                strLayerType = "ZR"
            Case "9"
                strLayerType = "ZQ"
            Case "BottomCopper"
                strLayerType = "YZ"
            Case "BottomSolderMask"
                strLayerType = "SR"
            Case "BottomSilkScreen"
                strLayerType = "RQ"
            Case "Drill"
                strLayerType = "ZZ"
            Case "PlatedDrills"
                strLayerType = "TZ"
            Case "NonPlatedDrills"
                strLayerType = "TY"
            Case "PlatedInternalRouts"
                strLayerType = "TX"
            Case "NonPlatedInternalRouts"
                strLayerType = "TW"
            Case "BoardOutline"
                strLayerType = "QQ"
        End Select
        Return strLayerType
    End Function
    ''' <summary>
    ''' Writes each decimal digit as a letter, 0 as H through 9 as Q, so 305 becomes KHM.
    ''' </summary>
    Private Function ConvertB_ToString(ByVal intInteger As Integer) As String
        Dim strInteger As String = CStr(intInteger)
        Dim strConvertedString As String = ""
        Dim strTemp As String = ""
        For intLoop = 0 To strInteger.Length - 1
            strTemp = strInteger.Substring(intLoop, 1)
            Select Case strTemp
                Case "0"
                    strConvertedString &= "H"
                Case "1"
                    strConvertedString &= "I"
                Case "2"
                    strConvertedString &= "J"
                Case "3"
                    strConvertedString &= "K"
                Case "4"
                    strConvertedString &= "L"
                Case "5"
                    strConvertedString &= "M"
                Case "6"
                    strConvertedString &= "N"
                Case "7"
                    strConvertedString &= "O"
                Case "8"
                    strConvertedString &= "P"
                Case "9"
                    strConvertedString &= "Q"
            End Select
        Next
        Return strConvertedString
    End Function
    ''' <summary>
    ''' Builds each part name from: the first letter; a run of x placeholders as long as that part's
    ''' digit; the layer type code; the part letter; the length text for parts 0, 2 and 4; and the
    ''' password suffix. With digit 3, code ZY and length 100, part 0 becomes GxxxZYA100 followed by
    ''' P and nine letters.
    ''' </summary>
    Private Sub CreateBinFileNameArray()
        Dim strTemp As String = ""
        For intLoop = 0 To 4
            astrBinFileNames(intLoop) = astrLayerIndex(intLoop)
        Next
        Dim intCount As Integer = 0
        For intLoop = 0 To 4
            intCount = aintLayerIndex(intLoop)
            Dim intLoop2 As Integer = 0
            For intLoop2 = 1 To intCount
                astrBinFileNames(intLoop) &= "x"
            Next
        Next

        For intLoop = 0 To 4
            Me.astrBinFileNames(intLoop) &= Me.strLayerType & Me.astrBinFileIndex(intLoop)
        Next
        For intLoop = 0 To 4
            Select Case intLoop
                Case 0
                    Me.astrBinFileNames(0) &= strA
                Case 1
                    Me.astrBinFileNames(1) &= strB
                Case 2
                    Me.astrBinFileNames(2) &= strC
                Case 3
                    ' Do nothing!!!!
                Case 4
                    Me.astrBinFileNames(4) &= strD
            End Select
        Next

        For intLoop = 0 To 4
            Me.astrBinFileNames(intLoop) &= Me.astrPW(intLoop)
        Next
    End Sub
    ''' <summary>
    ''' Replaces the placeholder run in each name with a copy of the name's last characters, keeping
    ''' the name's length and field positions unchanged. In "GxxxZYA100P…" the three x characters
    ''' are removed and the last three characters are inserted after G, so the type code stays at
    ''' position 4.
    ''' </summary>
    Private Sub ReplaceXXX()
        Dim intIndex As Integer = 0
        For intLoop = 0 To 4
            strNext = astrBinFileNames(intLoop)
            ' The last x marks the end of the run. Because the run starts at position 1, its index
            ' equals the run length.
            intIndex = strNext.LastIndexOf("x"c)
            If intIndex <> -1 Then
                strNext = strNext.Remove(1, intIndex)
                Dim strTemp As String = strNext.Substring(strNext.Length - intIndex)
                strNext = strNext.Insert(1, strTemp)
                astrBinFileNames(intLoop) = strNext
            End If
        Next
    End Sub
    ''' <summary>
    ''' Recovers a part's password from its name. The first letter of the file name also sets the
    ''' field strLayerIndex.
    ''' </summary>
    Private Function ExtractPWFromBinFileName(ByVal strInputFileName As String) As String
        Dim strPW As String = ""
        Dim strLayerLetter As String = ""
        Try
            strLayerLetter = Path.GetFileName(strInputFileName).Substring(0, 1)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Select Case strLayerLetter
            Case "I"
                strLayerIndex = "1"
            Case "H"
                strLayerIndex = "2"
            Case "G"
                strLayerIndex = "3"
            Case "F"
                strLayerIndex = "4"
            Case "E"
                strLayerIndex = "5"
            Case "D"
                strLayerIndex = "6"
            Case "C"
                strLayerIndex = "7"
            Case "B"
                strLayerIndex = "8"
            Case "A"
                strLayerIndex = "9"
        End Select
        Dim intIndex As Integer = CInt(strLayerIndex)
        Dim strTemp As String = ""
        If intIndex = 1 Then
            'Do nothing
        Else
            For intLoop = 1 To intIndex - 1
                strTemp &= strInputFileName.Substring(intLoop, 1)
                strInputFileName.Remove(intLoop, 1)
            Next
        End If
        ' The result is the last nine characters of the string as passed in, which
        ' CreateBinFileNameArray filled with the letter-coded digits. Part names therefore must
        ' end with the password and carry no extension.
        strPW = (strInputFileName.Substring(strInputFileName.Length - 9))
        Return strPW
    End Function
    ''' <summary>
    ''' Lists the bare file names, without paths, of every file in the bin folder.
    ''' </summary>
    Private Function GetAllBinFileNames() As Collection(Of String)
        Dim cstrNames As New Collection(Of String)
        Dim strBinFileDirName As String = DFMBinFilesDirectory
        Dim fiNext As FileInfo
        Dim di As System.IO.DirectoryInfo = New DirectoryInfo(strBinFileDirName)
        Dim fiArray As System.IO.FileInfo() = di.GetFiles
        For Each fiNext In fiArray
            cstrNames.Add(fiNext.Name)
        Next
        Return cstrNames
    End Function
    Private Function GetLayerIndexInteger(ByVal strLayerIndex As String) As Integer
        Dim intLayerIndex As Integer = 0
        Select Case strLayerIndex
            Case "I"
                intLayerIndex = 1
            Case "H"
                intLayerIndex = 2
            Case "G"
                intLayerIndex = 3
            Case "F"
                intLayerIndex = 4
            Case "E"
                intLayerIndex = 5
            Case "D"
                intLayerIndex = 6
            Case "C"
                intLayerIndex = 7
            Case "B"
                intLayerIndex = 8
            Case "A"
                intLayerIndex = 9
        End Select
        Return intLayerIndex
    End Function
    ''' <summary>
    ''' Stores the five lengths of one layer type in AL.bin. Existing lines are loaded, those for
    ''' this type are removed and the new five are appended, so the file keeps one set per type.
    ''' </summary>
    Friend Sub UpdateLayerLengthCollection(ByVal strLayerTypeToUpdate As String, ByVal aintArrayLength() As Integer)
        If cstrAllArrayLengths.Count <> 0 Then cstrAllArrayLengths.Clear()

        Dim strFileName As String = TempDirectory & "\AL.bin"
        If File.Exists(strFileName) Then
            Try
                ' Reading replaces the whole collection with the file's lines. A read failure
                ' leaves it empty, which is then handled like a missing file, and the file is
                ' rewritten with only this type.
                Me.cstrAllArrayLengths = New Collection(Of String)(New List(Of String)(File.ReadAllLines(strFileName)))
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If

        If cstrAllArrayLengths.Count = 0 Then
            ' File doesn't yet exist.
            ' So... populate the array and save it.
            For intLoop = 0 To aintArrayLength.GetUpperBound(0)
                cstrAllArrayLengths.Add(strLayerTypeToUpdate & ", " & intLoop & ", " & aintArrayLength(intLoop))
            Next

            ' Save the file.
            File.WriteAllLines(strFileName, cstrAllArrayLengths)
        Else
            ' The file does exist.  BUT, do I have a value with a common name in the collection?
            ' First, get a named collection.
            Dim cstrNamedCollection As New Collection(Of String)
            ' Lines are matched on their first field only, for example "ZY" in "ZY, 2, 200".
            For Each strNext In cstrAllArrayLengths
                astrNextParts = strNext.Split(","c)
                strLayerType = astrNextParts(0).Trim
                If strLayerType = strLayerTypeToUpdate Then
                    cstrNamedCollection.Add(strNext)
                End If
            Next

            ' Next, remove those values from the collection that have a common name.
            For Each strNext In cstrNamedCollection
                ' Remove deletes the first equal string each time, so duplicate lines for this
                ' type are removed one per match.
                Me.cstrAllArrayLengths.Remove(strNext)
            Next

            ' Next, add the new values for this layer type.
            For intLoop = 0 To 4
                cstrAllArrayLengths.Add(strLayerTypeToUpdate & ", " & intLoop & ", " & aintArrayLength(intLoop))
            Next

            File.WriteAllLines(strFileName, Me.cstrAllArrayLengths)
        End If
    End Sub
    ''' <summary>
    ''' Loads the lengths of one layer type from AL.bin into aintArrayLength, using the part number
    ''' in field 1 as the index. Parts without a line keep the lengths they already had, and a
    ''' missing file shows a message and changes nothing.
    ''' </summary>
    Friend Sub Populate_aintArrayLength(ByVal strLayerTypeToFind As String)
        If Me.cstrAllArrayLengths.Count <> 0 Then cstrAllArrayLengths.Clear()
        Try
            Dim strFileName As String = TempDirectory & "\AL.bin"
            Me.cstrAllArrayLengths = New Collection(Of String)(New List(Of String)(File.ReadAllLines(strFileName)))
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        For Each strArrayLength As String In Me.cstrAllArrayLengths
            astrNextParts = strArrayLength.Split(","c)
            strLayerType = astrNextParts(0).Trim
            If strLayerType = strLayerTypeToFind Then
                Dim intIndex As Integer = CInt(astrNextParts(1).Trim)
                aintArrayLength(intIndex) = CInt(astrNextParts(2).Trim)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns the paths of all part files whose type code matches, built from DFMBinFilesDirectory
    ''' and the file name.
    ''' </summary>
    Private Function GetFileNamesThatMatchLayerType(ByVal strLayerTypeToFind As String) As Collection(Of String)
        Dim cstrFilesThatMatch As New Collection(Of String)
        Dim cstrBinFileNames As New Collection(Of String)
        cstrBinFileNames = GetAllBinFileNames()
        For Each strNext In cstrBinFileNames
            strLayerIndex = strNext.Substring(0, 1)
            Dim intIndex As Integer = GetLayerIndexInteger(strLayerIndex)
            strLayerType = strNext.Substring(intIndex + 1, 2)
            If strLayerType = strLayerTypeToFind Then
                Me.strNext = DFMBinFilesDirectory & "\" & Me.strNext
                cstrFilesThatMatch.Add(strNext)
            End If
        Next

        Return cstrFilesThatMatch
    End Function
    ''' <summary>
    ''' Encodes one part. Eight fixed bytes are appended, and a DES key and IV are derived from the
    ''' password at the end of the input name. The output file is then deleted and recreated, and
    ''' the data is written through an encrypting stream. Input and output may be the same file, as
    ''' in SaveSplitBinaryFiles.
    ''' </summary>
    Friend Sub EncodeBinaryFile(ByVal strInputFileName As String, ByVal strOutputFileName As String)
        If Not File.Exists(strInputFileName) Then
            MessageBox.Show(strInputFileName & "Not Found", "EBF Not Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        Dim bytBinaryData() As Byte = File.ReadAllBytes(strInputFileName)
        ' This is the upper bound, one less than the length. For 100 bytes it is 99, the ReDim
        ' gives 108 elements, and the added bytes fill indices 100 to 107.
        Dim intOriginalLength As Integer = bytBinaryData.GetUpperBound(0)

        ' //////////////////////////////////////////////////////////////////////////////
        ' Re-dimension the array to the intSize number of elements.
        ReDim Preserve bytBinaryData(intOriginalLength + 8)

        ' Add a few elements to the file to make it look unique.
        Dim bytCheckSum() As Byte = {1, 2, 3, 4, 5, 6, 7, 8}
        ' The appended bytes lie beyond the stored segment length, so RegenerateBinFile cuts them
        ' off when it trims the decoded part.
        For intLoop = 0 To 7
            bytBinaryData(intOriginalLength + intLoop + 1) = bytCheckSum(intLoop)
        Next
        ' The password comes from the input name, so a part must be decoded under the same name it
        ' was encoded under.
        strPW = ExtractPWFromBinFileName(strInputFileName)

        Dim DESprovider As New DESCryptoServiceProvider() 'Used with passwords when encoding/decoding bin files.

        Dim bytSalt() As Byte = {0, 0, 0, 0, 0, 0, 0, 0} 'Used with passwords when encoding/decoding bin files.
        ' Derive the cryptographic key from the password.
        Dim deriveBytes As New Rfc2898DeriveBytes(strPW, bytSalt)

        ' Set secret key and initialization vector.
        DESprovider.Key = deriveBytes.GetBytes(CInt(DESprovider.LegalKeySizes(0).MinSize / 8))
        ' Rfc2898DeriveBytes gives the same byte sequence for the same password and salt. DES has
        ' a single legal size of 64 bits for key and block, so the key and IV are 8 bytes each.
        ' DecodeBinaryFile takes the key before the IV, as here, and so gets the same pair.
        DESprovider.IV = deriveBytes.GetBytes(CInt(DESprovider.LegalBlockSizes(0).MinSize / 8))

        'Next, delete the file with the same name as the original one.
        If File.Exists(strOutputFileName) Then
            ' The output is opened with CreateNew, which fails when the file exists, so any
            ' existing file is deleted first. Each failed delete shows a message and is retried,
            ' up to four attempts.
            Dim intCounter As Integer = 1
            While intCounter <> 5
                Try
                    File.Delete(strOutputFileName)
                    intCounter = 5
                Catch ex As Exception
                    intCounter += 1
                    System.Threading.Thread.Sleep(10)
                    MessageBox.Show(ex.Message)
                End Try
            End While
        End If
        Dim fs As FileStream = Nothing
        Dim encStream As CryptoStream = Nothing
        Dim strErrorMessage As String = ""
        Dim intTry As Integer = 1
        ' Up to four attempts. A failure to create the file stream waits 10 ms and tries again,
        ' while a failure creating or writing the encrypting stream ends the loop with a message.
        ' The Finally closes both streams on every pass, and closing the encrypting stream writes
        ' its final padded block.
        While intTry <> 5
            Try
                Try
                    strErrorMessage = "Trying to create FS."
                    fs = New FileStream(strOutputFileName, FileMode.CreateNew)
                    strErrorMessage = "Trying to create CS."
                    encStream = New CryptoStream(fs, DESprovider.CreateEncryptor(), CryptoStreamMode.Write)
                    strErrorMessage = "Trying to write CS."
                    encStream.Write(bytBinaryData, 0, bytBinaryData.Length)
                    intTry = 5
                Catch err As Exception
                    intTry += 1
                    If intTry > 4 Then
                        MessageBox.Show("EBF2" & vbCrLf & vbCrLf & "Try number " & (intTry - 1).ToString & vbCrLf & vbCrLf & _
                                        strErrorMessage & vbCrLf & vbCrLf & err.Message)
                    End If
                    Select Case strErrorMessage
                        Case "Trying to create FS."
                            System.Threading.Thread.Sleep(10)
                            ' And, try again
                        Case "Trying to create CS.", "Trying to write CS."
                            intTry = 5 ' This should bail out of the while statement.
                            MessageBox.Show("Unexpected error occurred in Smart DFM." & vbCrLf & vbCrLf & "Please restart your quote.", "Unexpected Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Case Else
                            MessageBox.Show("Additional cases need to be handled in DFMUserControl,EBF", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Select
                End Try

            Finally
                ' Close the CryptoTream stream.
                If encStream IsNot Nothing Then
                    encStream.Close()
                    encStream.Dispose()
                End If

                ' Close the file.
                If fs IsNot Nothing Then
                    fs.Close()
                    fs.Dispose()
                End If
            End Try
        End While
    End Sub
    ''' <summary>
    ''' Reverses EncodeBinaryFile for one part: it derives the same key and IV from the name, reads
    ''' the file through a decrypting stream and drops trailing bytes. The result can still be
    ''' longer than the original segment, which is why RegenerateBinFile cuts it to the stored
    ''' length.
    ''' </summary>
    Friend Function DecodeBinaryFile(ByVal strInputFileName As String) As Byte()
        strPW = ExtractPWFromBinFileName(strInputFileName)

        Dim DESprovider As New DESCryptoServiceProvider() 'Used with passwords when encoding/decoding bin files.

        Dim bytSalt() As Byte = {0, 0, 0, 0, 0, 0, 0, 0} 'Used with passwords when encoding/decoding bin files.
        ' Derive the cryptographic key from the password.
        Dim deriveBytes As New Rfc2898DeriveBytes(strPW, bytSalt)

        ' Set secret key and initialization vector.
        DESprovider.Key = deriveBytes.GetBytes(CInt(DESprovider.LegalKeySizes(0).MinSize / 8))
        DESprovider.IV = deriveBytes.GetBytes(CInt(DESprovider.LegalBlockSizes(0).MinSize / 8))

        Dim fs As FileStream = Nothing
        Dim encStream As CryptoStream = Nothing
        Dim bytDecodedBinaryData() As Byte = Nothing
        Try
            ' Open the file for read.
            fs = New FileStream(strInputFileName, FileMode.Open)
            encStream = New CryptoStream(fs, DESprovider.CreateDecryptor(), CryptoStreamMode.Read)

            ' Read the data from the file.
            ReDim bytDecodedBinaryData(CInt(fs.Length))
            ' Using fs.Length as the upper bound gives one element more than the file size. Since
            ' the encrypted size is at least the plain size, the buffer can hold every decoded
            ' byte.
            encStream.Read(bytDecodedBinaryData, 0, CInt(fs.Length))

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            If fs IsNot Nothing Then
                fs.Close()
                fs.Dispose()
            End If
        End Try

        ' //////////////////////////////////////////////////////////////////////////////
        ' Re-dimension the array to the intSize number of elements.
        Dim intNumberOfElementsinDecodedBinaryData As Integer = bytDecodedBinaryData.GetUpperBound(0) - 8
        ' Example: a 100-byte segment plus 8 added bytes is padded to 112 encrypted bytes. The
        ' buffer then has 113 elements and is cut to 112 - 8 = 104, and RegenerateBinFile removes
        ' the remaining 4.
        Array.Resize(bytDecodedBinaryData, intNumberOfElementsinDecodedBinaryData)

        Return bytDecodedBinaryData
    End Function
    ''' <summary>
    ''' Asks the host to save every layer as a bin file in the temp folder. The layer list is
    ''' refreshed first through GetF10LayerNames, then each layer gets a SaveBinFile rule naming
    ''' TempDirectory\&lt;layer name&gt;.bin. The host's reply goes through ProcessDFMResults, which
    ''' splits and deletes the file.
    ''' </summary>
    Private Sub SaveAllVMEZData()
        WF_DFMResults("", "GetF10LayerNames")

        For Each strNext In cstrLayerNames
            Me.astrNextParts = strNext.Split(","c)
            Dim strLayerNumber As String = astrNextParts(0).Trim
            Dim strLayerName As String = GetLayerNameOf(strLayerNumber, cstrLayerNames)
            ' Layer 3 named TopCopper gives the file T\TopCopper.bin, whose base name later picks
            ' the layer code in SaveSplitBinaryFiles.
            Dim strFileName As String = TempDirectory & "\" & strLayerName & ".bin"
            ' Send the DFMRule twice if it fails the first time.
            Dim intCount As Integer = 1
            ' Each pass sends the rule once and, if that failed, once more after 10 ms. A success
            ' ends the loop, and after four failing passes the error is shown, so at most eight
            ' requests go out per layer.
            While intCount <> 5
                blnBinFileSaveFailed = False
                WF_DFMResults("", "SaveBinFile, " & strFileName & ", All, True, " & strLayerNumber)
                If blnBinFileSaveFailed = True Then
                    intCount += 1
                    System.Threading.Thread.Sleep(10)
                    blnBinFileSaveFailed = False
                    WF_DFMResults("", "SaveBinFile, " & strFileName & ", All, True, " & strLayerNumber) ' Second try.
                    If blnBinFileSaveFailed = False Then
                        intCount = 5
                    ElseIf intCount = 5 Then
                        MessageBox.Show("Smart DFM tried to save the following file:" & vbCrLf & vbCrLf & _
                                        "  " & strFileName & vbCrLf & vbCrLf & "The file could not be saved.", "Smart DFM Write Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                Else
                    intCount = 5
                End If
            End While
        Next
    End Sub
    Private Sub ReadAllVMEZData()
        ' Restores every layer into the host from its saved parts: existing data is deleted first,
        ' then each layer listed under Identify_Layers is rebuilt into Temp.bin and loaded with
        ' its numbers, name and type.
        WF_DFMResults("No", "DeleteData, All")
        ' Smart DFM
        astrNextParts = strNext.Split(","c)
        Dim strNewFileName As String = TempDirectory & "\Temp.bin"

        ' All other programs.
        Dim strBoardLayerNumber As String = ""
        ' These values are declared outside the loop, so a layer entry missing one of them reuses
        ' the previous layer's value.
        Dim strF10LayerNumber As String = ""
        Dim strLayerName As String = ""
        Dim strLayerType As String = ""

        Dim xmlDOM As New System.Xml.XmlDocument
        xmlDOM = GetXMLDocument(XMZFormName)
        Dim xmlIdentify_Layers As XmlNode = XMLReportFile.GetXMLNode(xmlDOM, "DFMRules, Identify_Layers")
        If xmlIdentify_Layers Is xmlDOM.DocumentElement Then
            ' Do nothing here.
            ' All calling subs should check for this return value.
        Else
            If xmlIdentify_Layers.HasChildNodes Then
                For Each xmlNextChild As XmlNode In xmlIdentify_Layers.ChildNodes
                    If xmlNextChild.HasChildNodes Then
                        ' This node is an ELEMENT node.
                        For Each xmlNextElement As XmlNode In xmlNextChild.ChildNodes
                            Select Case xmlNextElement.Name
                                Case "LayerName"
                                    strLayerName = xmlNextElement.InnerText
                                Case "BoardLayerNumber"
                                    strBoardLayerNumber = xmlNextElement.InnerText
                                Case "F10LayerNumber"
                                    strF10LayerNumber = xmlNextElement.InnerText
                                Case "LayerType"
                                    strLayerType = xmlNextElement.InnerText
                                    ' LayerType must be the last of the four fields read, because
                                    ' the inner loop stops there; fields after it in the entry are
                                    ' never read.
                                    Exit For        ' Exits the inner most loop.  
                            End Select
                        Next
                        ' Every layer goes through the same Temp.bin. The LoadBinFile branch of
                        ' ProcessDFMResults deletes it after the load, so the next layer can be
                        ' rebuilt under that name.
                        LoadEncodedBinFile(strNewFileName, strBoardLayerNumber, strF10LayerNumber, strLayerName, strLayerType)
                    End If

                Next
            End If
        End If
        WF_DFMResults("No", "GetF10LayerNames")

        SetLayerPolarities(cstrLayerNames)  ' This line of code must be executed after all LoadEncodedBinFile subs are called.
        WF_DFMResults("Yes", "")
    End Sub
    ''' <summary>
    ''' Receives a file the host has saved and splits it into parts. Files in the
    ''' OriginalCustomerData folder are left alone, found by an exact string comparison of the
    ''' directory. So is the temporary file that SaveEncodedMasterFile has the host save and then
    ''' reads back whole.
    ''' </summary>
    Friend Sub SaveEncodedBinFile(ByVal strInputFileName As String)
        Dim strSaveLocation As String = TempDirectory & "\OriginalCustomerData"
        ' Make sure that we aren't reacting to a bin file that was put in the OriginalCustomerData folder.
        Dim strBinFileDirectory As String = Path.GetDirectoryName(strInputFileName)
        If strBinFileDirectory = strSaveLocation Then
            Exit Sub
        End If
        Dim strBinFileName As String = Path.GetFileNameWithoutExtension(strInputFileName)
        ' Make sure we don't try saving this type of bin file to a master file.
        If strBinFileName = "ihadigaern" Then
            Exit Sub
        End If

        ' After splitting, the saved file is deleted; a failed delete shows two messages.
        SaveSplitBinaryFiles(strInputFileName)
        Try
            System.IO.File.Delete(strInputFileName)
        Catch ex As Exception
            MessageBox.Show("Could not delete file called " & vbCrLf & vbCrLf & _
                            "  " & strInputFileName, "Smart DFM Failure", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds a layer file, then checks up to four times that it can be opened, showing the
    ''' attempt count after each failure. Finally it asks the host to load the file with
    ''' EnableInterface set to No.
    ''' </summary>
    Friend Sub LoadEncodedBinFile(ByVal strFileNameToLoad As String, ByVal LayerName As String)
        ' Load normal Bin files.
        RegenerateBinFile(LayerName, strFileNameToLoad)

        Dim intLoop As Integer = 1
        Dim fs As FileStream = Nothing
        While intLoop <> 5

            Try
                fs = File.OpenRead(strFileNameToLoad)
                intLoop = 5
                fs.Close()
            Catch ex As Exception
                intLoop += 1
                If intLoop = 5 Then
                    MessageBox.Show(ex.Message)
                    MessageBox.Show("Tried to read " & strFileNameToLoad & " 4 times." & vbCrLf & vbCrLf & "Could not read file.", "Error attempting to read file.", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("Tried to read " & strFileNameToLoad & " " & (intLoop - 1).ToString & " times." & vbCrLf & vbCrLf & "Could not read file.", "Error attempting to read file.", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                System.Threading.Thread.Sleep(10)
            Finally
                If Not fs Is Nothing Then
                    fs.Close()
                    fs.Dispose()
                End If
            End Try
        End While
        WF_DFMResults("No", "LoadBinFile, " & strFileNameToLoad)
    End Sub
    ''' <summary>
    ''' Rebuilds a layer file and sends a LoadBinFile rule carrying the board layer number, layer
    ''' number, name and type. ReadAllVMEZData and ReorderViewMasterEZFiles use this overload.
    ''' </summary>
    Friend Sub LoadEncodedBinFile(ByVal strFileNameToLoad As String, ByVal BL_Number As String, ByVal LayerNumber As String, ByVal LayerName As String, ByVal Type As String)
        ' Load normal Bin files.
        RegenerateBinFile(LayerName, strFileNameToLoad)
        WF_DFMResults("", "LoadBinFile, " & strFileNameToLoad & ", " & BL_Number & ", " & LayerNumber & ", " & LayerName & ", " & Type)
    End Sub
    ''' <summary>
    ''' Writes the given lines, one per line, to Redundant Elements.txt in the temp folder after
    ''' removing any earlier copy.
    ''' </summary>
    Friend Sub SaveRedundantData(ByVal cstrRedundantData As Collection(Of String))
        Dim strFileName As String = TempDirectory & "\" & "Redundant Elements.txt"
        If File.Exists(strFileName) Then
            Try
                File.Delete(strFileName)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
        Dim sr As New System.IO.StreamWriter(strFileName)
        Try
            For Each strNext In cstrRedundantData
                sr.WriteLine(strNext)
            Next
            sr.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The base review flags nothing and returns an empty list.
    ''' </summary>
    Public Overridable Function RunDFMReview() As Collection(Of String)
        Dim cstrFlaggedElements As New Collection(Of String)
        Return cstrFlaggedElements
    End Function
    ''' <summary>
    ''' Returns the SelectedSpec text from Select_Specs. It returns "Error" if that section is
    ''' absent or empty, and an empty string if it has no SelectedSpec child.
    ''' </summary>
    Friend Function GetSelectedSpec() As String
        Dim xmlDOM As New System.Xml.XmlDocument
        xmlDOM = GetXMLDocument(XMZFormName)
        Dim strSelectedSpec As String = ""
        Dim xmlSelect_Specs As XmlNode = XMLReportFile.GetXMLNode(xmlDOM, "DFMRules, Select_Specs")

        If xmlSelect_Specs Is xmlDOM.DocumentElement Then
            ' All calling subs should check for this return value.
            Return "Error"
        Else
            If xmlSelect_Specs.HasChildNodes Then
                For Each xmlNextChild As XmlNode In xmlSelect_Specs.ChildNodes
                    If xmlNextChild.Name = "SelectedSpec" Then
                        strSelectedSpec = xmlNextChild.InnerText
                        Exit For
                    End If
                Next
            Else
                Return "Error"
            End If
        End If
        Return strSelectedSpec
    End Function
    ''' <summary>
    ''' Returns "name = value" lines for the four drill and rout flags, such as
    ''' "ContainsPlatedThroughHoles = True". A missing or empty Select_Specs gives a single "Error"
    ''' entry, which callers must check for.
    ''' </summary>
    Friend Function GetDrillRoutSpecs() As Collection(Of String)
        Dim xmlDOM As New System.Xml.XmlDocument
        xmlDOM = GetXMLDocument(XMZFormName)
        Dim cstrDrillAndRoutSpecs As New Collection(Of String)
        Dim xmlSelect_Specs As XmlNode = XMLReportFile.GetXMLNode(xmlDOM, "DFMRules, Select_Specs")
        ' Search for required criteria.
        If xmlSelect_Specs Is xmlDOM.DocumentElement Then
            ' All calling subs should check for this return value.
            cstrDrillAndRoutSpecs.Add("Error")
            Return cstrDrillAndRoutSpecs
        Else
            If xmlSelect_Specs.HasChildNodes Then
                For Each xmlNextChild As XmlNode In xmlSelect_Specs.ChildNodes
                    Select Case xmlNextChild.Name
                        Case "SelectedSpec"
                            ' Do nothing
                        Case "ContainsPlatedThroughHoles"
                            cstrDrillAndRoutSpecs.Add("ContainsPlatedThroughHoles = " & xmlNextChild.InnerText)
                        Case "ContainsNonPlatedThroughHoles"
                            cstrDrillAndRoutSpecs.Add("ContainsNonPlatedThroughHoles = " & xmlNextChild.InnerText)
                        Case "ContainsPlatedInternalRouts"
                            cstrDrillAndRoutSpecs.Add("ContainsPlatedInternalRouts = " & xmlNextChild.InnerText)
                        Case "ContainsNonPlatedInternalRouts"
                            cstrDrillAndRoutSpecs.Add("ContainsNonPlatedInternalRouts = " & xmlNextChild.InnerText)
                        Case Else
                            MessageBox.Show("Additional cases need to be handled in DFMUserControl; GetDrillRoutSpecs;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Select
                Next
            Else
                cstrDrillAndRoutSpecs.Add("Error")
                Return cstrDrillAndRoutSpecs
            End If
        End If
        Return cstrDrillAndRoutSpecs

    End Function
    ''' <summary>
    ''' Reads NumberOfBoardLayers into intNumberOfBoardLayers and returns it. When the node is
    ''' missing or not an integer, the value from an earlier read is returned.
    ''' </summary>
    Friend Function GetNumberOfBoardLayers() As Integer
        Dim xmlDOM As New System.Xml.XmlDocument
        xmlDOM = GetXMLDocument(XMZFormName)

        Dim xmlGeneral_PCB_Info As XmlNode = XMLReportFile.GetXMLNode(xmlDOM, "DFMRules, General_PCB_Info")
        If xmlGeneral_PCB_Info Is xmlDOM.DocumentElement Then
            ' Do nothing here.
            ' All calling subs should check for this return value.
        Else
            If xmlGeneral_PCB_Info.HasChildNodes Then
                For Each xmlNextChild As XmlNode In xmlGeneral_PCB_Info.ChildNodes
                    If xmlNextChild.Name = "NumberOfBoardLayers" Then
                        Try
                            intNumberOfBoardLayers = CInt(xmlNextChild.InnerText)
                            Exit For
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try
                    End If
                Next
            End If
        End If
        Return intNumberOfBoardLayers
    End Function
    ''' <summary>
    ''' This getter and the next two return the raw text of BoardWidth, BoardHeight or BoardArea
    ''' under Board_Dimensions, or an empty string when absent. No parsing or unit conversion
    ''' happens here.
    ''' </summary>
    Friend Function GetBoardWidth() As String
        Dim strBoardWidth As String = ""
        Dim xmlDOM As New System.Xml.XmlDocument
        xmlDOM = GetXMLDocument(XMZFormName)

        Dim xmlBoard_Dimensions As XmlNode = XMLReportFile.GetXMLNode(xmlDOM, "DFMRules, Board_Dimensions")
        If xmlBoard_Dimensions Is xmlDOM.DocumentElement Then
            ' Do nothing here.
            ' All calling subs should check for this return value.
        Else
            If xmlBoard_Dimensions.HasChildNodes Then
                For Each xmlNextChild As XmlNode In xmlBoard_Dimensions.ChildNodes
                    If xmlNextChild.Name = "BoardWidth" Then
                        Try
                            strBoardWidth = xmlNextChild.InnerText
                            Exit For
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try
                    End If
                Next
            End If
        End If
        Return strBoardWidth
    End Function
    Friend Function GetBoardHeight() As String
        Dim strBoardHeight As String = ""
        Dim xmlDOM As New System.Xml.XmlDocument
        xmlDOM = GetXMLDocument(XMZFormName)

        Dim xmlBoard_Dimensions As XmlNode = XMLReportFile.GetXMLNode(xmlDOM, "DFMRules, Board_Dimensions")
        If xmlBoard_Dimensions Is xmlDOM.DocumentElement Then
            ' Do nothing here.
            ' All calling subs should check for this return value.
        Else
            If xmlBoard_Dimensions.HasChildNodes Then
                For Each xmlNextChild As XmlNode In xmlBoard_Dimensions.ChildNodes
                    If xmlNextChild.Name = "BoardHeight" Then
                        Try
                            strBoardHeight = xmlNextChild.InnerText
                            Exit For
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try
                    End If
                Next
            End If
        End If
        Return strBoardHeight
    End Function
    Friend Function GetBoardArea() As String
        Dim strBoardArea As String = ""
        Dim xmlDOM As New System.Xml.XmlDocument
        xmlDOM = GetXMLDocument(XMZFormName)

        Dim xmlBoard_Dimensions As XmlNode = XMLReportFile.GetXMLNode(xmlDOM, "DFMRules, Board_Dimensions")
        If xmlBoard_Dimensions Is xmlDOM.DocumentElement Then
            ' Do nothing here.
            ' All calling subs should check for this return value.
        Else
            If xmlBoard_Dimensions.HasChildNodes Then
                For Each xmlNextChild As XmlNode In xmlBoard_Dimensions.ChildNodes
                    If xmlNextChild.Name = "BoardArea" Then
                        Try
                            strBoardArea = xmlNextChild.InnerText
                            Exit For
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try
                    End If
                Next
            End If
        End If
        Return strBoardArea
    End Function
    ''' <summary>
    ''' Surface finish and board thickness are read the same way from General_PCB_Info and returned
    ''' as text.
    ''' </summary>
    Friend Function GetSurfaceFinish() As String
        Dim strSurfaceFinish As String = ""
        Dim xmlDOM As New System.Xml.XmlDocument
        xmlDOM = GetXMLDocument(XMZFormName)

        Dim xmlGeneral_PCB_Info As XmlNode = XMLReportFile.GetXMLNode(xmlDOM, "DFMRules, General_PCB_Info")
        If xmlGeneral_PCB_Info Is xmlDOM.DocumentElement Then
            ' Do nothing here.
            ' All calling subs should check for this return value.
        Else
            If xmlGeneral_PCB_Info.HasChildNodes Then
                For Each xmlNextChild As XmlNode In xmlGeneral_PCB_Info.ChildNodes
                    If xmlNextChild.Name = "SurfaceFinish" Then
                        Try
                            strSurfaceFinish = xmlNextChild.InnerText
                            Exit For
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try
                    End If
                Next
            End If
        End If
        Return strSurfaceFinish
    End Function
    Friend Function GetBoardThickness() As String
        Dim strBoardThickness As String = ""
        Dim xmlDOM As New System.Xml.XmlDocument
        xmlDOM = GetXMLDocument(XMZFormName)

        Dim xmlGeneral_PCB_Info As XmlNode = XMLReportFile.GetXMLNode(xmlDOM, "DFMRules, General_PCB_Info")
        If xmlGeneral_PCB_Info Is xmlDOM.DocumentElement Then
            ' Do nothing here.
            ' All calling subs should check for this return value.
        Else
            If xmlGeneral_PCB_Info.HasChildNodes Then
                For Each xmlNextChild As XmlNode In xmlGeneral_PCB_Info.ChildNodes
                    If xmlNextChild.Name = "BoardThickness" Then
                        Try
                            strBoardThickness = xmlNextChild.InnerText
                            Exit For
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try
                    End If
                Next
            End If
        End If
        Return strBoardThickness
    End Function
    ''' <summary>
    ''' strTopOrBottom must be exactly Top or Bottom; any other text matches no node and returns an
    ''' empty string.
    ''' </summary>
    Friend Function GetSilkScreenColor(ByVal strTopOrBottom As String) As String
        Dim strSilkScreenColor As String = ""
        Dim xmlDOM As New System.Xml.XmlDocument
        xmlDOM = GetXMLDocument(XMZFormName)
        Dim xmlGeneral_PCB_Info As XmlNode = XMLReportFile.GetXMLNode(xmlDOM, "DFMRules, General_PCB_Info")
        If xmlGeneral_PCB_Info Is xmlDOM.DocumentElement Then
            ' Do nothing here.
            ' All calling subs should check for this return value.
        Else
            If xmlGeneral_PCB_Info.HasChildNodes Then
                For Each xmlNextChild As XmlNode In xmlGeneral_PCB_Info.ChildNodes
                    Select Case strTopOrBottom
                        Case "Top"
                            If xmlNextChild.Name = "SilkScreenColorTop" Then
                                Try
                                    strSilkScreenColor = xmlNextChild.InnerText
                                    Exit For
                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                End Try
                            End If
                        Case "Bottom"
                            If xmlNextChild.Name = "SilkScreenColorBottom" Then
                                Try
                                    strSilkScreenColor = xmlNextChild.InnerText
                                    Exit For
                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                End Try
                            End If
                    End Select
                Next
            End If
        End If
        Return strSilkScreenColor
    End Function
    ''' <summary>
    ''' Same pattern as GetSilkScreenColor, for the solder mask text of one side.
    ''' </summary>
    Friend Function GetSolderMask(ByVal strTopOrBottom As String) As String
        Dim strSolderMask As String = ""
        Dim xmlDOM As New System.Xml.XmlDocument
        xmlDOM = GetXMLDocument(XMZFormName)
        Dim xmlGeneral_PCB_Info As XmlNode = XMLReportFile.GetXMLNode(xmlDOM, "DFMRules, General_PCB_Info")
        If xmlGeneral_PCB_Info Is xmlDOM.DocumentElement Then
            ' Do nothing here.
            ' All calling subs should check for this return value.
        Else
            If xmlGeneral_PCB_Info.HasChildNodes Then
                For Each xmlNextChild As XmlNode In xmlGeneral_PCB_Info.ChildNodes
                    Select Case strTopOrBottom
                        Case "Top"
                            If xmlNextChild.Name = "SolderMaskTop" Then
                                Try
                                    strSolderMask = xmlNextChild.InnerText
                                    Exit For
                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                End Try
                            End If
                        Case "Bottom"
                            If xmlNextChild.Name = "SolderMaskBottom" Then
                                Try
                                    strSolderMask = xmlNextChild.InnerText
                                    Exit For
                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                End Try
                            End If
                    End Select
                Next
            End If
        End If
        Return strSolderMask
    End Function
    ''' <summary>
    ''' Returns CopperWeight when it is present and not empty. Otherwise it joins CopperWeight_Outer
    ''' and CopperWeight_Inner in document order, giving for example "Outer 1 | Inner 2".
    ''' </summary>
    Friend Function GetCopperWeight() As String
        Dim strCopperWeight As String = ""
        Dim xmlDOM As New System.Xml.XmlDocument
        xmlDOM = GetXMLDocument(XMZFormName)

        Dim xmlGeneral_PCB_Info As XmlNode = XMLReportFile.GetXMLNode(xmlDOM, "DFMRules, General_PCB_Info")
        If xmlGeneral_PCB_Info Is xmlDOM.DocumentElement Then
            ' Do nothing here.
            ' All calling subs should check for this return value.
        Else
            If xmlGeneral_PCB_Info.HasChildNodes Then
                For Each xmlNextChild As XmlNode In xmlGeneral_PCB_Info.ChildNodes
                    If xmlNextChild.Name = "CopperWeight" Then
                        Try
                            strCopperWeight = xmlNextChild.InnerText
                            Exit For
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try
                    End If
                Next
            End If
        End If
        If strCopperWeight = "" Then
            If Not xmlGeneral_PCB_Info Is xmlDOM.DocumentElement Then
                If xmlGeneral_PCB_Info.HasChildNodes Then
                    For Each xmlNextChild As XmlNode In xmlGeneral_PCB_Info.ChildNodes
                        If xmlNextChild.Name = "CopperWeight_Outer" Then
                            If strCopperWeight = "" Then
                                strCopperWeight = "Outer " & xmlNextChild.InnerText
                            Else
                                strCopperWeight &= " | Outer " & xmlNextChild.InnerText
                            End If
                        End If
                        If xmlNextChild.Name = "CopperWeight_Inner" Then
                            If strCopperWeight = "" Then
                                strCopperWeight = "Inner " & xmlNextChild.InnerText
                            Else
                                strCopperWeight &= " | Inner " & xmlNextChild.InnerText
                            End If
                        End If
                    Next
                End If
            End If
        End If
        Return strCopperWeight
    End Function
    ''' <summary>
    ''' Gets the form XML by raising SetEZPCBQuoteProperty and then parsing m_XMLString, which the
    ''' handler fills during the event. Malformed XML shows the message and returns an empty
    ''' document.
    ''' </summary>
    Friend Function GetXMLDocument(ByVal XMZ_FormName As String) As XmlDocument
        SetEZPCBQuoteProperty("GetXMLString", XMZ_FormName)
        Dim xmlDOM As New System.Xml.XmlDocument
        ' With no resolver, external DTDs and entities named in the text are not fetched while
        ' loading.
        xmlDOM.XmlResolver = Nothing
        Try
            xmlDOM.LoadXml(m_XMLString)
        Catch err As XmlException
            MessageBox.Show(err.Message)
        End Try
        Return xmlDOM
    End Function
    ''' <summary>
    ''' Clears and reloads every layer from its saved parts in Identify_Layers order, as
    ''' ReadAllVMEZData does, but reads all seven layer fields and collects each LayerRGBColor into
    ''' cstrRGBLayerColors. Unlike ReadAllVMEZData, it does not refresh the layer list, set
    ''' polarities or send a final "Yes".
    ''' </summary>
    Public Sub ReorderViewMasterEZFiles()

        If cstrRGBLayerColors.Count <> 0 Then cstrRGBLayerColors.Clear()

        Dim xmlDOM As New System.Xml.XmlDocument
        xmlDOM = GetXMLDocument(XMZFormName)
        ' Get the number of board layers.
        intNumberOfBoardLayers = GetNumberOfBoardLayers()

        ' Restore the original files by Regenerating the original bin files from their split parts.
        ' Start by Deleting existing data.
        WF_DFMResults("No", "DeleteData, All")
        ' This sets the shared field strOutputFileName to Temp.bin in the temp folder.
        strOutputFileName = TempDirectory & "\Temp.bin"
        Dim strLayerName As String = ""
        Dim strBoardLayerNumber As String = ""
        Dim strLayerType As String = ""
        Dim strF10LayerNumber As String = ""
        Dim strLayerPolarity As String = ""
        Dim strLayerScratch As String = ""
        Dim strLayerRGBColor As String = ""

        Dim xmlIdentify_Layers As XmlNode = XMLReportFile.GetXMLNode(xmlDOM, "DFMRules, Identify_Layers")
        If xmlIdentify_Layers Is xmlDOM.DocumentElement Then
            ' Do nothing here.
            ' All calling subs should check for this return value.
        Else
            If xmlIdentify_Layers.HasChildNodes Then
                Dim intLayer As Integer = 0
                For Each xmlNextChild As XmlNode In xmlIdentify_Layers.ChildNodes
                    ' Every child of a layer entry must have one of the seven known names. Any
                    ' other name shows a message, but the layer is still loaded.
                    For Each xmlNextElement As XmlNode In xmlNextChild.ChildNodes
                        Select Case xmlNextElement.Name
                            Case "LayerName"
                                strLayerName = xmlNextElement.InnerText
                            Case "BoardLayerNumber"
                                strBoardLayerNumber = xmlNextElement.InnerText
                            Case "F10LayerNumber"
                                strF10LayerNumber = xmlNextElement.InnerText
                            Case "LayerType"
                                strLayerType = xmlNextElement.InnerText
                            Case "LayerPolarity"
                                strLayerPolarity = xmlNextElement.InnerText
                            Case "LayerScratch"
                                strLayerScratch = xmlNextElement.InnerText
                            Case "LayerRGBColor"
                                strLayerRGBColor = xmlNextElement.InnerText
                                cstrRGBLayerColors.Add(strLayerRGBColor)
                            Case Else
                                MessageBox.Show("Additional cases need to be handled in DFMUserControl; ReorderViewMasterEZFiles;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Select
                    Next
                    ' Temp.bin is rebuilt for each layer and is deleted by ProcessDFMResults after
                    ' the LoadBinFile reply.
                    LoadEncodedBinFile(strOutputFileName, strBoardLayerNumber, strF10LayerNumber, strLayerName, strLayerType)
                Next
            End If
        End If

    End Sub
    ''' <summary>
    ''' Sends SetLayerNegative and SetLayerScratch rules for each layer in Identify_Layers, looking
    ''' up the layer's current number in cstrF10LayerNames by name. Outline, drill and rout layers
    ''' get no such rules.
    ''' </summary>
    Public Sub SetLayerPolarities(ByVal cstrF10LayerNames As Collection(Of String))
        Dim strLayerNumber As String = ""
        Dim strNegative As String = ""
        Dim strScratch As String = ""
        Dim xmlDOM As New System.Xml.XmlDocument
        xmlDOM = GetXMLDocument(XMZFormName)
        Dim xmlIdentify_Layers As XmlNode = XMLReportFile.GetXMLNode(xmlDOM, "DFMRules, Identify_Layers")
        If xmlIdentify_Layers Is xmlDOM.DocumentElement Then
            ' Do nothing here.
            ' All calling subs should check for this return value.
        Else
            If xmlIdentify_Layers.HasChildNodes Then
                For Each xmlNextChild As XmlNode In xmlIdentify_Layers.ChildNodes
                    If xmlNextChild.HasChildNodes Then
                        Dim strLayerName As String = ""
                        For Each xmlNextElement As XmlNode In xmlNextChild.ChildNodes
                            Select Case xmlNextElement.Name
                                Case "LayerName"
                                    strLayerName = xmlNextElement.InnerText
                                    ' LayerName must come before LayerPolarity and LayerScratch in
                                    ' each entry, since the number used in those rules is looked
                                    ' up here.
                                    strLayerNumber = GetLayerNumberOf(strLayerName, cstrF10LayerNames)

                                Case "LayerPolarity"
                                    ' Positive maps to Off and Negative to On, giving for example
                                    ' "SetLayerNegative, On, 3". Any other text reuses the
                                    ' previous layer's setting.
                                    Select Case xmlNextElement.InnerText
                                        Case "Positive"
                                            strNegative = "Off"
                                        Case "Negative"
                                            strNegative = "On"
                                    End Select
                                    Select Case strLayerName
                                        Case "BoardOutline", "PlatedDrills", "NonPlatedDrills", "PlatedInternalRouts", "NonPlatedInternalRouts"
                                            ' Do nothing
                                        Case Else
                                            WF_DFMResults("No", "SetLayerNegative, " & strNegative & ", " & strLayerNumber)
                                    End Select

                                Case "LayerScratch"
                                    ' An empty scratch value sends nothing; Paint maps to Off and
                                    ' Scratch to On.
                                    If xmlNextElement.InnerText <> "" Then
                                        Select Case xmlNextElement.InnerText
                                            Case "Paint"
                                                strScratch = "Off"
                                            Case "Scratch"
                                                strScratch = "On"
                                        End Select
                                        Select Case strLayerName
                                            Case "BoardOutline", "PlatedDrills", "NonPlatedDrills", "PlatedInternalRouts", "NonPlatedInternalRouts"
                                                ' Do nothing
                                            Case Else
                                                WF_DFMResults("No", "SetLayerScratch, " & strScratch & ", " & strLayerNumber)
                                        End Select
                                    End If
                            End Select
                        Next
                    End If
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Gives each listed layer its own colour index, 1, 2, 3 and on in list order. "3, 255, 0, 0"
    ''' listed first yields MapColorIndexToRGB, 1, 255, 0, 0 and then MapLayerToColorIndex, 1, 3.
    ''' The final "Yes" follows all the pairs.
    ''' </summary>
    Private Sub SetLayerColors(ByVal cstrRGBLayerColors As Collection(Of String))
        Dim strColor As String = ""
        Dim intColor As Integer = 0
        Dim strF10Number As String = ""
        For Each strNext In cstrRGBLayerColors
            astrNextParts = strNext.Split(","c)
            strF10Number = astrNextParts(0).Trim
            strColor = astrNextParts(1).Trim & ", " & astrNextParts(2).Trim & ", " & astrNextParts(3).Trim
            intColor += 1
            WF_DFMResults("No", "MapColorIndexToRGB, " & intColor.ToString & ", " & strColor)
            WF_DFMResults("No", "MapLayerToColorIndex, " & intColor.ToString & ", " & strF10Number)
        Next
        WF_DFMResults("Yes", "")
    End Sub
    ''' <summary>
    ''' Packs and encrypts a master file. For strMasterFileName in folder D and job J, the host
    ''' first saves all layers to one file in D. The master and that file are serialized together
    ''' into D\J, D\J is encrypted with the caller's key and IV into D\J.ezj, and both temporary
    ''' files are deleted.
    ''' </summary>
    Friend Sub SaveEncodedMasterFile(ByVal MySymmetricKey() As Byte, ByVal MySymmetricIV() As Byte, _
                                     ByVal strMasterFileName As String, ByVal strJobNumber As String)

        Dim strOriginalPlainMasterFileName As String = ""
        Dim strEncodedMasterFileName As String = ""
        Try
            strOriginalPlainMasterFileName = Path.GetDirectoryName(strMasterFileName)
            strEncodedMasterFileName = strOriginalPlainMasterFileName & "\" & strJobNumber
            strOriginalPlainMasterFileName = strEncodedMasterFileName & ".ezj"

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Dim strPasswordFileName As String = Path.GetDirectoryName(strMasterFileName) & "\ihadigaern"

        ' The saved file must exist before the next block reads it, so the host has to finish the
        ' save within the event.
        WF_DFMResults("", "SaveBinFile, " & strPasswordFileName & ", All, False, All")

        ' The serialized payload is a list of two byte arrays, the master file first and the saved
        ' layer file second; reading it back must expect that order.
        Dim colSavedValues As New Collection(Of Byte())
        ' D\J is created before the reads below; if a read throws, the Finally still closes it and
        ' the exception leaves this method.
        Dim fsNew As FileStream = System.IO.File.Create(strEncodedMasterFileName)
        Try
            Dim bfNew As New BinaryFormatter()
            Dim bytTestArray() As Byte = IO.File.ReadAllBytes(strMasterFileName)
            colSavedValues.Add(bytTestArray)
            Dim bytPWArray() As Byte = IO.File.ReadAllBytes(strPasswordFileName)
            colSavedValues.Add(bytPWArray)
            bfNew.Serialize(fsNew, colSavedValues)
        Finally
            fsNew.Close()
        End Try

        Try
            If File.Exists(strPasswordFileName) Then
                File.Delete(strPasswordFileName)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        ' //////////////////////////////////////////////////
        ' Encode the Master File.
        Dim RMprovider As RijndaelManaged = New RijndaelManaged()

        ' Set secret key and initialization vector.
        RMprovider.Key = MySymmetricKey
        ' Key and IV must be sizes Rijndael accepts, a 16-, 24- or 32-byte key and a 16-byte IV,
        ' or these setters throw.
        RMprovider.IV = MySymmetricIV

        ' Create (or overwrite) the file to be encrypted.
        Dim fs As FileStream = Nothing
        Try
            fs = New FileStream(strOriginalPlainMasterFileName, FileMode.OpenOrCreate)
        Catch ex As Exception
            MessageBox.Show("Could not open Master File", "Failed to Open File", MessageBoxButtons.OK, MessageBoxIcon.Error)
            If fs IsNot Nothing Then fs.Close()
            Exit Sub
        End Try

        ' OpenOrCreate keeps old content, so the file is truncated; otherwise trailing bytes from
        ' a longer earlier version would remain.
        fs.SetLength(0)

        ' Create a CryptoStream in write mode, through which data is written to the encryption file.
        Dim encStream As CryptoStream = Nothing
        Try
            encStream = New CryptoStream(fs, RMprovider.CreateEncryptor(), CryptoStreamMode.Write)

            ' The whole serialized file is read into memory and written through the encryptor.
            ' Closing the encrypting stream in the Finally writes the last padded block before the
            ' file is closed.
            Dim bytEncodedZipMasterFile() As Byte = IO.File.ReadAllBytes(strEncodedMasterFileName)

            encStream.Write(bytEncodedZipMasterFile, 0, bytEncodedZipMasterFile.Length)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            If Not (encStream Is Nothing) Then
                encStream.Close()
                fs.Close()
            End If
        End Try

        ' //////////////////////////////////////////////////////////////////////

        Try
            ' After this only the encrypted .ezj file remains.
            If File.Exists(strEncodedMasterFileName) Then
                File.Delete(strEncodedMasterFileName)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Reads a geometry file and sends its straight segments to the host as elements of width
    ''' dblElementWidth on strLayerNumbers. Returns "OK", or a short status text saying why the file
    ''' was rejected.
    ''' </summary>
    Public Function InsertElements(ByVal strTeldeVanGeometryFileName As String, ByVal strLayerNumbers As String, ByVal strVMEZUnits As String, _
                                  ByVal dblElementWidth As Double, ByVal strPaintOrScratch As String) As String
        ' Uses a fixed en-US format with at least three and at most seven decimals: 1.5 becomes
        ' 1.500, and 0.0123456 stays 0.0123456.
        Dim strElementWidth As String = dblElementWidth.ToString("##0.000###", ciUS)
        Dim strTeldeVanGeometryVersionNumber As String = ""
        Dim strTeldevanGeometryUnits As String = ""
        Dim strStatus As String = "OK"
        Dim strObjectType As String = ""
        Dim strStartX As String = ""
        Dim strStartY As String = ""
        Dim strEndX As String = ""
        Dim strEndY As String = ""

        Dim dblLeftMostX As Double = 0.0R
        Dim dblRightMostX As Double = 0.0R
        Dim dblBottomMostY As Double = 0.0R
        Dim dblTopMostY As Double = 0.0R
        Dim dblFinalMaxX As Double = 0.0R
        Dim dblFinalMaxY As Double = 0.0R

        ' Build the final string
        Dim cstrFinalOutput As New Collection(Of String)
        Dim strOutputFileName As String = TempDirectory & "\Output.txt"

        Dim cstrTeldeVanGeometryFile As New Collection(Of String)
        Dim sr As New System.IO.StreamReader(strTeldeVanGeometryFileName)
        While sr.Peek <> -1
            cstrTeldeVanGeometryFile.Add(sr.ReadLine)
        End While
        sr.Close()
        ' First, check for the Version Number
        If cstrTeldeVanGeometryFile.Count <= 3 Then
            strStatus = "Geometry File Too Short"
            Return strStatus
        End If

        strNext = cstrTeldeVanGeometryFile(0).Trim.ToUpper
        ' The version is whatever follows the first V of the upper-cased first line, so a first
        ' line ending in V2 gives 2.
        Dim intLocationOfV As Integer = strNext.IndexOf("V"c)
        If intLocationOfV <> -1 Then
            strTeldeVanGeometryVersionNumber = strNext.Substring(intLocationOfV + 1).Trim
        Else
            strStatus = "Could not determine version number of TeldeVan Geometry File"
            Return strStatus
        End If

        Select Case strTeldeVanGeometryVersionNumber
            Case "1", "2"
                strNext = cstrTeldeVanGeometryFile(1).Trim
                astrNextParts = strNext.Split(","c)
                strTeldevanGeometryUnits = astrNextParts(1).Trim
                Select Case strTeldevanGeometryUnits
                    Case "inch"
                        strTeldevanGeometryUnits = "in"

                    Case Else
                        ' Don't do anything
                End Select

                ' Paint is sent as True and Scratch as False; any other text is passed through
                ' unchanged.
                Select Case strPaintOrScratch
                    Case "Paint"
                        strPaintOrScratch = "True"
                    Case "Scratch"
                        strPaintOrScratch = "False"
                End Select
                For intLoop = 2 To cstrTeldeVanGeometryFile.Count - 1
                    strNext = cstrTeldeVanGeometryFile(intLoop)
                    astrNextParts = strNext.Split(","c)
                    Select Case astrNextParts(0).Trim
                        Case "Pad"
                            strObjectType = "Pad"
                            ' Do Nothing.  Pads are currently not being sent to VMEZ as elements.
                        Case "Hole"
                            strObjectType = "Hole"
                            ' Do Nothing.
                        Case "Straight"
                            strObjectType = "Straight"
                            strStartX = astrNextParts(2).Trim
                            strStartY = astrNextParts(3).Trim
                            strEndX = astrNextParts(4).Trim
                            strEndY = astrNextParts(5).Trim
                            ' Field 1 of the input line is skipped. For example, "Straight, 0, 1,
                            ' 2, 3, 4" with width 0.01 and layers 3 gives "Straight, True, 0.010,
                            ' 1, 2, 3, 4, 3".
                            cstrFinalOutput.Add("Straight, " & strPaintOrScratch & ", " & strElementWidth & ", " & strStartX & ", " & strStartY & ", " & strEndX & ", " & strEndY & ", " & strLayerNumbers)
                        Case "Arc"
                            strObjectType = "Arc"
                        Case "Polygon"
                            strObjectType = "Polygon"
                        Case "Path"
                            strObjectType = "Path"
                        ' Any other element type stops the whole insert before the output file is
                        ' written.
                        Case Else
                            MessageBox.Show("Unexpected element type found in TeldeVan Geometry file." & vbCrLf & vbCrLf & _
                                            "   Found " & strObjectType & vbCrLf & vbCrLf & _
                                            "Expected one of the following:" & vbCrLf & vbCrLf & _
                                            "Pad, Hole, Straight, Arc, Polygon, Path")
                            Return "Unexpected Element Type Found"
                    End Select
                Next
                ' The output file is written even when no straight was found. The rule carries
                ' only the file name, not the path, and the file is deleted once the event
                ' returns.
                Dim sw As System.IO.StreamWriter = New System.IO.StreamWriter(strOutputFileName)
                If cstrFinalOutput.Count <> 0 Then
                    For Each strNext In cstrFinalOutput
                        sw.WriteLine(strNext)
                    Next
                End If
                sw.Close()
                ' Send instructions to VMEZQuestor.
                WF_DFMResults("", "InsertElements, " & System.IO.Path.GetFileName(strOutputFileName))
                If System.IO.File.Exists(strOutputFileName) Then
                    Try
                        System.IO.File.Delete(strOutputFileName)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                End If

            Case Else
                MessageBox.Show("Don't know how to handle TeldeVan Geometry File version number " & strTeldeVanGeometryVersionNumber)
                Return "Unknown Version Number"
        End Select
        WF_DFMResults("Yes", "")
        Return strStatus
    End Function
    ''' <summary>
    ''' Expands strOldLayers into single layer numbers: "1,3-5,9" gives 1, 3, 4, 5, 9 and "2-4"
    ''' gives 2, 3, 4. A non-numeric range bound makes CInt throw; otherwise the result is "OK".
    ''' </summary>
    Public Function ReplicateLayers(ByVal strOldLayers As String, ByVal strNewStartingLayer As String) As String
        Dim cstrLayerNumbers_Old_Original As New Collection(Of String) ' Like 1,3-5,9
        Dim cstrLayerNumbers_Old_Full As New Collection(Of String) ' Like 1,3,4,5,9
        Dim intStartingLayer As Integer = 0
        Dim intLastLayer As Integer = 0

        If strOldLayers.IndexOf(","c) <> -1 Then
            ' Assumes multple layer numbers present such as 1,3,4-6,9
            astrNextParts = strOldLayers.Split(","c)
            For j As Integer = 0 To astrNextParts.GetUpperBound(0)
                strNext = astrNextParts(j).Trim
                If strNext.IndexOf("-"c) <> -1 Then
                    ' Found a condensed selection  such as 5-9
                    Dim astrParts() As String = strNext.Split("-"c)
                    intStartingLayer = CInt(astrParts(0).Trim)
                    intLastLayer = CInt(astrParts(1).Trim)
                    For intLoop = intStartingLayer To intLastLayer
                        cstrLayerNumbers_Old_Original.Add(intLoop.ToString)
                    Next
                Else
                    cstrLayerNumbers_Old_Original.Add(strNext)
                End If
            Next
        Else
            If strOldLayers.IndexOf("-"c) <> -1 Then
                ' Assumes a simple sequence is present such as 1-3
                astrNextParts = strOldLayers.Split("-"c)
                intStartingLayer = CInt(astrNextParts(0).Trim)
                intLastLayer = CInt(astrNextParts(1).Trim)
                For intLoop = intStartingLayer To intLastLayer
                    cstrLayerNumbers_Old_Original.Add(intLoop.ToString)
                Next
            Else
                cstrLayerNumbers_Old_Original.Add(strOldLayers)
            End If
        End If

        Dim strTempFile As String = TempDirectory & "\" & "TempBinFile.bin"
        Return "OK"
    End Function
    ''' <summary>
    ''' Converts lengths among in, mil, cm and mm, and areas among their sq forms. A pair not
    ''' listed, including a unit to itself, returns 0, so callers convert only when the units
    ''' differ, as GetParameterValueFromHoleRange does. An empty unit name also shows a message
    ''' first.
    ''' </summary>
    Public Function ConvertNumber(ByVal dblNumbertoConvert As Double, ByVal strUnitsToConvertFrom As String, ByVal strUnitsToConvertTo As String) As Double
        If strUnitsToConvertFrom = "" Then
            MessageBox.Show("Cannot convert from " & ControlChars.Quote & ControlChars.Quote & " to " & strUnitsToConvertTo)
        End If
        If strUnitsToConvertTo = "" Then
            MessageBox.Show("Cannot convert from " & strUnitsToConvertFrom & " to " & ControlChars.Quote & ControlChars.Quote)
        End If
        Dim dblConvertedNumber As Double = 0.0R
        Select Case strUnitsToConvertFrom
            Case "in"
                Select Case strUnitsToConvertTo
                    Case "mil"
                        ' For example, 2 in gives 2000 mil and 50.8 mm.
                        dblConvertedNumber = dblNumbertoConvert * 1000 ' 1000 mils in 1 inch
                    Case "cm"
                        dblConvertedNumber = dblNumbertoConvert * 2.54 ' 2.54 cm in 1 inch
                    Case "mm"
                        dblConvertedNumber = dblNumbertoConvert * 25.4 ' 25.4 mm in 1 inch
                End Select
            Case "mil"
                Select Case strUnitsToConvertTo
                    Case "in"
                        dblConvertedNumber = dblNumbertoConvert * (0.001) ' 1000 mils in 1 inch
                    Case "cm"
                        dblConvertedNumber = dblNumbertoConvert * (0.00254) ' 2.54 cm in 1 inch
                    Case "mm"
                        ' For example, 5 mil gives 0.127 mm.
                        dblConvertedNumber = dblNumbertoConvert * (0.0254) ' 25.4 mm in 1 inch
                End Select
            Case "cm"
                Select Case strUnitsToConvertTo
                    Case "in"
                        dblConvertedNumber = dblNumbertoConvert / 2.54 ' 2.54 cm in 1 inch
                    Case "mil"
                        dblConvertedNumber = dblNumbertoConvert / (0.00254) ' 2.54 cm in 1 inch
                    Case "mm" ' 10 mm in 1 cm
                        dblConvertedNumber = dblNumbertoConvert * 10
                End Select
            Case "mm"
                Select Case strUnitsToConvertTo
                    Case "in"
                        dblConvertedNumber = dblNumbertoConvert / 25.4 ' 25.4 mm in 1 inch
                    Case "mil"
                        dblConvertedNumber = dblNumbertoConvert / (0.0254) ' 25.4 mm in 1 inch
                    Case "cm" ' 10 mm in 1 cm
                        dblConvertedNumber = dblNumbertoConvert / 10
                End Select

            Case "sq in"
                Select Case strUnitsToConvertTo
                    Case "sq mil"
                        ' Areas scale by the square of the length factor, so 1 sq in is 1000000 sq
                        ' mil and 6.4516 sq cm.
                        dblConvertedNumber = dblNumbertoConvert * (1000 ^ 2) ' 1000 mils in 1 inch
                    Case "sq cm"
                        dblConvertedNumber = dblNumbertoConvert * (2.54 ^ 2) ' 2.54 cm in 1 inch
                    Case "sq mm"
                        dblConvertedNumber = dblNumbertoConvert * (25.4 ^ 2) ' 25.4 mm in 1 inch
                End Select
            Case "sq mil"
                Select Case strUnitsToConvertTo
                    Case "sq in"
                        dblConvertedNumber = dblNumbertoConvert * (0.001 ^ 2) ' 1000 mils in 1 inch
                    Case "sq cm"
                        dblConvertedNumber = dblNumbertoConvert * (0.00254 ^ 2) ' 2.54 cm in 1 inch
                    Case "sq mm"
                        dblConvertedNumber = dblNumbertoConvert * (0.0254 ^ 2) ' 25.4 mm in 1 inch
                End Select
            Case "sq cm"
                Select Case strUnitsToConvertTo
                    Case "sq in"
                        dblConvertedNumber = dblNumbertoConvert / 2.54 / 2.54 ' 2.54 cm in 1 inch
                    Case "sq mil"
                        dblConvertedNumber = dblNumbertoConvert / 0.00254 / 0.00254 ' 2.54 cm in 1 inch
                    Case "sq mm" ' 10 mm in 1 cm
                        dblConvertedNumber = dblNumbertoConvert * 10 * 10
                End Select
            Case "sq mm"
                Select Case strUnitsToConvertTo
                    Case "sq in"
                        dblConvertedNumber = dblNumbertoConvert / 25.4 / 25.4 ' 25.4 mm in 1 inch
                    Case "sq mil"
                        dblConvertedNumber = dblNumbertoConvert / 0.0254 / 0.0254 ' 25.4 mm in 1 inch
                    Case "sq cm" ' 10 mm in 1 cm
                        dblConvertedNumber = dblNumbertoConvert / 10 / 10
                End Select
        End Select
        Return dblConvertedNumber
    End Function

    ''' <summary>
    ''' Parses text with the given culture and any number style. Text that does not parse becomes
    ''' positive infinity instead of throwing, and a culture of Nothing makes TryParse use the
    ''' current culture.
    ''' </summary>
    Public Function c2dbl(ByVal strDoubleToConvert As String, ByVal ciCI As System.Globalization.CultureInfo) As Double
        Dim blnExpected As Boolean = True
        Dim dblDoubleValue As Double = 0.0R
        Dim blnEntryOK As Boolean = False
        blnEntryOK = Double.TryParse(strDoubleToConvert, Globalization.NumberStyles.Any, ciCI, dblDoubleValue)

        ' Special cases
        If blnEntryOK = False Then
            dblDoubleValue = Double.PositiveInfinity
        Else
            If blnEntryOK = blnExpected Then
                ' Do nothing.  Conversion successful.
            End If
        End If
        Return dblDoubleValue
    End Function
    ''' <summary>
    ''' Tests whether dblValueToCompare lies within a percentage of dblReferenceValue, inclusive.
    ''' "5%", 10 and 10.4 give a limit of 0.5 and return True. A zero reference gives False.
    ''' </summary>
    Public Function ValuesAreCloseEnough(ByVal strAllowedErrorPercentage As String, ByVal dblReferenceValue As Double, ByVal dblValueToCompare As Double) As Boolean
        If dblReferenceValue = 0.0R Then
            Return False
        Else
            Dim dblAbsoluteErrorLimit As Double = 0.0R
            Try
                ' The last character is dropped whenever the text contains a percent sign, so the
                ' sign must be at the end.
                If strAllowedErrorPercentage.IndexOf("%"c) <> -1 Then
                    strAllowedErrorPercentage = strAllowedErrorPercentage.Substring(0, strAllowedErrorPercentage.Length - 1)
                End If

                ' An unparseable percentage becomes infinity through c2dbl, so for a positive
                ' reference every value passes. A negative reference gives a negative limit, which
                ' no absolute difference can meet.
                dblAbsoluteErrorLimit = 0.01 * dblReferenceValue * c2dbl(strAllowedErrorPercentage, ciUS)
                If Math.Abs(dblReferenceValue - dblValueToCompare) <= dblAbsoluteErrorLimit Then
                    Return True
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
            Return False
        End If
    End Function

    ''' <summary>
    ''' One hole diameter band, the rule value that applies to holes within it, and the rule type it
    ''' belongs to.
    ''' </summary>
    Public Class HoleRange ' This is read in, from the RuleSet in individual DFMControls that invoke this.
        Private m_SmallHoleDiameter As Double = 0.0R
        Friend Property SmallHoleDiameter() As Double
            Get
                SmallHoleDiameter = m_SmallHoleDiameter
            End Get
            Set(ByVal value As Double)
                m_SmallHoleDiameter = value
            End Set
        End Property
        Private m_LargeHoleDiameter As Double = 0.0R
        Friend Property LargeHoleDiameter() As Double
            Get
                LargeHoleDiameter = m_LargeHoleDiameter
            End Get
            Set(ByVal value As Double)
                m_LargeHoleDiameter = value
            End Set
        End Property
        Private m_ParameterValue As Double = 0.0R
        Friend Property ParameterValue() As Double
            Get
                ParameterValue = m_ParameterValue
            End Get
            Set(ByVal value As Double)
                m_ParameterValue = value
            End Set
        End Property
        Private m_ParameterType As String = ""
        Friend Property ParameterType() As String
            Get
                ParameterType = m_ParameterType
            End Get
            Set(ByVal value As String)
                m_ParameterType = value
            End Set
        End Property

    End Class
    ''' <summary>
    ''' Builds the bands of one rule type from MARandMDCHoleRanges, parsing numbers with the
    ''' rule-set culture. "X|0.1|0.5|0.02*Y|0.1|0.5|0.03" with type X gives one band from 0.1 to 0.5
    ''' with value 0.02. Numbers that do not parse become infinity through c2dbl.
    ''' </summary>
    Friend Function CreateHoleRangeCollection(ByVal strParameterType As String) As Collection(Of HoleRange)
        Dim chrCollection As New Collection(Of HoleRange)
        Dim astrBaseNodeValues() As String = MARandMDCHoleRanges.Split("*"c)
        Dim strNext As String = ""
        For i As Integer = 0 To astrBaseNodeValues.GetUpperBound(0)
            strNext = astrBaseNodeValues(i).Trim
            Dim astrNextBase() As String = strNext.Split("|"c)
            Dim strTypeToFind As String = astrNextBase(0).Trim
            If strTypeToFind = strParameterType Then
                ' Make sure to take note of the ParameterType string that is passed into this method.
                Dim chrNew As New HoleRange
                chrNew.ParameterType = strParameterType
                chrNew.SmallHoleDiameter = c2dbl(astrNextBase(1).Trim, m_DFMRuleSetCulture)
                chrNew.LargeHoleDiameter = c2dbl(astrNextBase(2).Trim, m_DFMRuleSetCulture)
                chrNew.ParameterValue = c2dbl(astrNextBase(3).Trim, m_DFMRuleSetCulture)
                chrCollection.Add(chrNew)
            End If
        Next
        Return chrCollection
    End Function
    ''' <summary>
    ''' Returns the value of the first band of the given type whose range contains dblHoleDiameter,
    ''' both ends inclusive. With no matching band the function returns 0.
    ''' </summary>
    Friend Function GetParameterValueFromHoleRange(ByVal dblHoleDiameter As Double, ByVal strParameterTypeToFind As String, _
                                                    ByVal chrHoleRangeCollectionToSearch As Collection(Of HoleRange)) As Double
        Dim strParameterType As String = ""
        Dim dblSmallHoleDiameter As Double = 0.0R
        Dim dblLargeHoleDiameter As Double = 0.0R
        Dim dblMarValue As Double = 0.0R

        For Each chrNext In chrHoleRangeCollectionToSearch
            If chrNext.ParameterType = strParameterTypeToFind Then  ' Make sure to take note of the ParameterType string that is passed into this method.
                ' Within this range of holes.
                dblSmallHoleDiameter = chrNext.SmallHoleDiameter
                dblLargeHoleDiameter = chrNext.LargeHoleDiameter
                If dblHoleDiameter >= dblSmallHoleDiameter Then
                    If dblHoleDiameter <= dblLargeHoleDiameter Then
                        dblMarValue = chrNext.ParameterValue
                        ' The value is converted when the units differ. For example, a 0.3 hole in
                        ' a 0.1 to 0.5 band with value 0.02, inch rules and mm host units returns
                        ' 0.508.
                        If strVMEZUnits <> DFMRuleSetUnits_Geometry Then
                            dblMarValue = ConvertNumber(dblMarValue, DFMRuleSetUnits_Geometry, strVMEZUnits)
                        End If
                        GetParameterValueFromHoleRange = dblMarValue
                        Exit Function
                    End If
                End If
            End If
        Next
    End Function

    ' Smart DFM
    ' Smart DFM Class
    ' This event handler will be fired off when Smart DFM needs to do an automatic DFM operation.
    Public Delegate Sub WF_DFMResults_EventHandler(ByVal sender As Object, ByVal e As WF_DFMResults_EventArgs)
    Public Event WF_DFMResults_Event As WF_DFMResults_EventHandler
    ''' <summary>
    ''' Carries the EnableInterface text and the rule string to the handler; both are fixed at
    ''' construction and read-only.
    ''' </summary>
    Public Class WF_DFMResults_EventArgs
        Inherits System.ComponentModel.CancelEventArgs
        ' We want to ensure that the DFMResults_EventArgs() class has a constructor that passes the EnableInterface property and the DFMResults property.

        Private m_EnableInterface As String
        Private m_DFMRule As String
        Public Sub New(ByVal EnableInterface As String, ByVal DFMRule As String)
            m_EnableInterface = EnableInterface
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
    End Class ' End of WF_DFMResults_EventArgs class
    ''' <summary>
    ''' Raises the event synchronously, so every handler finishes before this returns. The failure
    ''' flag set by ProcessDFMResults and the deletion of Temp.bin rely on that. EnableInterface is
    ''' sent as "", "No" or "Yes", and several sequences end with "Yes" and an empty rule. With no
    ''' handler attached nothing happens.
    ''' </summary>
    Public Sub WF_DFMResults(ByVal EnableInterface As String, ByVal DFMRule As String)
        ' Fire off the WF_DFMResults_Event event handler.
        Dim e As WF_DFMResults_EventArgs = New WF_DFMResults_EventArgs(EnableInterface, DFMRule)
        RaiseEvent WF_DFMResults_Event(Me, e)
    End Sub

    Public Delegate Sub SetEZPCBQuoteProperty_EventHandler(ByVal sender As Object, ByVal e As SetEZPCBQuoteProperty_EventArgs)
    Public Event SetEZPCBQuoteProperty_Event As SetEZPCBQuoteProperty_EventHandler
    ''' <summary>
    ''' Carries the property name and value of a request to the host; both are fixed at construction
    ''' and read-only.
    ''' </summary>
    Public Class SetEZPCBQuoteProperty_EventArgs
        Inherits System.ComponentModel.CancelEventArgs
        ' We want to ensure that the SetEZPCBQuoteProperty_EventArgs() class has a constructor that passes the PropertyToSet property and the PropertyValue property.

        Private m_PropertyToSet As String
        Private m_PropertyValue As String
        Public Sub New(ByVal PropertyToSet As String, ByVal PropertyValue As String)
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
    End Class ' End of SetEZPCBQuoteProperty_EventArgs class
    ''' <summary>
    ''' Raises the event synchronously, like WF_DFMResults. GetXMLDocument uses it with
    ''' "GetXMLString" and the form name, then reads m_XMLString.
    ''' </summary>
    Public Sub SetEZPCBQuoteProperty(ByVal PropertyToSet As String, ByVal PropertyValue As String)
        ' This procedure allows the User Control to talk to EZPCBQuote.
        Dim e As SetEZPCBQuoteProperty_EventArgs = New SetEZPCBQuoteProperty_EventArgs(PropertyToSet, PropertyValue)
        RaiseEvent SetEZPCBQuoteProperty_Event(Me, e)
    End Sub

    ''' <summary>
    ''' The base does nothing; derived controls override it to update their form report.
    ''' </summary>
    Public Overridable Sub UpdateFormReport(ByVal strFileName As String)

    End Sub

End Class
