' Holds the per-instance state of the AnalyzeMyDesign form: result and status-message collections,
' progress flags, counters, rule-set limits and board measurements kept as strings, matching
' Double and Integer fields, and a block of m_ settings. Every field is initialized where it is
' declared. VB runs these initializers inside the constructor before InitializeComponent, so the
' collections, the XML document and the DFMUserControl instance already exist when designer code
' runs. All methods of the partial class share these fields, so their values carry over from call
' to call. Dispose releases the designer components and then always hands off to the base Form.
Imports System.Globalization
Imports System.Text
Imports System.Xml.XPath

Partial Public Class AnalyzeMyDesign
    Inherits System.Windows.Forms.Form

    'Windows Form 設計工具所需的

    Private intNumberOfBoardLayers As Integer = 0
    Private strLayersToTest As String = ""
    Private cstrMTWResults As New Collections.ObjectModel.Collection(Of String)
    Private cstrMSResults As New Collections.ObjectModel.Collection(Of String)
    Private blnFinishedCollectingMTWOrMSResults As Boolean = False
    Private strDialogResult As String = "OK"
    Private blnUpdateStatus As Boolean = True
    ''' <summary>
    ''' The percentage is stored as text with its percent sign, so Double.Parse on it unchanged
    ''' would throw FormatException. The sign has to be stripped before any numeric use.
    ''' </summary>
    Private strAllowableErrorPercentage As String = "1%"    'Added 2015_03_31 - Port existing vb6 functionality

    ''' <summary>
    ''' A fixed en-US culture that does not follow the user's regional settings, so numbers format
    ''' and parse with a period as the decimal separator. Using the current culture on a machine
    ''' with comma decimals would give a different string or parse result for the same value.
    ''' </summary>
    Private ciUS As New CultureInfo("en-US")
    ''' <summary>
    ''' VB names are case-insensitive, so inside this class the bare name Encoding refers to this
    ''' field, not to the System.Text.Encoding type. That is why the type is fully qualified here,
    ''' and new code in the class that needs the type must qualify it the same way.
    ''' </summary>
    Private encoding As System.Text.Encoding = System.Text.Encoding.UTF8
    ''' <summary>
    ''' Dim at class level is Private. The XML document starts empty with each form instance and is
    ''' shared by every method of the class that uses it.
    ''' </summary>
    Dim Doc As New System.Xml.XmlDocument
    ''' <summary>
    ''' Because the control is created in a field initializer, its constructor runs every time this
    ''' form is constructed, before InitializeComponent.
    ''' </summary>
    Dim UC As New TeldeVan.DFMControls.DFMUserControl()

    Dim cstrDFMResults As New Collections.ObjectModel.Collection(Of String)

    Dim cstrLayerNames As New Collections.ObjectModel.Collection(Of String)
    Private cstrStatusMessageLines As New Collections.ObjectModel.Collection(Of String)
    Private cstrCD_StatusMessageLines As New Collections.ObjectModel.Collection(Of String)
    Private cstrPD_StatusMessageLines As New Collections.ObjectModel.Collection(Of String)
    Private strVMEZUnits As String = ""
    Private strVMEZUnitsWhenSaved As String = ""
    Private strDFMState As String = ""
    ''' <summary>
    ''' Both status fields start at -1 rather than 0, so a status that has never been assigned can
    ''' be told apart from a status of zero.
    ''' </summary>
    Private intStatus As Integer = -1
    Private intWorstCaseStatus As Integer = -1
    Private blnMeLoadedAlready As Boolean = False
    Private blnDFMChecksStarted As Boolean = False
    Private blnDFMRuleFinished As Boolean = False
    Private cstrDrillRoutSpecs As New Collections.ObjectModel.Collection(Of String)
    Private blnContainsPlatedThroughHoles As Boolean = False
    Private blnContainsNonPlatedThroughHoles As Boolean = False
    Private blnContainsPlatedInternalRouts As Boolean = False
    Private blnContainsNonPlatedInternalRouts As Boolean = False
    Private cstrOnlyNCTools As New Collections.ObjectModel.Collection(Of String)
    Private cstrDrillDataIsCorrectSize As New Collections.ObjectModel.Collection(Of String)
    Private cstrRoutDataIsCorrectSize As New Collections.ObjectModel.Collection(Of String)
    Private cstrOnlyPresetSizes As New Collections.ObjectModel.Collection(Of String)
    Private cstrIntersectingHoles As New Collections.ObjectModel.Collection(Of String)
    Private cstrHoleSpacing As New Collections.ObjectModel.Collection(Of String)
    Private cstrMinimumDrillClearancePerLayer As New Collections.ObjectModel.Collection(Of String)
    Private cstrRoutData As New Collections.ObjectModel.Collection(Of String)
    Private cstrRoutInfo As New Collections.ObjectModel.Collection(Of String)
    ''' <summary>
    ''' The loop counter lives at instance level, so its value persists between calls and is shared
    ''' by every method that uses it. A method that calls another method using the same counter
    ''' would see its value changed.
    ''' </summary>
    Dim intLoop As Integer = 0
    ''' <summary>
    ''' These three collections sort tree nodes into OK, error and warning groups. The integer
    ''' counters below start at 0 and their string counterparts start empty.
    ''' </summary>
    Private cstrDFMRules_OK As New Collections.ObjectModel.Collection(Of TreeNode)
    Private cstrDFMRules_Errors As New Collections.ObjectModel.Collection(Of TreeNode)
    Private cstrDFMRules_Warnings As New Collections.ObjectModel.Collection(Of TreeNode)
    Private strActiveDFMRule As String = ""
    Private intOKQty As Integer = 0
    Private intErrorQty As Integer = 0
    Private intWarningQty As Integer = 0
    Private strOKQty As String = ""
    Private strErrorQty As String = ""
    Private strWarningQty As String = ""
    Private intTotalErrorQty As Integer = 0
    Private intTotalWarningQty As Integer = 0
    Private strTotalErrorQty As String = ""
    Private strTotalWarningQty As String = ""
    ''' <summary>
    ''' The node colors come from the Windows system palette rather than fixed RGB values, so
    ''' selected and unselected nodes follow the user's display theme.
    ''' </summary>
    Private clrSelectedNode_ForeColor As Color = SystemColors.HighlightText
    Private clrSelectedNode_BackColor As Color = SystemColors.Highlight
    Private clrUnselectedNode_ForeColor As Color = SystemColors.WindowText
    Private clrUnselectedNode_BackColor As Color = SystemColors.Window
    Private strDFMRuleSetNameToCheck As String = ""
    Private strBoardOutlineLayerNumber As String = ""
    Private strDrillLayerNumber As String = ""
    Private strLayerNumbersThatNeedToBeSetNegative As String = ""
    Private cstrQuoteParameters As New Collections.ObjectModel.Collection(Of String)
    ''' <summary>
    ''' Each rout layer is held twice, as a string starting empty and as an Integer starting at 0.
    ''' Nothing in this file keeps each pair in step, so code that changes one value must also
    ''' update the other.
    ''' </summary>
    Private strRoutLayerNumber_BoardOutline As String = ""
    Private intRoutLayerNumber_BoardOutline As Integer = 0
    Private strRoutLayerNumber_NonPlatedInternalRouts As String = ""
    Private intRoutLayerNumber_NonPlatedInternalRouts As Integer = 0
    Private strRoutLayerNumber_PlatedInternalRouts As String = ""
    Private intRoutLayerNumber_PlatedInternalRouts As Integer = 0
    Private strTempLayerNumber As String = ""
    Private intTempLayerNumber As Integer = 0
    Private strTempFileName As String = ""
    Private strMTW_Requirement_LowestCost As String = ""
    Private strMTW_Requirement_MediumCost As String = ""
    Private strMTW_Requirement_HighestCost As String = ""
    ''' <summary>
    ''' The Double requirement fields mirror the string fields above them by name and start at 0,
    ''' independent of whatever text the strings later hold.
    ''' </summary>
    Private dblMTW_Requirement_LowestCost As Double = 0
    Private dblMTW_Requirement_MediumCost As Double = 0
    Private dblMTW_Requirement_HighestCost As Double = 0
    Private strMS_Requirement_LowestCost As String = ""
    Private strMS_Requirement_MediumCost As String = ""
    Private strMS_Requirement_HighestCost As String = ""
    Private dblMS_Requirement_LowestCost As Double = 0
    Private dblMS_Requirement_MediumCost As Double = 0
    Private dblMS_Requirement_HighestCost As Double = 0
    Private strSelectedCopperWeight As String = ""
    Private blnCopperWeightFound As Boolean = False
    Private dblMTW_Requirement_HighestCost_Inner As Double = 0
    Private strMTW_Requirement_HighestCost_Inner As String = ""
    Private strInnerOrOuterOrBoth As String = ""
    Private strSelectedCopperWeight_Outer As String = ""
    Private strSelectedCopperWeight_Inner As String = ""
    ''' <summary>
    ''' The vendor and rule-set values, including the size, area, clearance, character and
    ''' hole-spacing limits, are all kept as strings. Any comparison against board measurements
    ''' needs a parse first, and parsing with ciUS keeps the result independent of locale.
    ''' </summary>
    Private m_VendorName As String = ""
    Private m_VendorID As String = ""
    Private m_RuleSetName As String = ""
    Private m_RuleSetID As String = ""
    Private m_RuleSetType As String = ""
    Private m_MinDLLReq As String = ""
    Private m_RuleSetVersion As String = ""
    Private m_MinimumPCBSizeXAxis As String = ""
    Private m_MaximumPCBSizeXAxis As String = ""
    Private m_MinimumPCBSizeYAxis As String = ""
    Private m_MaximumPCBSizeYAxis As String = ""
    Private m_MinimumPCBArea As String = ""
    Private m_MaximumPCBArea As String = ""
    Private m_MaximumHoleDensity As String = ""
    Private m_HoleDensitySurcharge As String = ""
    Private m_MinimumEdgeClearance_Outer As String = ""
    Private m_MinimumDrillClearance_Outer As String = ""
    Private m_MinimumDrillPad_Outer As String = ""
    Private m_MinimumEdgeClearance_Inner As String = ""
    Private m_MinimumDrillClearance_Inner As String = ""
    Private m_MinimumDrillPad_Inner As String = ""
    Private m_MinimumCharacterThickness_Error As String = ""
    Private m_MinimumCharacterThickness_Warning As String = ""
    Private m_MinimumCharacterSpacing_Error As String = ""
    Private m_MinimumCharacterSpacing_Warning As String = ""
    Private m_MinimumWebStraights_Warning As String = ""
    Private m_MinimumWebRounds_Warning As String = ""
    Private m_StopOnSilkScreenWarnings As String = ""
    Private m_StopOnSolderMaskWarnings As String = ""
    Private m_HoleRangeLow As String = ""
    Private m_MinimumHoleSpacing_Low_Warning As String = ""
    Private m_MinimumHoleSpacing_Low_Error As String = ""
    Private m_HoleRangeHigh As String = ""
    Private m_MinimumHoleSpacing_High_Warning As String = ""
    Private m_MinimumHoleSpacing_High_Error As String = ""
    Private my_PCBSizeXAxis As String = ""
    Private my_PCBSizeYAxis As String = ""
    Private my_PCBArea As String = ""
    Private my_MinimumTraceWidth As String = ""
    Private my_MinimumSpacing As String = ""
    Private my_MinimumEdgeClearance As String = ""
    Private my_MinimumDrillClearance As String = ""
    Private my_MinimumDrillPad As String = ""
    Private my_MinimumCharacterThickness As String = ""
    Private my_MinimumCharacterSpacing As String = ""
    Private my_MinimumWeb As String = ""
    Private my_StopOnSilkScreenWarnings As String = ""
    Private my_StopOnSolderMaskWarnings As String = ""
    ''' <summary>
    ''' These Double fields pair by name with the my_ strings above, for example my_PCBArea with
    ''' dbl_MyPCBArea. Both members of a pair start at their empty or zero defaults.
    ''' </summary>
    Private dbl_MyPCBSizeXAxis As Double = 0
    Private dbl_MyPCBSizeYAxis As Double = 0
    Private dbl_MyPCBArea As Double = 0
    Private dbl_MyMinimumTraceWidth As Double = 0
    Private dbl_MyMinimumSpacing As Double = 0
    Private dbl_MyMinimumEdgeClearance As Double = 0
    Private dbl_MyMinimumDrillClearance As Double = 0
    Private dbl_MyMinimumDrillPad As Double = 0
    Private dbl_MyMinimumCharacterThickness As Double = 0
    Private dbl_MyMinimumCharacterSpacing As Double = 0
    Private dbl_MyMinimumWeb As Double = 0
    Private cstrMyPCBParameterNames As New Collections.ObjectModel.Collection(Of String)
    Private m_EZQOpenMode As String = ""
    Private m_DontShowBudgetaryQuoteOnly As String = ""
    Private m_AutoStart As Boolean = False
    Private m_VMEZ_VersionNumber As String = ""
    Private m_TopCopperAndBoardOutlineBitmapString As String = ""
    Private m_EZPCBQuoteFileName As String = ""
    Private m_ActiveDFMRuleName As String = ""
    Private m_DataDirectory As String = ""
    Private m_QuoteDirectory As String = ""
    Private m_EZQMFG_ID As String = ""
    Private m_EZPCBQuoteUserID As String = ""
    Private m_AnalyzeMyDesignSaveDirectory As String = ""
    Private m_DFMRuleSetUnits_Size As String = ""
    Private m_DFMRuleSetUnits_Geometry As String = ""
    Private m_DFMRuleSetUnits_Drill As String = ""
    Private m_DFMRuleSetUnits_Rout As String = ""
    Private m_TempDirectory As String = ""
    Private m_DFMRulesDirectory As String = ""
    Private m_SelectedPCBVendorName As String = ""
    Private m_SelectedDFMRuleSetName As String = ""
    Private m_cstrDFMRuleSetNames As New Collections.ObjectModel.Collection(Of String)
    Private m_strXMZFormName As String = ""
    Private m_ExcelXMLParametersFilename As String = ""
    Private m_DFMRulesToAnalyze As New Collections.ObjectModel.Collection(Of String)
    Private m_XMLString As String = ""
    Private m_GetMTWResultsFromXMZFile As Boolean = False
    Private m_QuoteName As String = ""
    Private m_QuoteMode As String = ""
    Private m_MyQuoteReturnEmailAddresses As String = ""
    Private m_FavoritePCBManufacturerIDs As String = ""
    Private m_RFQDefaultBoardQty_0 As String = ""
    Private m_RFQDefaultBoardQty_1 As String = ""
    Private m_RFQDefaultDelivery_0 As String = ""
    Private m_RFQDefaultDelivery_1 As String = ""
    Private m_ReturnQuoteVia As String = ""
    ''' <summary>
    ''' Unlike the neighboring settings, this one starts as the text "False". Boolean.Parse accepts
    ''' that text, so the setting has a usable value even before it is loaded.
    ''' </summary>
    Private m_DontShowQuoteProcessMessage As String = "False"
    Private m_QuoteProcessMessage_FileOptions As String = ""
    Private m_PrintedReportStyle As String = ""
    Private m_QuoteBrowser_Location As String = ""
    Private m_QuoteBrowser_Size As String = ""

    ''' <summary>
    ''' By the time InitializeComponent is called, every field initializer above has already run, so
    ''' designer-generated code and the handlers it wires up can rely on these fields.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base Form is disposed even if disposing the designer
        ' components throws.
        Try
            ' components stays Nothing when the designer added no components. When disposing is
            ' False, the call comes from finalization, where other managed objects must not be
            ' touched, so they are skipped.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs on both the explicit-dispose path and the finalizer path, so the window handle
            ' and the base class resources are always released.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
