Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports TeldeVan.Comm
Imports TeldeVan.Comm.WebComm
Imports TeldeVan.DFMControls
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
Imports System.Timers
Imports System.Threading
Imports TeldeVan.File.Transfer.WebFileTransfer
Imports Ionic.Zip

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated(), _
 System.Runtime.InteropServices.ComVisibleAttribute(False)> _
Partial Public Class EZPCBQuote
    Inherits System.Windows.Forms.UserControl

#Region "Variable Declarations"

    ''' <summary>
    ''' Declared with empty parentheses and no bounds, so no byte storage exists until a whole array
    ''' is assigned; indexing into it before then fails.
    ''' </summary>
    Private abytQuoteParameters() As Byte

    ''' <summary>
    ''' Declared without WithEvents, so no Sub can bind to its events with a Handles clause; any
    ''' handler for these promotion and hint controls has to be attached with AddHandler and taken
    ''' off with RemoveHandler.
    ''' </summary>
    Private pnlPromotion As Windows.Forms.Panel
    Private wbPromotion As Windows.Forms.WebBrowser
    Private pboxPromotion As Windows.Forms.PictureBox
    Private tvHelpfulHints As Windows.Forms.TreeView
    Private pnlDisplayVendorsAtStartup As Windows.Forms.Panel

    'user control
    Private DFM_UC_RQ As DFMUserControl

#End Region

    Private astrNextParts() As String
    Private UC As DFMControls.DFMUserControl

#Region "Saved Settings"
#End Region

#Region "Optional Graphic Sketch Declaration"
#End Region

    ''' <summary>
    ''' Declared with no bounds, so it holds no WebRuleSetData entries until a whole array is
    ''' assigned; code that walks it must expect Nothing as well as an empty array.
    ''' </summary>
    Private MyWebRuleSetData() As WebComm.WebServices.WebRuleSetData

#Region "Welcome Screens"
    Private DFMWelcomeControl As Welcome
    Private DFMWelcomeControl_Beta As Welcome_Beta
#End Region

    ''' <summary>
    ''' A Uri reference that is Nothing until assigned, so any use of its members must come after it
    ''' is set.
    ''' </summary>
    Private myLoginWithJobNumberURL As Uri

    ''' <summary>
    ''' Public, so the host can attach its handler and answer each request with DFMDone. RaiseEvent
    ''' with no handler attached does nothing.
    ''' </summary>
    Public Event DoDFM_Event As DoDFMEventHandler

#Region "Public Properties"
    ''' <summary>
    ''' These status strings start as Nothing, not "". With VB's = operator, Nothing = "" is True,
    ''' but calling .Length or .Trim on them before assignment throws, so compare with = or
    ''' String.IsNullOrEmpty.
    ''' </summary>
    Private m_NextButtonStatus As String
    Private m_BackButtonStatus As String
    Private m_FloatButtonStatus As String
    Private m_Advance As String
    ''' <summary>
    ''' Array fields, including abytQuoteParameters, stay Nothing until assigned. Both .Length and
    ''' UBound throw on Nothing, so check for Nothing before iterating.
    ''' </summary>
    Private m_CoreMaterials() As String
    Private m_SurfaceFinishes() As String
    Private m_LayerCounts() As String
    Private m_BoardThicknesses() As String
    Private m_CopperWeights() As String
    Private m_MinimumTraceWidths() As String
    Private m_MinimumSpacings() As String
    Private m_SilkScreenProcesses() As String
    Private m_SolderMaskProcesses() As String
    Private m_AllowedDrillSizes() As String
    Private m_AllowedRoutSizes() As String
    ''' <summary>
    ''' A reference field that stays Nothing until assigned, so any code that reads its members must
    ''' check for Nothing first.
    ''' </summary>
    Private DFMUserControlThatRaisedDoDFM_Event As DFMControls.DFMUserControl
    Private DFMErrors As DFMControls.frmShowNextError
    Private DFMLayerReview As DFMControls.LayerReview
    Private DFMAnalyzeMyDesign As AnalyzeMyDesign
    Private DFMGenerateReports As DFMControls.GenerateReports
    Private DFMDFMReportViewerAndPrinter As DFMControls.DFMReportViewerAndPrinter
    Private DFMDFMSummary As DFMSummary
#End Region

    ''' <summary>
    ''' No container instance is created here, so this field is Nothing until something assigns it,
    ''' and any disposal through it must check for Nothing first.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The WithEvents fields let Sub declarations bind to these controls through Handles clauses.
    ''' Assigning a new instance to one of these fields moves those handlers to the new object.
    ''' Friend scope lets other code in the same assembly reach each control directly.
    ''' </summary>
    Friend WithEvents tsmiSetup_SplitScreenView As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As ToolStripSeparator
    Friend WithEvents pnlDFMHeader As Panel
    Friend WithEvents tsDFMCheckList As ToolStrip
    Friend WithEvents tsbDFMCheckList_ExpandAll As ToolStripButton
    Friend WithEvents tsbDFMCheckList_CollapseAll As ToolStripButton
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents tsmiShow_QuoteWindow As ToolStripMenuItem
    ''' <summary>
    ''' This context menu and its two items are WithEvents fields, so their Click events can also be
    ''' bound through Handles clauses.
    ''' </summary>
    Friend WithEvents ctxmsLogIn As ContextMenuStrip
    Friend WithEvents ctsmiLogIn As ToolStripMenuItem
    Friend WithEvents ctsmiLogOut As ToolStripMenuItem
    Friend WithEvents tsmiShow_DiagnosticFile As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator
    Friend WithEvents tsmiTools_LoadDFMRuleSet As ToolStripMenuItem
    Friend WithEvents tsmiQuote_UnlockJob As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As ToolStripSeparator
    Friend WithEvents tsmiQuote_RetrieveFromServer As ToolStripMenuItem
    Friend WithEvents tsmiTools_DFMReportViewer As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As ToolStripSeparator
    Friend WithEvents tsbDFMCheckList_IgnoreDFMErrors As ToolStripButton
    Friend WithEvents pnlTop_Upper As Panel
    Friend WithEvents pnlTop_Left As Panel
    Friend WithEvents pnlTop_Lower_1 As Panel
    Friend WithEvents pnlTop_Lower As Panel
    Friend WithEvents pboxTeldeVanLogo As PictureBox
    Friend WithEvents pboxEditorName As PictureBox
    ''' <summary>
    ''' The navigation and action buttons are WithEvents fields too. A Handles clause stays bound to
    ''' whatever instance the field currently holds, so replacing a button at run time keeps its
    ''' handlers attached.
    ''' </summary>
    Friend WithEvents btnBack As Button
    Friend WithEvents btnNext As Button
    Friend WithEvents btnStart As Button
    Friend WithEvents btnExit As Button
    Friend WithEvents btnStartOver As Button
    Friend WithEvents tsmiQuote_StartOver As ToolStripMenuItem
    Friend WithEvents btnRunDFM As Button
    Friend WithEvents tsbDFMCheckList_SendMyFileToTeldeVan As ToolStripButton
    Friend WithEvents btnSendToTeldeVan As Button
    Friend WithEvents btnIgnoreErrors As Button
    Friend WithEvents tsmiTools_CreatePassword As ToolStripMenuItem

End Class
