' Holds the per-instance state of a quote user control: user and licence text, folder and file
' paths, feature colours, the selected vendor and rule-set objects, and the numeric limits of a
' rule set, many of them kept as text. Field initializers run top to bottom, so the paths built
' from the data and temp folders, the copies of the temp folder and the login address built from
' the web-services object each depend on fields declared above them. The constructor builds the
' child controls after those initializers have run, and Dispose releases the component container
' before handing off to the base control.
Option Explicit On
Option Infer Off
Option Strict On
Imports System
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Data
Imports System.Drawing
Imports System.Drawing.Color
Imports System.Drawing.Drawing2D
Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Reflection.Assembly
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Timers
Imports System.Windows
Imports TeldeVan.DFMControls
Imports System.Xml
Partial Public Class EZPCBQuote
    Inherits System.Windows.Forms.UserControl

#Region "Variable Declarations"
    ''' <summary>
    ''' This variable hold True when I am in beta mode.
    ''' </summary>
    Dim blnBetaMode As Boolean = False
    ''' <summary>
    ''' The user name of the person using this quote.
    ''' </summary>
    Dim strSmartDFMUserName As String = ""
    ''' <summary>
    ''' This field and the text settings after it start as empty strings rather than Nothing, so
    ''' comparisons and concatenations on them work before any settings have been loaded.
    ''' </summary>
    Dim strSmartDFMEmailAddress As String = ""
    Dim strDontShowBudgetaryQuoteOnly As String = ""
    Dim strQuoteWindowWidth As String = ""
    Dim strPCBSource As String = ""
    Dim strHelpFileName As String = "SmartDFMHelp.chm"
    Dim strHelpTopic As String = "Introduction.htm"
    Dim strEditorName As String = ""
    Dim blnInitilizeInProgress As Boolean = False
    Dim blnGetAQuoteAfterAnalyzeMyDesignCloses As Boolean = False
    Dim blnAutomaticallyGetAnInstantQuote As Boolean = False
    Dim blnAlreadyGotAQuote As Boolean = False
    ''' <summary>
    ''' Unlike the neighbouring flags, this one starts True, so uploads are permitted until
    ''' something clears it.
    ''' </summary>
    Dim blnOKToUploadFilesToTeldeVan As Boolean = True
    Dim strUploadJobToTeldeVan As String = ""
    Dim strQuoteParametersFileName As String = ""
    Dim strQuoteParameters As String = ""



    ''' <summary>
    ''' The Uri is parsed while the control is being constructed, before the constructor body runs,
    ''' so a malformed address here would make creating the control throw.
    ''' </summary>
    Dim myPromotionURL As Uri = New Uri("http://www.promotions.example/main/PCBU%20Pages/Promotional.aspx")

    Dim blnRunningDFMReview As Boolean = False
    Dim strVMEZUnits As String = ""
    Dim strTopCopperAndBoardOutlineBitmapString As String = ""
    Dim blnIgnoreSavedWorkOfflineSetting As Boolean = False
    Dim blnSpecialTestModeActive As Boolean = False
    Dim blnDontRespondToTreeViewEvents As Boolean = False
    ''' <summary>
    ''' A fixed culture that does not follow the machine's regional settings, so numbers and dates
    ''' format and parse the same way everywhere; it is Friend so other types in the assembly can
    ''' share it.
    ''' </summary>
    Friend ciUS As CultureInfo = New CultureInfo("en-US")
    ''' <summary>
    ''' The start-up screen object is constructed along with this control, so it already exists when
    ''' any other code refers to it.
    ''' </summary>
    Dim frmStartUp As StartUpScreen = New StartUpScreen()
    Dim strActivateTestRulesPassword As String = "<TEST_RULES_PASSWORD>"

    Dim cstrLayerNames As New Collection(Of String)

    ''' <summary>
    ''' WithEvents lets methods of this class attach to the worker's events through Handles clauses;
    ''' its DoWork handler runs off the UI thread, so it must not touch controls directly.
    ''' </summary>
    Private WithEvents bwPostEvent As New BackgroundWorker()

    ''' <summary>
    ''' A System.Timers.Timer with no SynchronizingObject raises Elapsed on a thread-pool thread,
    ''' not the UI thread, so handlers that update controls have to marshal back.
    ''' </summary>
    Private tmrPostEvent As New System.Timers.Timer
    Private dblTotalTimerTime As Double = 0.0

    Dim blnPostEventSuccessful As Boolean = False


    Dim strMyUserID As String = ""
    Dim strMyLockingCode As String = ""
    Dim strCAMMasterID As String = ""
    Dim strVMEZVersionNumber As String = ""
    Dim strDontShowAgainUntil As String = ""
    Dim blnShowInsertEdgeClearanceWarning As Boolean = True
    Dim blnEZPCBQuoteIsBeta As Boolean = True
    ''' <summary>
    ''' A value of -1 means no rule set is selected, and valid indexes start at 0, so readers must
    ''' check for -1 before indexing a collection with it.
    ''' </summary>
    Dim intCurrentlySelectedRuleSetIndex As Integer = -1

    Dim strDFMRuleSetIndeciesWeveTriedToOpen As String = ""


    Dim intMasterBinaryFileVersionNumber As Integer = 2
    Dim encoding As System.Text.Encoding = System.Text.Encoding.UTF8

    Dim blnAnalyzeMyDesign As Boolean = False
    Dim blnQuoteFileSaved As Boolean = True

    Dim blnAllowManualDFMTreeNodeSelection As Boolean = False
    Dim blnReadingMasterBinFile As Boolean = False
    Dim blnPCBVendorSelectedWhenReadingMasterBinFile As Boolean = False
    Dim blnDFMRuleSetSelectedWhenReadingMasterBinFile As Boolean = False

    Dim blnIncorrectEZPCBQuoteVersionNumber As Boolean = False
    Dim strDFMRuleSetVersionNumber As String = "2"                             'this variable must be changed when the new DFM rule sets are developed.
    Dim intLoop As Integer = 0
    Dim blnFormLoaded As Boolean = False
    Dim blnViewMasterEZHasInitializedMe As Boolean = False
    Dim strNext As String = ""
    Dim cstrSavedSettings As New Collection(Of String)
    Dim strMyInstallationDirectory As String = ""

    Dim strDefaultDFMRuleSetsDirectory As String = ""
    Dim strHelpFilesDirectory As String = ""
    ''' <summary>
    ''' These paths are composed by concatenating with a backslash when the control is created;
    ''' nothing in this class creates the folders, so code writing to them needs them to exist
    ''' first.
    ''' </summary>
    Dim strOfflineDFMRuleSets As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\TeldeVan\SmartDFM\Offline DFM Rule Sets"
    Dim strDFMRulesDirectory As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\TeldeVan\SmartDFM\DFM Rules"
    Dim strReportDirectory As String = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
    Dim strDataDirectory As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\TeldeVan\SmartDFM"
    Dim strTempDirectory As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\TeldeVan\SmartDFM\Temp"
    ''' <summary>
    ''' Initializers run in declaration order, so strDataDirectory must stay above this line; if it
    ''' were declared below, it would still be Nothing here, and the concatenation would yield just
    ''' "\MyQuoteFiles".
    ''' </summary>
    Dim strMyQuoteFilesDirectory As String = strDataDirectory & "\MyQuoteFiles"
    Dim strMyBinFilesDirectory As String = strDataDirectory & "\MyBinFiles"
    ''' <summary>
    ''' Built from strTempDirectory, so it lands under the local application data folder, ending in
    ''' "\Temp\DFM Bin Files".
    ''' </summary>
    Dim strDFMBinFilesDirectory As String = strTempDirectory & "\DFM Bin Files"
    Dim strDirectToFloor_LockedFilesDirectory As String = ""
    Dim strSavedSettingsFileName As String = strDataDirectory & "\SmartDFM.cfg"
    Dim strGraphicsSketchLayerNumbers As String = ""
    Dim strGraphicSketchParameters As String = ""
    Dim MyWebComm As TeldeVan.Comm.WebComm.WebServices = New TeldeVan.Comm.WebComm.WebServices
    Dim cstrRunDFMReviewNames As New Collection(Of String)             'this is the names of the DFM Rule controls that have been selected in the RunDFMReviewForm
    Dim strSelectedDFMRuleSetID As String = ""                  'This is the ID of the DFM Rule set that has been selected on the tree view.

    Dim DFMRuleControls As New Collection(Of DFMUserControl)
    Dim strPreviouslySelectedNodeName As String = ""

    Dim cstrTreeViewRuleNames As New Collection(Of String)
    ''' <summary>
    ''' This is the selected DFMRuleSet index in the DFM Rules collection in MyDFMRuleSets.
    ''' </summary>
    Dim intSelectedDFMRuleIndex As Integer = -1
    ''' <summary>
    ''' This is the filename of the XML file that will be written to create our Excel Quote Report File.
    ''' This file is then processed by MTW to create an XMZ file and then an XLS file.
    ''' </summary>
    Dim strXMLReportFileName As String = ""
    ''' <summary>
    ''' This is the filename of the XMZ file that lists the DFM Rules and the pass/fail status.
    ''' This file is then processed by GSE to create the Form Letter in HTML that can be displayed
    ''' in MTW or a bitmap of PCB features sent to us by the Customer (Top, bottom etc..)
    ''' </summary>
    Dim strXMZFormFileName As String = ""
    Dim strExcelQuoteParametersFileName As String = ""
    ''' <summary>
    ''' The stream is created empty at construction and lives as long as the control does.
    ''' </summary>
    Dim msXMLDFMRuleSet As New MemoryStream
    Dim intSeconds As Integer = 0

    Dim strWelcomeMessage As String = ""
    Dim strInitializeQuoteMessage As String = ""
    Dim strStopAfter As String = ""
    Dim strStopAfterXErrors As String = ""
    Dim cstrDFMResults As Collection(Of String) = New Collection(Of String)
    Dim cstrColorPaletteToRestore As New Collection(Of String)
    Dim cstrLayerColors As New Collection(Of String)
    Dim cstrColorPreferences As New Collection(Of String)
    ''' <summary>
    ''' The location is held as "x,y" text, defaulting to "0,0", the top-left corner, so whatever
    ''' reads it has to split on the comma and convert both parts.
    ''' </summary>
    Dim strLayerReviewLocation As String = "0,0"
    Dim strQuoteBrowserLocation As String = ""
    Dim strQuoteBrowserSize As String = ""
    Dim blnGetMTWResultsFromXMZFile As Boolean = False


    Dim cstrPostEventCollection As New Collection(Of String)

    Dim swStopWatch As New Stopwatch
    Dim strJobName As String = ""
    Dim cstrEZPCBQuoteManufacturerDefaultUsersNames As New Collection(Of String)
    Dim blnEZQDiagnosticsFileShouldBeGenerated As Boolean = False
    ''' <summary>
    ''' Also derived from strDataDirectory, so it moves with that folder if its initializer changes.
    ''' </summary>
    Dim strEZQDiagnosticFileName As String = strDataDirectory & "\EZQDiagnostic.txt"
    Dim cstrEZQDiagnosticContents As Collection(Of String) = New Collection(Of String)
    Dim m_EncodedExpirationDate As String = ""
    Dim m_ExpirationDate As String = ""
    Dim m_QuoteMode As String = ""
    Dim strPrintedReportStyle As String = ""

    ''' <summary>
    ''' The root comes from the web-services object, which is why MyWebComm must be declared above;
    ''' the login Uri appends a path and query to this root, so a root ending in a slash would
    ''' produce a double slash.
    ''' </summary>
    Dim strRootURL As String = MyWebComm.OrderWebSiteURL
    Dim myLoginURL As Uri = New Uri(strRootURL & "/quote/login/login.aspx?hdr=no")

