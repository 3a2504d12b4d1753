Imports System.Xml
Imports System.IO
Imports System.Text
Imports System.Drawing.Printing
Imports System.Collections.ObjectModel
Imports System.Environment
Imports WebComm.FileTransfer

Partial Public Class DFMReportViewerAndPrinter
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DFMReportViewerAndPrinter))
        Me.tsMain = New System.Windows.Forms.ToolStrip()
        Me.tsbPrint = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbExpandAll = New System.Windows.Forms.ToolStripButton()
        Me.tsbCollapseAll = New System.Windows.Forms.ToolStripButton()
        Me.tscboReportStyle = New System.Windows.Forms.ToolStripComboBox()
        Me.tsbReviewLayers = New System.Windows.Forms.ToolStripButton()
        Me.pnlBackground = New System.Windows.Forms.Panel()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.tsmiFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFile_Open = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiFile_SaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiFile_Print = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFile_PrintPreview = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFile_PrintSetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFile_PageSetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiFile_Exit = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.tsMain.SuspendLayout()
        Me.pnlBackground.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsMain
        '
        Me.tsMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsMain.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbPrint, Me.ToolStripSeparator1, Me.tsbExpandAll, Me.tsbCollapseAll, Me.tscboReportStyle, Me.tsbReviewLayers})
        Me.tsMain.Location = New System.Drawing.Point(0, 24)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Size = New System.Drawing.Size(744, 31)
        Me.tsMain.TabIndex = 0
        Me.tsMain.Text = "Main Tool Strip"
        '
        'tsbPrint
        '
        Me.tsbPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrint.Image = CType(resources.GetObject("tsbPrint.Image"), System.Drawing.Image)
        Me.tsbPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrint.Name = "tsbPrint"
        Me.tsbPrint.Size = New System.Drawing.Size(28, 28)
        Me.tsbPrint.Text = "&Print"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 31)
        '
        'tsbExpandAll
        '
        Me.tsbExpandAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbExpandAll.Image = CType(resources.GetObject("tsbExpandAll.Image"), System.Drawing.Image)
        Me.tsbExpandAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbExpandAll.Name = "tsbExpandAll"
        Me.tsbExpandAll.Size = New System.Drawing.Size(28, 28)
        Me.tsbExpandAll.Text = "Show All Sections"
        '
        'tsbCollapseAll
        '
        Me.tsbCollapseAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCollapseAll.Image = CType(resources.GetObject("tsbCollapseAll.Image"), System.Drawing.Image)
        Me.tsbCollapseAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCollapseAll.Name = "tsbCollapseAll"
        Me.tsbCollapseAll.Size = New System.Drawing.Size(28, 28)
        Me.tsbCollapseAll.Text = "Hide All Sections"
        '
        'tscboReportStyle
        '
        Me.tscboReportStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscboReportStyle.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.tscboReportStyle.Items.AddRange(New Object() {"Default Style", "Enhanced - One Image Per Page", "Enhanced - All Images on One Page"})
        Me.tscboReportStyle.Name = "tscboReportStyle"
        Me.tscboReportStyle.Size = New System.Drawing.Size(260, 31)
        Me.tscboReportStyle.ToolTipText = "Printed Report Style"
        '
        'tsbReviewLayers
        '
        Me.tsbReviewLayers.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbReviewLayers.Image = CType(resources.GetObject("tsbReviewLayers.Image"), System.Drawing.Image)
        Me.tsbReviewLayers.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbReviewLayers.Name = "tsbReviewLayers"
        Me.tsbReviewLayers.Size = New System.Drawing.Size(28, 28)
        Me.tsbReviewLayers.Text = "Review Layers"
        '
        'pnlBackground
        '
        Me.pnlBackground.BackColor = System.Drawing.SystemColors.ControlDark
        Me.pnlBackground.Controls.Add(Me.pnlMain)
        Me.pnlBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBackground.Location = New System.Drawing.Point(0, 55)
        Me.pnlBackground.Name = "pnlBackground"
        Me.pnlBackground.Padding = New System.Windows.Forms.Padding(15)
        Me.pnlBackground.Size = New System.Drawing.Size(744, 619)
        Me.pnlBackground.TabIndex = 1
        '
        'pnlMain
        '
        Me.pnlMain.AutoScroll = True
        Me.pnlMain.BackColor = System.Drawing.SystemColors.Control
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(15, 15)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlMain.Size = New System.Drawing.Size(714, 589)
        Me.pnlMain.TabIndex = 0
        '
        'PrintDocument1
        '
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFile})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(744, 24)
        Me.MenuStrip1.TabIndex = 2
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'tsmiFile
        '
        Me.tsmiFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFile_Open, Me.toolStripSeparator, Me.tsmiFile_SaveAs, Me.toolStripSeparator2, Me.tsmiFile_Print, Me.tsmiFile_PrintPreview, Me.tsmiFile_PrintSetup, Me.tsmiFile_PageSetup, Me.toolStripSeparator4, Me.tsmiFile_Exit})
        Me.tsmiFile.Name = "tsmiFile"
        Me.tsmiFile.Size = New System.Drawing.Size(37, 20)
        Me.tsmiFile.Text = "&File"
        '
        'tsmiFile_Open
        '
        Me.tsmiFile_Open.Image = CType(resources.GetObject("tsmiFile_Open.Image"), System.Drawing.Image)
        Me.tsmiFile_Open.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiFile_Open.Name = "tsmiFile_Open"
        Me.tsmiFile_Open.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.tsmiFile_Open.Size = New System.Drawing.Size(162, 22)
        Me.tsmiFile_Open.Text = "&Open"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(159, 6)
        '
        'tsmiFile_SaveAs
        '
        Me.tsmiFile_SaveAs.Name = "tsmiFile_SaveAs"
        Me.tsmiFile_SaveAs.Size = New System.Drawing.Size(162, 22)
        Me.tsmiFile_SaveAs.Text = "Save &As"
        '
        'toolStripSeparator2
        '
        Me.toolStripSeparator2.Name = "toolStripSeparator2"
        Me.toolStripSeparator2.Size = New System.Drawing.Size(159, 6)
        '
        'tsmiFile_Print
        '
        Me.tsmiFile_Print.Image = CType(resources.GetObject("tsmiFile_Print.Image"), System.Drawing.Image)
        Me.tsmiFile_Print.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiFile_Print.Name = "tsmiFile_Print"
        Me.tsmiFile_Print.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.tsmiFile_Print.Size = New System.Drawing.Size(162, 22)
        Me.tsmiFile_Print.Text = "&Print"
        '
        'tsmiFile_PrintPreview
        '
        Me.tsmiFile_PrintPreview.Image = CType(resources.GetObject("tsmiFile_PrintPreview.Image"), System.Drawing.Image)
        Me.tsmiFile_PrintPreview.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiFile_PrintPreview.Name = "tsmiFile_PrintPreview"
        Me.tsmiFile_PrintPreview.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.tsmiFile_PrintPreview.Size = New System.Drawing.Size(162, 22)
        Me.tsmiFile_PrintPreview.Text = "Print Pre&view"
        '
        'tsmiFile_PrintSetup
        '
        Me.tsmiFile_PrintSetup.Name = "tsmiFile_PrintSetup"
        Me.tsmiFile_PrintSetup.Size = New System.Drawing.Size(162, 22)
        Me.tsmiFile_PrintSetup.Text = "Print Setup"
        '
        'tsmiFile_PageSetup
        '
        Me.tsmiFile_PageSetup.Name = "tsmiFile_PageSetup"
        Me.tsmiFile_PageSetup.Size = New System.Drawing.Size(162, 22)
        Me.tsmiFile_PageSetup.Text = "Page Setup"
        '
        'toolStripSeparator4
        '
        Me.toolStripSeparator4.Name = "toolStripSeparator4"
        Me.toolStripSeparator4.Size = New System.Drawing.Size(159, 6)
        '
        'tsmiFile_Exit
        '
        Me.tsmiFile_Exit.Name = "tsmiFile_Exit"
        Me.tsmiFile_Exit.Size = New System.Drawing.Size(162, 22)
        Me.tsmiFile_Exit.Text = "E&xit"
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'DFMReportViewerAndPrinter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(744, 674)
        Me.Controls.Add(Me.pnlBackground)
        Me.Controls.Add(Me.tsMain)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Name = "DFMReportViewerAndPrinter"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "DFM Report Viewer and Printer"
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.pnlBackground.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    ''' <summary>
    ''' File &gt; Open passes this property's backing field, m_NameOfFileToLoad, straight to
    ''' OpenDFMReportFile, so a name set here before the form is used decides what Open loads; the
    ''' setter stores it as given, with no check on the file.
    ''' </summary>
    Public Property NameOfFileToLoad As String
        Get
            Return m_NameOfFileToLoad
        End Get
        Set(ByVal value As String)
            m_NameOfFileToLoad = value
        End Set
    End Property
    ''' <summary>
    ''' The setter stores the path exactly as passed, with no trailing separator added and no check
    ''' that the folder exists.
    ''' </summary>
    Public Property TempDirectory As String
        Get
            Return m_TempDirectory
        End Get
        Set(ByVal value As String)
            m_TempDirectory = value
        End Set
    End Property
    Public Property DFMRuleSetCultureName As String
        Get
            Return m_DFMRuleSetCultureName
        End Get
        Set(ByVal value As String)
            m_DFMRuleSetCultureName = value
        End Set
    End Property
    ''' <summary>
    ''' The getter and setter both use m_strXMLFormName, so this property and that field always hold
    ''' the same text.
    ''' </summary>
    Public Property XMZFormName() As String
        Get
            Return m_strXMLFormName
        End Get
        Set(ByVal value As String)
            m_strXMLFormName = value
        End Set
    End Property
    '---------------------------------------------- v1.8.62---------------------------------------------------
    Public WriteOnly Property XMLString() As String

        Set(ByVal Value As String)
            ' Write-only: a caller can set m_XMLString through this property but cannot read it
            ' back through it.
            m_XMLString = Value

        End Set
    End Property
    '--------------------------------------------------------------------------------------------------------
    Friend Property BitmapFileNames As Collection(Of String)
        Get
            ' Friend limits this to code in the same assembly; the setter keeps the caller's
            ' Collection reference, so items the caller adds or removes afterwards show up here
            ' too.
            Return m_BitMapFileNames
        End Get
        Set(ByVal value As Collection(Of String))
            m_BitMapFileNames = value
        End Set
    End Property
    Public Property DataSource As String
        Get
            Return m_DataSource
        End Get
        Set(ByVal value As String)
            m_DataSource = value
        End Set
    End Property
    ''' <summary>
    ''' Each of the four Contains properties stores its Boolean in its own bln field with no
    ''' cross-check, so any combination, including all False, is accepted.
    ''' </summary>
    Public Property ContainsPlatedThroughHoles As Boolean
        Get
            Return blnContainsPlatedThroughHoles
        End Get
        Set(ByVal value As Boolean)
            blnContainsPlatedThroughHoles = value
        End Set
    End Property
    Public Property ContainsNonPlatedThroughHoles As Boolean
        Get
            Return blnContainsNonPlatedThroughHoles
        End Get
        Set(ByVal value As Boolean)
            blnContainsNonPlatedThroughHoles = value
        End Set
    End Property
    Public Property ContainsPlatedInternalRouts As Boolean
        Get
            Return blnContainsPlatedInternalRouts
        End Get
        Set(ByVal value As Boolean)
            blnContainsPlatedInternalRouts = value
        End Set
    End Property
    Public Property ContainsNonPlatedInternalRouts As Boolean
        Get
            Return blnContainsNonPlatedInternalRouts
        End Get
        Set(ByVal value As Boolean)
            blnContainsNonPlatedInternalRouts = value
        End Set
    End Property
    Public Property TopCopperAndBoardOutlineImage As System.Drawing.Image
        Get
            ' The setter keeps the Image reference it is given, so the caller and this form share
            ' one Image object.
            Return m_TopCopperAndBoardOutline
        End Get
        Set(value As System.Drawing.Image)
            m_TopCopperAndBoardOutline = value
        End Set
    End Property
    ''' <summary>
    ''' This holds the text of the chosen report style, not its index.
    ''' </summary>
    Public Property PrintedReportStyle As String
        Get
            Return m_PrintedReportStyle
        End Get
        Set(value As String)
            ' The setter takes any text; tscboReportStyle_SelectedIndexChanged only ever passes
            ' one of the three combo box item texts.
            m_PrintedReportStyle = value
        End Set
    End Property

    ''' <summary>
    ''' Handlers are attached here rather than with Handles, so calling this more than once makes
    ''' every click and page event fire once per call.
    ''' </summary>
    Private Sub AddEventHandlers()
        ' Each AddHandler here adds one subscription, so a handler attached both here and with
        ' Handles would run twice per event.
        AddHandler PrintDocument1.PrintPage, AddressOf PrintDocument1_PrintPage
        ' The six File menu items attached here all share tsmiTSMI_Click, which tells them apart
        ' by the sender's Name.
        AddHandler tsmiFile_Open.Click, AddressOf tsmiTSMI_Click
        AddHandler tsmiFile_SaveAs.Click, AddressOf tsmiTSMI_Click
        AddHandler tsmiFile_Print.Click, AddressOf tsmiTSMI_Click
        AddHandler tsmiFile_PrintPreview.Click, AddressOf tsmiTSMI_Click
        AddHandler tsmiFile_PageSetup.Click, AddressOf tsmiTSMI_Click
        AddHandler tsmiFile_Exit.Click, AddressOf tsmiTSMI_Click
        ' The three toolbar buttons attached here share tsbTSB_Click, which also dispatches on the
        ' sender's Name.
        AddHandler tsbPrint.Click, AddressOf tsbTSB_Click
        AddHandler tsbExpandAll.Click, AddressOf tsbTSB_Click
        AddHandler tsbCollapseAll.Click, AddressOf tsbTSB_Click
        ' Choosing a style stores it and passes it on at once, with no further button press
        ' needed.
        AddHandler tscboReportStyle.SelectedIndexChanged, AddressOf tscboReportStyle_SelectedIndexChanged
    End Sub
    Private Sub tsbTSB_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        ' Toolbar clicks are ignored until blnMeLoadedAlready is True.
        If blnMeLoadedAlready = False Then Exit Sub
        ' CType throws InvalidCastException if this handler is ever attached to anything other
        ' than a ToolStripButton.
        Dim tsb As ToolStripButton = CType(sender, ToolStripButton)
        ' Dispatch is by control Name string, so renaming a button in the designer silently sends
        ' its clicks to the Case Else alert instead.
        Select Case tsb.Name
            Case Is = "tsbPrint"
                ' False is the same argument File > Print passes; only File > Print Preview passes
                ' True.
                PrintReport(False)
            Case Is = "tsbExpandAll"
                ' SetAllOnOrOff runs first; ShowPanels("All") is then called the same way for both
                ' show all and hide all.
                SetAllOnOrOff("All On")
                ShowPanels("All")
            Case Is = "tsbCollapseAll"
                SetAllOnOrOff("All Off")
                ShowPanels("All")
            Case Else
                MessageBox.Show("Additional cases need to be handled in DFMReportViewerAndPrinter; tsbTSB_Click", _
                                "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub
    Private Sub tsmiTSMI_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        ' As in tsbTSB_Click, CType throws if a sender other than a ToolStripMenuItem is wired to
        ' this handler.
        Dim tsmi As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim sfd As SaveFileDialog
        Dim strNameOfDFMReportFileToSave As String
        ' There is no Case Else, so a menu item wired to this handler but not listed here does
        ' nothing when clicked.
        Select Case tsmi.Name
            Case Is = "tsmiFile_Open"
                ' Open reloads the name already held in m_NameOfFileToLoad, or asks for a file when
                ' none is held; the opened report is then shown afresh, as Load shows it.
                If OpenDFMReportFile(m_NameOfFileToLoad) = "OK" Then
                    ' The old panels are removed first so CreatePanels starts from an empty
                    ' pnlMain instead of adding a second set beside the first.
                    pnlMain.Controls.Clear()
                    CreatePanels()
                    ' GetPCBData is told the data comes from the report file, and it runs before
                    ' DrawPanelContents so the panels are drawn from the newly opened report.
                    GetPCBData("DFMReportFile")
                    DrawPanelContents()
                End If
            Case Is = "tsmiFile_SaveAs"
                sfd = New SaveFileDialog
                ' SpecialFolder.Personal is the user's Documents folder.
                sfd.InitialDirectory = GetFolderPath(SpecialFolder.Personal)
                ' The first filter entry is the default, so the dialog opens filtering on .ezq
                ' files.
                sfd.Filter = "EZQ DFM Report File (*.ezq)|*.ezq|All Files (*.*)|*.*"
                ' Any result other than OK, such as Cancel, leaves the document unsaved and skips
                ' the property update below.
                Select Case sfd.ShowDialog
                    Case Is = Windows.Forms.DialogResult.OK
                        strNameOfDFMReportFileToSave = sfd.FileName
                        Try 'Put latest check date into the XML file.
                            ' Only the FileCreated node is changed; when the report has no such
                            ' node, the file is saved with its other content as it was.
                            Dim xmlFileCreated As XmlNode = GetDFMNodeFromDFMReportFile("FileCreated")
                            If xmlFileCreated IsNot Nothing Then
                                xmlFileCreated.InnerText = "" 'Empty the XmlNode so that old XML is not appended onto the new XML.
                                Dim datFileCreated As Date = Now()
                                ' Now() gives local time, so the stored creation date follows the
                                ' machine's clock and time zone.
                                xmlFileCreated.InnerText = GetXMLFormattedDateAndTime(datFileCreated)
                            End If

                            ' The XML goes out as UTF-8 and replaces any file of that name.
                            Using xtrWriter As New XmlTextWriter(strNameOfDFMReportFileToSave, Encoding.UTF8)
                                ' Doc is written after the date change, so the saved file carries
                                ' the new creation date.
                                Doc.WriteTo(xtrWriter)
                            End Using

                            ' This call sits inside the Try, so it runs only when building and writing
                            ' the file succeeded.
                            SetEZPCBQuoteProperty("SaveDFMReportFile", strNameOfDFMReportFileToSave)
                        Catch ex As Exception
                            ' A failure in the date lookup, the write or anything before
                            ' SetEZPCBQuoteProperty shows only the exception message, and the save
                            ' property is not set.
                            MessageBox.Show(ex.Message)
                        End Try
                End Select
            Case Is = "tsmiFile_Print"

                Me.Cursor = Cursors.WaitCursor
                ' This is the same call the toolbar Print button makes; here it also gets a wait
                ' cursor while it runs.
                PrintReport(False)

                Me.Cursor = Cursors.Default
            Case Is = "tsmiFile_PrintPreview"
                Me.Cursor = Cursors.WaitCursor
                ' True asks PrintReport for a preview; the wait cursor is shown while the call
                ' runs.
                PrintReport(True)
                Me.Cursor = Cursors.Default
            Case Is = "tsmiFile_PageSetup"
                ' Page Setup goes to SetPageSettings.
                SetPageSettings()
            Case Is = "tsmiFile_Exit"
                ' DialogResult is set before Close so a caller using ShowDialog gets OK back when
                ' Exit is chosen.
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
        End Select
    End Sub
    Private Sub tscboReportStyle_SelectedIndexChanged(ByVal sender As Object, ByVal ea As System.EventArgs)
        ' SelectedIndex is -1 when no style is selected; the stored style is left unchanged then.
        If tscboReportStyle.SelectedIndex <> -1 Then
            ' The value is the item's display text, for example "Enhanced - One Image Per Page",
            ' so changing the combo box texts changes what is stored.
            PrintedReportStyle = tscboReportStyle.SelectedItem.ToString
            ' This passes the field just set through PrintedReportStyle, so it is the same text.
            SetEZPCBQuoteProperty("PrintedReportStyle", m_PrintedReportStyle)
        End If
    End Sub
    ''' <summary>
    ''' This runs on every close of the form, including the one started by File &gt; Exit after it
    ''' sets DialogResult.
    ''' </summary>
    Private Sub DFMReportViewerAndPrinter_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' imgImage is disposed only if it was set.
        If imgImage IsNot Nothing Then imgImage.Dispose()
    End Sub
End Class
