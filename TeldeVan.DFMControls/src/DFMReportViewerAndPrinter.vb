' A Windows Forms window that combines a toolbar, a menu strip and print, page-setup and
' print-preview components with per-instance state for a DFM report. The state is an XML document,
' several string collections, many board, drill and rout figures held as strings, and integer
' page-layout and row counters for printing. Disposal releases the designer component container
' before the base form, and the constructor builds the controls after all field initializers have
' run.
Option Explicit On
Imports System.Collections.ObjectModel
Imports System.Globalization
Imports System.Xml

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class DFMReportViewerAndPrinter
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form is always disposed, even when disposing the
        ' component container throws.
        Try
            ' When disposing is False the call comes from finalization, so managed objects are
            ' left alone; components can be Nothing when the designer created no components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Form releases its window handle and child controls, so this call must run
            ' last and must not be skipped.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods attach to these controls through Handles clauses, and Friend
    ''' lets code in the same assembly reach them.
    ''' </summary>
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnlBackground As System.Windows.Forms.Panel
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbExpandAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbCollapseAll As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' The print document and the three dialogs are plain components, so the form can preview, set
    ''' up pages and print from the same document object.
    ''' </summary>
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents tsmiFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFile_Open As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiFile_SaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiFile_Print As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFile_PrintPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiFile_Exit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFile_PageSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFile_PrintSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents tscboReportStyle As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tsbReviewLayers As System.Windows.Forms.ToolStripButton

    ''' <summary>
    ''' Doc starts as Nothing, so any code that reads it must first check that it has been assigned.
    ''' </summary>
    Private Doc As XmlDocument = Nothing
    ''' <summary>
    ''' The flag starts False on every new instance of the form.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' These collections are created with the form, so they are never Nothing, only empty until
    ''' they are filled.
    ''' </summary>
    Private cstrLayerNames As New Collection(Of String)
    Private cstrDFMResults As New Collection(Of String)
    Private cstrDFMRuleSetResults As New Collection(Of String)
    Private cstrDFMErrorsAndWarnings As New Collection(Of String)
    Private strVMEZUnits As String = ""
    ''' <summary>
    ''' Each form instance gets its own DFMUserControl.
    ''' </summary>
    Private UC As New DFMUserControl      'will be used to create custom controls to load onto form dynamically at runtime
    Private cstrSectionNames As New Collection(Of String)
    Private cstrSectionVisibility As New Collection(Of String)
    ''' <summary>
    ''' With a row step of 24 and a label height of 22, stacked rows leave a gap of 2 between
    ''' labels; for example, row 3 starts at 3 × 24 = 72.
    ''' </summary>
    Private intLabelHeight As Integer = 22
    Private intVerticalDistance As Integer = 24
    Private intContentsLeft As Integer = 30
    ''' <summary>
    ''' The two colours alternate between odd and even rows, so row 1 is light blue and row 2 is
    ''' light gray.
    ''' </summary>
    Private clrBackColor_OddRow As Drawing.Color = Color.LightBlue
    Private clrBackColor_EvenRow As Drawing.Color = Color.LightGray
    Private intRowNumber As Integer = 0
    Private strRowNumber As String = ""
    Private intColumnNumber As Integer = 0
    Private imgImage As Image = Nothing
    ''' <summary>
    ''' This is a separate CultureInfo built from the current culture's name, while ciUS is fixed to
    ''' en-US and does not change with machine settings.
    ''' </summary>
    Private ciCurrentCulture As CultureInfo = New CultureInfo(System.Globalization.CultureInfo.CurrentCulture.Name)
    ''' <summary>
    ''' The rule-set culture stays Nothing until it is set, so any code that uses it must check for
    ''' that case.
    ''' </summary>
    Private ciDFMRuleSetCulture As CultureInfo = Nothing
    Private ciUS As CultureInfo = New Globalization.CultureInfo("en-US")

    ''' <summary>
    ''' All four hole and rout presence flags start False and are only True once something sets
    ''' them.
    ''' </summary>
    Private blnContainsPlatedThroughHoles As Boolean = False
    Private blnContainsNonPlatedThroughHoles As Boolean = False
    Private blnContainsPlatedInternalRouts As Boolean = False
    Private blnContainsNonPlatedInternalRouts As Boolean = False

    ' Start by defining the strings that will be used as the Data Source for the combobox items
    Private strJobNumber As String = ""
    ''' <summary>
    ''' Every string field starts as an empty string rather than Nothing, so concatenation and
    ''' comparison on these fields do not fail before the data is loaded.
    ''' </summary>
    Private strSelecetedPCBVendor As String = ""
    Private strSelectedDFMRuleSet As String = ""
    Private strViewMasterEZVersion As String = ""
    Private strDFMControlsVersion As String = ""
    Private strFormsVersion As String = ""

    Private strSelectedSpec As String = ""
    Private strBoardThickness As String = ""
    Private strBoardThickness_Units As String = ""
    Private strCopperWeight_Outer As String = ""
    Private strCopperWeight_Inner As String = ""
    Private strCopperWeight_Units As String = ""
    Private strSurfaceFinish As String = ""
    Private strNumberOfLayers As String = ""
    Private strBoardWidth As String = ""
    Private strBoardHeight As String = ""
    Private strBoardArea As String = ""
    Private strBoardSize_Units As String = ""
    Private strSilkScreenTop As String = ""
    Private strSilkScreenBottom As String = ""
    Private strSolderMaskTop As String = ""
    Private strSolderMaskBottom As String = ""

    'There exists 2 generic collections for the drill and rout details.  The first is a pipe delimited string
    ' that holds the details for plated holes/routs seen by this layer.  The second is also a pipe delimited
    ' string that holds the details for the non-plated holes/routs seen by this layer.  In each case, the string item
    ' broken apart looks like this:  ItemLetter:Requirement
    Private cstrMTW As New Collection(Of String)
    ''' <summary>
    ''' Each units string is kept apart from its collection, so every entry in the collection shares
    ''' the same unit.
    ''' </summary>
    Private strMTW_Units As String = ""
    Private cstrMS As New Collection(Of String)
    Private strMS_Units As String = ""

    Private strTotalNumberOfTools_Plated As String = ""
    Private strTotalNumberOfHoles_Plated As String = ""
    Private strSmallestDrillSize_Plated As String = ""
    Private strTotalNumberOfTools_NonPlated As String = ""
    Private strTotalNumberOfHoles_NonPlated As String = ""
    Private strSmallestDrillSize_NonPlated As String = ""
    Private strToolNumber As String = ""
    Private strToolDiameter As String = ""
    Private strHoleQty As String = ""
    Private strToolType As String = ""
    Private strRoutToolNumber As String = ""      ' This variable is only for routs, no drills needed it

    ''' <summary>
    ''' The default and smallest rout-tool groups mirror each other field for field, so a change to
    ''' one group needs the same change to the other.
    ''' </summary>
    Private strRoutToolSize_Default As String = ""
    Private strRoutToolSizeUnits_Default As String = ""
    Private strTotalPathCount_Default As String = ""
    Private strTotalPathLength_Default As String = ""
    Private strTotalWarnings_Default As String = ""

    Private strRoutToolSize_Smallest As String = ""
    Private strRoutToolSizeUnits_Smallest As String = ""
    Private strTotalPathCount_Smallest As String = ""
    Private strTotalPathLength_Smallest As String = ""
    Private strTotalWarnings_Smallest As String = ""

    ''' <summary>
    ''' Each group below repeats the same five figures (path count, plus path length and warnings
    ''' for the default and the smallest tool size) for board outline, non-plated, plated and
    ''' all-layer totals.
    ''' </summary>
    Private strPathCount_BoardOutline As String = ""
    Private strPathLength_DefaultSize_BoardOutline As String = ""
    Private strWarnings_DefaultSize_BoardOutline As String = ""
    Private strPathLength_SmallestSize_BoardOutline As String = ""
    Private strWarnings_SmallestSize_BoardOutline As String = ""

    Private strPathCount_NonPlatedInternalRouts As String = ""
    Private strPathLength_DefaultSize_NonPlatedInternalRouts As String = ""
    Private strWarnings_DefaultSize_NonPlatedInternalRouts As String = ""
    Private strPathLength_SmallestSize_NonPlatedInternalRouts As String = ""
    Private strWarnings_SmallestSize_NonPlatedInternalRouts As String = ""

    Private strPathCount_PlatedInternalRouts As String = ""
    Private strPathLength_DefaultSize_PlatedInternalRouts As String = ""
    Private strWarnings_DefaultSize_PlatedInternalRouts As String = ""
    Private strPathLength_SmallestSize_PlatedInternalRouts As String = ""
    Private strWarnings_SmallestSize_PlatedInternalRouts As String = ""

    Private strPathCount_TotalAllLayers As String = ""
    Private strPathLength_DefaultSize_TotalAllLayers As String = ""
    Private strWarnings_DefaultSize_TotalAllLayers As String = ""
    Private strPathLength_SmallestSize_TotalAllLayers As String = ""
    Private strWarnings_SmallestSize_TotalAllLayers As String = ""

    ''' <summary>
    ''' Plated and non-plated drill details each keep their own units string, while the two rout
    ''' detail collections have no units field.
    ''' </summary>
    Private cstrDrillDetails_Plated As New Collection(Of String)
    Private strPlatedDrills_Units As String = ""

    Private cstrDrillDetails_NonPlated As New Collection(Of String)
    Private strNonPlatedDrills_Units As String = ""

    Private cstrRoutDetails_Plated As New Collection(Of String)
    Private cstrRoutDetails_NonPlated As New Collection(Of String)

    ' These are variables that will be used in figuring out how the page will print out.
    Private intPageWidth As Integer = 0
    ''' <summary>
    ''' All page and margin sizes start at 0 and stay 0 until something assigns them.
    ''' </summary>
    Private intPageHeight As Integer = 0
    Private intPrintWidth As Integer = 0
    Private intPrintHeight As Integer = 0
    Private intLMargin As Integer = 0
    Private intRMargin As Integer = 0
    Private intTMargin As Integer = 0
    Private intBMargin As Integer = 0
    Private strReportStyle As String = ""
    ''' <summary>
    ''' Page numbering starts at 1, but the image index starts at 0, as a zero-based index into a
    ''' collection would.
    ''' </summary>
    Private intPageNumberToPrint As Integer = 1
    Private intImageIndexToPrint As Integer = 0
    ''' <summary>
    ''' These row counters start at 0 and have to be set before they can be used to split rows
    ''' across pages.
    ''' </summary>
    Private intNumberOfRowsLeftToPrint As Integer = 0
    Private intNumberOfRowsToPrint As Integer = 0
    Private intNumberOfRowsRemaining As Integer = 0
    ''' <summary>
    ''' The m_ fields start empty or Nothing, and m_BitMapFileNames is created up front so it is
    ''' never Nothing.
    ''' </summary>
    Private m_NameOfFileToLoad As String = ""
    Private m_TempDirectory As String = ""
    Private m_DFMRuleSetCultureName As String = ""
    Private m_strXMLFormName As String = ""
    Private m_XMLString As String = ""
    Private m_BitMapFileNames As Collection(Of String) = New Collection(Of String)
    Private m_DataSource As String = ""
    Private m_TopCopperAndBoardOutline As Image = Nothing
    Private m_PrintedReportStyle As String = ""

    ''' <summary>
    ''' Raising this event when nothing is subscribed does nothing, so subscribers are optional.
    ''' </summary>
    Public Event SetEZPCBQuoteProperty_Event As SetEZPCBQuoteProperty_EventHandler

    ''' <summary>
    ''' Field initializers run before this body, so every collection already exists when
    ''' InitializeComponent creates and wires up the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