#Region "Variables to Store Actual Colors in Quote Parameters"

    ''' <summary>
    ''' Each three-argument FromArgb call gives a fully opaque colour from red, green and blue
    ''' components in the range 0 to 255; the Byte-then-Integer casts leave those values unchanged.
    ''' </summary>
    Dim clrPlatedDrills As Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
    Dim clrNonPlatedDrills As Color = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
    Dim clrInternalRouts As Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
    Dim clrBoardOutline As Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Dim clrTopSilkScreen As Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
    Dim clrTopSolderMask As Color = Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(0, Byte), Integer))
    Dim clrTopCopper As Color = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(0, Byte), Integer))


    ''' <summary>
    ''' The eight numbered colours, clr2 to clr9, all start with the same value, so they cannot be
    ''' told apart until something assigns them.
    ''' </summary>
    Dim clr2 As Color = Color.FromArgb(63, 0, 63)
    Dim clr3 As Color = Color.FromArgb(63, 0, 63)
    Dim clr4 As Color = Color.FromArgb(63, 0, 63)
    Dim clr5 As Color = Color.FromArgb(63, 0, 63)
    Dim clr6 As Color = Color.FromArgb(63, 0, 63)
    Dim clr7 As Color = Color.FromArgb(63, 0, 63)
    Dim clr8 As Color = Color.FromArgb(63, 0, 63)
    Dim clr9 As Color = Color.FromArgb(63, 0, 63)

    Dim clrBottomCopper As Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(127, Byte), Integer))
    Dim clrBottomSolderMask As Color = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(0, Byte), Integer))
    Dim clrBottomSilkScreen As Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))

    Dim clrInternalLayer_Signal As Color = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Dim clrInternalLayer_PowerOrGND As Color = Color.FromArgb(0, 0, 143)


