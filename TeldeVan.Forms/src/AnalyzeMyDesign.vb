' Declares the fields and events of a Windows Forms dialog for design-for-manufacturing analysis:
' a tree view, rule and rule-set panels, status counters, a status message list and action
' buttons. The class is Partial, so these declarations merge at compile time with the other parts
' of AnalyzeMyDesign into one Form subclass, and every part shares each field here. Besides the
' controls, it keeps string arrays of process and size options, XML node fields and a culture. It
' also exposes two events that listeners attach to through AddHandler or Handles clauses.
Imports TeldeVan.WebComm
Imports TeldeVan.WebFileTransfer
Imports TeldeVan.DFMControls
Imports System.Xml
Imports System.Text
Imports TeldeVan.Utilities
Imports System.Globalization
Imports System.Collections.ObjectModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class AnalyzeMyDesign
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods in any part of the class bind to these controls' events with Handles
    ''' clauses. Assigning a different control to one of these fields moves those bindings to the
    ''' new control.
    ''' </summary>
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents tvDFM As System.Windows.Forms.TreeView
    Friend WithEvents imglstFolders As System.Windows.Forms.ImageList
    Friend WithEvents pnlDFMRulesWithErrorsOrWarnings As System.Windows.Forms.Panel
    Friend WithEvents pnlHeader As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblDFMRulesTitle As System.Windows.Forms.Label
    Friend WithEvents grpSelectedDFMRule As System.Windows.Forms.GroupBox
    Friend WithEvents lblDFMRuleName As System.Windows.Forms.Label
    Friend WithEvents grpDFMRuleSets As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    ''' <summary>
    ''' Each rule-set row uses the same numeric suffix across its panel, name label, status label
    ''' and Show checkbox, so the suffix 0, 1 or 2 ties the four controls of one row together.
    ''' </summary>
    Friend WithEvents lblRuleSetName0 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblStatus0 As System.Windows.Forms.Label
    Friend WithEvents chkShow0 As System.Windows.Forms.CheckBox
    Friend WithEvents chkShow2 As System.Windows.Forms.CheckBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents lblStatus2 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents lblRuleSetName2 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents chkShow1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lblStatus1 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lblRuleSetName1 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents pnlDFMRuleSet2 As System.Windows.Forms.Panel
    Friend WithEvents pnlDFMRuleSet1 As System.Windows.Forms.Panel
    Friend WithEvents pnlDFMRuleSet0 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents grpDFMRuleSetStatus As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblOKCount As System.Windows.Forms.Label
    Friend WithEvents lblErrorCount As System.Windows.Forms.Label
    Friend WithEvents lblWarningCount As System.Windows.Forms.Label
    Friend WithEvents btnRunSelectedDFMRule As System.Windows.Forms.Button
    Friend WithEvents btnGetAQuote As System.Windows.Forms.Button
    Friend WithEvents btnGenerateReports As System.Windows.Forms.Button
    Friend WithEvents pnlStatusMessage As System.Windows.Forms.Panel
    Friend WithEvents lstStatusMessage As System.Windows.Forms.ListBox
    Friend WithEvents btnStartNewJob As System.Windows.Forms.Button
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents btnSendToTeldeVan As System.Windows.Forms.Button

    '' Hole Data Variables - Use this data from DFM

    Dim strNext As String
    ''' <summary>
    ''' These are class-level fields rather than locals, so a value set in one method stays visible
    ''' to later calls until it is overwritten.
    ''' </summary>
    Dim astrNextParts() As String

    ''' <summary>
    ''' XmlNode fields hold a reference to a node, and that node stays tied to the XmlDocument that
    ''' owns it for as long as the field refers to it.
    ''' </summary>
    Dim xml_ChildNode As XmlNode
    Dim xml_Item As XmlNode

    '' Program Control Variables

    '' These are the parameters that will be passed to the server from here


    Private m_MinimumTraceWidths() As String
    ''' <summary>
    ''' Widths, spacings and sizes are stored as strings, so any numeric comparison needs a parse
    ''' first, and the culture used for that parse decides how decimal separators are read.
    ''' </summary>
    Private m_MinimumSpacings() As String
    Private m_SilkScreenProcesses() As String
    Private m_SolderMaskProcesses() As String
    Private m_AllowedDrillSizes() As String
    Private m_AllowedRoutSizes() As String

    Private m_PlatedRoutDefaultSize As String
    Private m_NonPlatedRoutDefaultSize As String

    '' Test and Dimension Script Values

    Private my_SilkScreenProcesses() As String
    Private my_SolderMaskProcesses() As String
    Private my_DrillSizes() As String

    '' Doubles

    '' ----- These support VMEZ.vb, 1/23/2008 -----

    Private m_DFMRuleSetCulture As CultureInfo

    ''' <summary>
    ''' The CultureInfo field declared just above can hold one fixed culture for parsing or
    ''' formatting these values, in place of the thread's current culture.
    ''' </summary>
    Private m_DFMRulesTitle As String




    '' ------------------------------------------------

    Public Event WF_DFMResults_Event As WF_DFMResults_EventHandler

    ''' <summary>
    ''' Handlers must match the signature of each event's delegate type. RaiseEvent does nothing
    ''' when no handler is attached.
    ''' </summary>
    Public Event SetEZPCBQuoteProperty_Event As SetEZPCBQuoteProperty_EventHandler

End Class