#End Region

#Region "VMSWController Properties"

    ''' <summary>
    ''' The player status is kept as a word and starts as "Stop".
    ''' </summary>
    Dim m_QuotePlayerStatus As String = "Stop"

#Region "DFM Results"
    ''' <summary>
    ''' This are the results of the DFM review.
    ''' </summary>
    Dim m_DFMResults As String = ""
#End Region

#End Region

#Region "VMSWController Properties"

    Dim m_PCBVendors As New Collection(Of PCBVendor)

    Dim m_SelectedPCBVendor As New PCBVendor

    ''' <summary>
    ''' Empty vendor and rule-set objects are created up front, so these fields are not Nothing
    ''' after construction and their members can be read before a real selection is made.
    ''' </summary>
    Dim m_SelectedDFMRuleSet As New DFMRuleSet


    ''' <summary>
    ''' This is a copy of strTempDirectory taken at construction, so reassigning either field later
    ''' does not change the other.
    ''' </summary>
    Dim m_TempDirectory As String = strTempDirectory
    Dim m_OriginalCustomerDataDirectory As String = strTempDirectory & "\OriginalCustomerData"
    Dim m_OriginalCustomerBinFile As String = ""


    Dim m_StatusText As String = ""
    ''' <summary>
    ''' If this value is set to "0", it is decided on the quote tab or DFM Review tab from looking at a couple different factors.
    ''' </summary>
    Dim m_AutoOrManual As String = ""


    Dim m_ControlShouldBeSkipped As Boolean = False


    Dim m_clrZeroErrorsOrWarnings As Color = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
    Dim m_clrErrors As Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
    Dim m_clrWarnings As Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))

#End Region


#Region "VMEZQuoteMainForm Module Level Variables"
    Dim m_DFMSourceControl As String = ""

    Dim m_CursorPosition As String = ""

    Dim m_AutoSaveEZPCBQuoteFile As String = ""
    Dim m_AutoLoadLastLoadedEZPCBQuoteFile As String = ""
    Dim m_AutoCorrectDrillVoids As String = ""
    Dim m_AutomaticallyMaximizeQuoteWindow As String = ""
    Dim m_LastLoadedEZPCBQuoteFileName As String = ""
    Dim m_DFMReviewResults As String = ""
    Dim m_WhatToDoAfterOpeningQuoteFile As String = ""
    Dim m_QuoteName As String = ""
    Dim m_QuoteFileName As String = ""
    Dim m_DFMSummaryDataSource As String = ""
    Dim m_EZQOpenMode As String = ""
    Dim m_SelectedGeographicRegion As String = ""
    ''' <summary>
    ''' This is the colors of the features drawn by the CAM Master Viewer.  The color of the features may 
    ''' be the same, but we need to show the customer in what state those features are. This is controlled
    ''' by creating a bitmap of the CAM Master Viewer Preference colors.
    ''' </summary>
    Dim m_ColorPreferences As String = ""
    Dim m_TimeToUpdateStatus As String = ""
    Dim m_FloatingDialogLocation As String = ""
    Dim m_ElitePartnerUserName As String = ""
    Dim m_EZQMFG_ID As String = ""
    Dim m_FavoritePCBManufacturerIDs As String = ""
    Dim m_MyQuoteReturnEmailAddresses As String = ""
    Dim m_RFQDefaultBoardQty_0 As String = ""
    Dim m_RFQDefaultBoardQty_1 As String = ""
    Dim m_RFQDefaultDelivery_0 As String = ""
    Dim m_RFQDefaultDelivery_1 As String = ""
    Dim m_ReturnQuoteVia As String = ""

    Dim m_AnalyzeMyDesignSaveDirectory As String = ""
    Dim m_JobNumber As String = ""
    Dim m_DFMRuleSetCultureName As String = ""
    Dim m_SelectedPCBVendorName As String = ""


    Dim m_SelectedDFMRuleSetName As String = ""
    Dim m_VendorID As String = ""
    Dim m_RuleSetName As String = ""
    Dim m_RuleSetID As String = ""
    Dim m_RuleSetType As String = ""
    Dim m_MinDLLReq As String = ""
    Dim m_RuleSetVersion As String = ""
    Dim m_IsEZQMFG As String = ""
    Dim m_VLC As String = ""
    ''' <summary>
    ''' These rule-set limits are stored as text, so any comparison with board measurements has to
    ''' convert them first; parsing with a fixed culture such as ciUS keeps decimal separators
    ''' consistent across regional settings.
    ''' </summary>
    Dim m_MinimumPCBSizeXAxis As String = ""
    Dim m_MaximumPCBSizeXAxis As String = ""
    Dim m_MinimumPCBSizeYAxis As String = ""
    Dim m_MaximumPCBSizeYAxis As String = ""
    Dim m_MinimumPCBArea As String = ""
    Dim m_MaximumPCBArea As String = ""
    Dim m_MaximumHoleDensity As String = ""
    Dim m_HoleDensitySurcharge As String = ""
    Dim m_MinimumEdgeClearance_Outer As String = ""
    Dim m_MinimumDrillClearance_Outer As String = ""
    Dim m_MinimumDrillPad_Outer As String = ""
    Dim m_MinimumEdgeClearance_Inner As String = ""
    Dim m_MinimumDrillClearance_Inner As String = ""
    Dim m_MinimumDrillPad_Inner As String = ""
    Dim m_MARandMDCHoleRanges As String = ""
    Dim m_MinimumCharacterThickness_Error As String = ""
    Dim m_MinimumCharacterThickness_Warning As String = ""
    Dim m_MinimumCharacterSpacing_Error As String = ""
    Dim m_MinimumCharacterSpacing_Warning As String = ""
    Dim m_MinimumWebStraights_Warning As String = ""
    Dim m_MinimumWebRounds_Warning As String = ""
    Dim m_StopOnSilkScreenWarnings As String = ""
    Dim m_StopOnSolderMaskWarnings As String = ""
    ''' <summary>
    ''' Starts as a two-element array of empty strings, so indexes 0 and 1 already exist before a
    ''' rule set fills them.
    ''' </summary>
    Dim m_DefaultRoutSizes() As String = New String() {"", ""}
    Dim m_HoleRangeLow As String = ""
    Dim m_MinimumHoleSpacing_Low_Warning As String = ""
    Dim m_MinimumHoleSpacing_Low_Error As String = ""
    Dim m_HoleRangeHigh As String = ""
    Dim m_MinimumHoleSpacing_High_Warning As String = ""
    Dim m_MinimumHoleSpacing_High_Error As String = ""
    ''' <summary>
    ''' Unlike the empty fields around it, this one starts as the text "No".
    ''' </summary>
    Dim m_DFMDone_Status As String = "No"

#End Region

#End Region

    ''' <summary>
    ''' VB runs all the field initializers above before this body, so the paths, colours and
    ''' web-services object already exist when InitializeComponent creates the child controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' With Just My Code enabled, the debugger steps over this method.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The child components are released only on an explicit Dispose, when disposing is True;
        ' on the finalizer path, or when the container is Nothing, this step is skipped.
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        ' The base call runs in every case, so the control's own handle and resources are released
        ' even when there is no components container.
        MyBase.Dispose(disposing)
    End Sub

End Class
