''' <summary>
''' Generate Reports (the rule page and the analyzer's form), the DFM Report Viewer and
''' Printer, and the DFM Summary, each on the form report of a run made from the start.
''' </summary>
Public Class ReportTests

    ''' <summary>The rules run before the reports: enough for every section to find its node.</summary>
    Private Shared ReadOnly RulesToRun As String() = {"Board Dimensions", "Minimum Trace Width", "Minimum Spacing"}

    ''' <summary>The Generate Reports page, its XML parameters, bitmaps and report viewer.</summary>
    <Fact>
    Public Sub GenerateReportsPageShowsAndPrintsTheReportOfThisRun()
        UI.Run(Sub()
                   Program.Forget()
                   Using dialogs As New Dialogs
                       Dim steps As New Steps(dialogs)
                       Dim strXMLShown As String = ""
                       steps.Add("XMLViewerAndPrinter",
                                 Sub(frm)
                                     Dim xmlViewer = DirectCast(frm, TeldeVan.DFMControls.XMLViewerAndPrinter)
                                     strXMLShown = xmlViewer.txtXMLParameters.Text
                                     ' Print after Print Preview still reaches the printer; Print Preview after Print
                                     ' shows its pages and prints nothing.
                                     Dim astrBefore As String() = PDFs()
                                     Preview.Of(steps, xmlViewer.PrintDocument1, xmlViewer.tsbPrintPreview)
                                     Print(steps, xmlViewer.tsbPrint)
                                     Assert.True(Ink(Preview.Of(steps, xmlViewer.PrintDocument1, xmlViewer.tsbPrintPreview).Page) > 1000, "the preview after a print is blank")
                                     Print(steps, xmlViewer.tsbPrint)
                                     Assert.Equal(2, PDFs().Except(astrBefore).Count())
                                 End Sub)
                       Dim viewers As New List(Of TeldeVan.DFMControls.DFMReportViewerAndPrinter)
                       Dim astrShown As String() = Nothing
                       Dim pagesByStyle As New Dictionary(Of String, Integer)
                       Dim bmpPage As Drawing.Bitmap = Nothing
                       Dim intPagesPrinted As Integer = 0
                       Dim blnBitmapsWritten As Boolean = False
                       Dim intImagesDrawn As Integer = 0
                       Dim intImagesPrinted As Integer = 0
                       Dim strSavedFile As String = Path.Combine(Program.DataDirectory, "Report.ezq")
                       steps.Add("DFMReportViewerAndPrinter",
                                 Sub(frm)
                                     Dim viewer = DirectCast(frm, TeldeVan.DFMControls.DFMReportViewerAndPrinter)
                                     viewers.Add(viewer)
                                     If viewers.Count = 3 Then
                                         viewer.tscboReportStyle.SelectedItem = "Enhanced - All Images on One Page"
                                         Preview.Of(steps, viewer.PrintDocument1, viewer.tsmiFile_PrintPreview)
                                         intImagesDrawn = CInt(viewer.GetType().GetField("intImageIndexToPrint", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(viewer))
                                         ' A top copper image the host writes unreadable: the page still gets both images.
                                         Dim hostShown As HostWindow = Application.OpenForms.OfType(Of HostWindow)().Single()
                                         hostShown.RepliesDirectory = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "replies-" & Guid.NewGuid().ToString("N"), "files")).Parent.FullName
                                         For Each strFile As String In Directory.GetFiles(Program.SampleReplies)
                                             File.Copy(strFile, Path.Combine(hostShown.RepliesDirectory, Path.GetFileName(strFile)))
                                         Next
                                         File.WriteAllText(Path.Combine(hostShown.RepliesDirectory, "files", "CreateBitmapFile.bmp"), "")
                                         Print(steps, viewer.tsmiFile_Print)
                                         hostShown.RepliesDirectory = Program.SampleReplies
                                         intImagesPrinted = CInt(viewer.GetType().GetField("intImageIndexToPrint", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(viewer))
                                     End If
                                     If viewers.Count > 1 Then Return
                                     astrShown = LabelTexts(viewer)
                                     blnBitmapsWritten = viewer.BitmapFileNames.All(AddressOf File.Exists)
                                     For Each strStyle As String In viewer.tscboReportStyle.Items
                                         viewer.tscboReportStyle.SelectedItem = strStyle
                                         Dim preview As Preview = Preview.Of(steps, viewer.PrintDocument1, viewer.tsmiFile_PrintPreview)
                                         pagesByStyle(strStyle) = preview.Pages
                                         If strStyle = "Enhanced - One Image Per Page" Then
                                             Dim countPage As Drawing.Printing.PrintPageEventHandler = Sub(sender, e) intPagesPrinted += 1
                                             AddHandler viewer.PrintDocument1.PrintPage, countPage
                                             Print(steps, viewer.tsmiFile_Print)
                                             RemoveHandler viewer.PrintDocument1.PrintPage, countPage
                                         End If
                                         If bmpPage Is Nothing Then bmpPage = preview.Page
                                     Next
                                     SaveAs(steps, viewer, strSavedFile)
                                 End Sub)
                       Dim host As HostWindow = StartAndRunRules()

                       SelectRule(host, "Generate Reports")
                       Dim page = Program.Find(Of TeldeVan.DFMControls.CMST_Generate_Reports)(host).Single()
                       Dim strParameters As String = File.ReadAllText(Path.Combine(host.EZPCBQuote.TempDirectory, "XMLParameters.xml"))
                       Assert.Contains("<PCBVendorName>RalneRio</PCBVendorName>", strParameters)
                       Assert.Contains("<BoardThickness>0.062 in</BoardThickness>", strParameters)
                       Assert.Contains("<MTWRequirement>0.004 in</MTWRequirement>", strParameters)
                       page.btnXMLParametersFile_View.PerformClick()
                       Assert.Contains("<PCBVendorName>RalneRio</PCBVendorName>", strXMLShown)

                       ' All layers of the board, each drawn by the host.
                       Dim intLayers As Integer = File.ReadAllLines(Path.Combine(host.RepliesDirectory, "GetF10LayerNames.txt")).Count(Function(strLine) strLine.Trim <> "")
                       page.optIncludeGraphicSketches_All.Checked = True
                       host.Requests.Clear()
                       page.btnDFMReportFile_View.PerformClick()
                       steps.Check()
                       Dim astrBitmaps As String() = host.Requests.Where(Function(r) r.StartsWith("CreateBitmapFile") AndAlso r.Contains("Bitmap Files")).ToArray()
                       Assert.Equal(intLayers, astrBitmaps.Length)
                       Assert.Equal(intLayers, viewers(0).BitmapFileNames.Count)
                       Assert.True(blnBitmapsWritten)
                       Assert.Equal("CMST_GenerateReports", viewers(0).DataSource)
                       ' The sections show this run's form report.
                       Assert.Contains("RalneRio", astrShown)
                       Assert.Contains("0.062 in", astrShown)
                       Assert.Contains("4.000 in", astrShown)
                       Assert.Contains("1.0 oz", astrShown)
                       ' The report's first page, then the layer images as each style places them.
                       Assert.True(Ink(bmpPage) > 1000, "the previewed page is blank")
                       Assert.Equal(1, pagesByStyle("Default Style"))
                       Assert.Equal(1 + intLayers, pagesByStyle("Enhanced - One Image Per Page"))
                       Assert.Equal(2, pagesByStyle("Enhanced - All Images on One Page"))
                       ' Printed after its preview, the style prints every image again.
                       Assert.Equal(1 + intLayers, intPagesPrinted)
                       ' Save As keeps the report as a quote file, as the analyzer's viewer does.
                       Assert.False(dialogs.SeenText("Additional cases"), String.Join(vbLf, dialogs.Seen))
                       Assert.NotEqual(AscW("<"c), File.ReadAllBytes(strSavedFile)(0))

                       ' Without sketches the host is asked for no bitmap.
                       page.optIncludeGraphicSketches_None.Checked = True
                       host.Requests.Clear()
                       page.btnDFMReportFile_View.PerformClick()
                       steps.Check()
                       Assert.Equal(2, viewers.Count)
                       Assert.Empty(viewers(1).BitmapFileNames)
                       Assert.DoesNotContain(host.Requests, Function(r) r.StartsWith("CreateBitmapFile") OrElse r.StartsWith("SetFrame,"))

                       ' Top and bottom only: both images on the one page of "All Images on One Page".
                       page.optIncludeGraphicSketches_TopAndBottomOnly.Checked = True
                       page.btnDFMReportFile_View.PerformClick()
                       steps.Check()
                       Assert.Equal(2, intImagesDrawn)
                       Assert.Equal(2, intImagesPrinted)

                       ' The saved report reopens from Quote → Open in the viewer, before any analysis gave DFM results.
                       steps.Add("Open", Sub(frm)
                                             Program.Find(Of ComboBox)(frm).Single(Function(cbo) cbo.GetType() Is GetType(ComboBox) AndAlso cbo.DropDownStyle = ComboBoxStyle.DropDown).Text = strSavedFile
                                             Program.Find(Of Button)(frm).Single(Function(btn) btn.Text = "Open").PerformClick()
                                         End Sub)
                       host.EZPCBQuote.tsmiQuote_Open.PerformClick()
                       steps.Check()
                       Assert.Equal("AnalyzeMyDesign", viewers.Last().DataSource)
                   End Using
               End Sub)
    End Sub

    ''' <summary>
    ''' The analyzer's Generate Reports form and report viewer, then the DFM Summary of the
    ''' analyzed run.
    ''' </summary>
    <Fact>
    Public Sub AnalyzerReportsAndSummaryShowTheAnalyzedRun()
        UI.Run(Sub()
                   Program.Forget()
                   Using dialogs As New Dialogs
                       Dim steps As New Steps(dialogs)
                       Dim strParameters As String = ""
                       Dim viewer As TeldeVan.DFMControls.DFMReportViewerAndPrinter = Nothing
                       Dim astrShown As String() = Nothing
                       Dim summary As DFMSummary = Nothing
                       steps.Add("AnalyzeMyDesign",
                                 Sub(frm)
                                     Dim analyzer = DirectCast(frm, AnalyzeMyDesign)
                                     analyzer.btnStart.PerformClick()
                                     Assert.True(UI.WaitFor(Function() analyzer.btnGenerateReports.Enabled), "the analysis did not finish")
                                     analyzer.btnGenerateReports.PerformClick()
                                 End Sub)
                       steps.Add("GenerateReports",
                                 Sub(frm)
                                     Dim form = DirectCast(frm, TeldeVan.DFMControls.GenerateReports)
                                     strParameters = File.ReadAllText(Path.Combine(form.TempDirectory, "XMLParameters.xml"))
                                     form.btnDFMReportFile_View.PerformClick()
                                 End Sub)
                       steps.Add("DFMReportViewerAndPrinter",
                                 Sub(frm)
                                     viewer = DirectCast(frm, TeldeVan.DFMControls.DFMReportViewerAndPrinter)
                                     astrShown = LabelTexts(viewer)
                                     ' No label of General PCB Info lies over another.
                                     Dim albGeneral As Label() = Program.Find(Of Label)(viewer).Where(Function(lbl) lbl.Parent.Name = "pnlGeneral_PCB_Info_Contents").ToArray()
                                     Assert.DoesNotContain(albGeneral, Function(lbl) albGeneral.Any(Function(lblOther) lblOther IsNot lbl AndAlso lblOther.Bounds.IntersectsWith(lbl.Bounds)))
                                 End Sub)
                       steps.Add("DFMSummary",
                                 Sub(frm)
                                     summary = ShowTabs(frm)
                                     Assert.Equal("AnalyzeMyDesign", summary.DataSource)
                                     Assert.Contains("Board Dimensions", Program.Find(Of TreeView)(summary.ucDFMResults).Single().Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
                                     Assert.Contains("1.0 oz", LabelTexts(summary.ucGeneralPCBInfo))
                                 End Sub)
                       Dim host As HostWindow = Program.Start()
                       Program.Find(Of Welcome)(host).Single().optAnalyzeMyDesign.Checked = True
                       RunRules(host)
                       steps.Check()

                       ' RalneRio's page writes the copper weights inner and outer apart.
                       Assert.Contains("<CopperThicknessInner>1.0 oz</CopperThicknessInner>", strParameters)
                       Assert.Contains("<CopperThicknessOuter>1.0 oz</CopperThicknessOuter>", strParameters)
                       Assert.Equal("AnalyzeMyDesign", viewer.DataSource)
                       Assert.Contains("RalneRio", astrShown)
                       Assert.Contains("Standard Rule Set", astrShown)
                       Assert.Contains("Board Dimensions", astrShown)

                       SelectRule(host, "Review DFM Results")
                       Program.Find(Of TeldeVan.DFMControls.CMST_Review_DFM_Results)(host).Single().btnReviewDFMReport.PerformClick()
                       steps.Check()
                       Assert.NotNull(summary)
                   End Using
               End Sub)
    End Sub

    ''' <summary>Tools' viewer on a report file: its sections, preview, print to the PDF queue, page setup, Save As.</summary>
    <Fact>
    Public Sub ReportViewerShowsPrintsAndSavesAReportFile()
        UI.Run(Sub()
                   Program.Forget()
                   Using dialogs As New Dialogs
                       Dim steps As New Steps(dialogs)
                       Dim astrShown As String() = Nothing
                       Dim preview As Preview = Nothing
                       Dim strPrinted As String = Nothing
                       Dim blnPageSetupShown As Boolean = False
                       Dim strSavedFile As String = Path.Combine(Program.DataDirectory, "Report.ezq")
                       steps.Add("Page Setup", Sub(frm) blnPageSetupShown = True)
                       steps.Add("DFMReportViewerAndPrinter",
                                 Sub(frm)
                                     Dim viewer = DirectCast(frm, TeldeVan.DFMControls.DFMReportViewerAndPrinter)
                                     astrShown = LabelTexts(viewer)
                                     viewer.tscboReportStyle.SelectedItem = "Default Style"
                                     Dim astrBefore As String() = PDFs()
                                     preview = Preview.Of(steps, viewer.PrintDocument1, viewer.tsmiFile_PrintPreview)
                                     strPrinted = Print(steps, viewer.tsmiFile_Print)
                                     ' Print Preview after Print shows its pages and prints nothing.
                                     Assert.True(Ink(Preview.Of(steps, viewer.PrintDocument1, viewer.tsmiFile_PrintPreview).Page) > 1000, "the preview after a print is blank")
                                     Print(steps, viewer.tsmiFile_Print)
                                     Assert.Equal(2, PDFs().Except(astrBefore).Count())
                                     viewer.tsmiFile_PageSetup.PerformClick()
                                     SaveAs(steps, viewer, strSavedFile)
                                 End Sub)
                       ' The report file the analyzer of an earlier run wrote (EZPCBQuoteExcelQuoteParameters).
                       Dim strReport As String = Path.Combine(Application.StartupPath, "data", "reports", "ExcelQuoteParameters.xml")
                       ' An exception in the message loop (an empty preview's painting) would close every form
                       ' under Mono here, and the test would not return.
                       Dim onException As Threading.ThreadExceptionEventHandler = Sub(sender, e) Console.WriteLine(e.Exception)
                       AddHandler Application.ThreadException, onException
                       Dim host As HostWindow = Program.Start(strReport)
                       RemoveHandler Application.ThreadException, onException
                       steps.Check()

                       Assert.Contains("RalneRio", astrShown)
                       Assert.Contains("HASL", astrShown)
                       Assert.Contains("1.0 oz", astrShown)
                       Assert.True(preview.Pages > 0)
                       Assert.True(Ink(preview.Page) > 1000, "the previewed page is blank")
                       Assert.StartsWith("%PDF", File.ReadAllText(strPrinted))
                       Assert.True(blnPageSetupShown)
                       Assert.False(dialogs.SeenText("Additional cases"), String.Join(vbLf, dialogs.Seen))
                       Assert.True(File.Exists(strSavedFile))

                       ' Tools' viewer asks for a report; File → Open shows another in its place.
                       Dim strOther As String = Path.Combine(Program.DataDirectory, "Other.xml")
                       File.WriteAllText(strOther, File.ReadAllText(strReport).Replace("RalneRio", "LeitOn GmbH"))
                       Dim strToOpen As String = strReport
                       steps.Add("Open", Sub(frm)
                                             Program.Find(Of ComboBox)(frm).Single(Function(cbo) cbo.GetType() Is GetType(ComboBox) AndAlso cbo.DropDownStyle = ComboBoxStyle.DropDown).Text = strToOpen
                                             Program.Find(Of Button)(frm).Single(Function(btn) btn.Text = "Open").PerformClick()
                                         End Sub)
                       steps.Add("DFMReportViewerAndPrinter",
                                 Sub(frm)
                                     strToOpen = strOther
                                     DirectCast(frm, TeldeVan.DFMControls.DFMReportViewerAndPrinter).tsmiFile_Open.PerformClick()
                                     astrShown = LabelTexts(frm)
                                 End Sub)
                       host.EZPCBQuote.tsmiTools_DFMReportViewer.PerformClick()
                       steps.Check()
                       Assert.Contains("LeitOn GmbH", astrShown)
                       Assert.DoesNotContain("RalneRio", astrShown)
                   End Using
               End Sub)
    End Sub

    ''' <summary>Review DFM Report on the rule tree opens the summary of this run's form report.</summary>
    <Fact>
    Public Sub ReviewDFMReportShowsTheSummaryOfThisRun()
        UI.Run(Sub()
                   Program.Forget()
                   Using dialogs As New Dialogs
                       Dim steps As New Steps(dialogs)
                       Dim summary As DFMSummary = Nothing
                       ' The summary is read while it is shown: it is disposed once it closes.
                       steps.Add("DFMSummary",
                                 Sub(frm)
                                     summary = ShowTabs(frm)
                                     Assert.Equal("EZPCBQuote", summary.DataSource)
                                     Assert.Equal({"DFM Results", "General PCB Info", "Layer StackUp", "Drill Details"}, summary.tcSummary.TabPages.Cast(Of TabPage).Select(Function(tpPage) tpPage.Text))
                                     Dim astrGeneral As String() = LabelTexts(summary.ucGeneralPCBInfo)
                                     Assert.Contains("0.062 in", astrGeneral)
                                     Assert.Contains("4.000 in", astrGeneral)
                                     Assert.Contains("1.0 oz", astrGeneral)
                                     Assert.Contains("L6, TopCopper (CPU) PP", LabelTexts(summary.ucLayerStackUp))
                                     Assert.Contains("12.0 sq in", LabelTexts(summary.ucDrillDetails))
                                 End Sub)
                       Dim host As HostWindow = StartAndRunRules()
                       SelectRule(host, "Review DFM Results")
                       Program.Find(Of TeldeVan.DFMControls.CMST_Review_DFM_Results)(host).Single().btnReviewDFMReport.PerformClick()
                       steps.Check()
                       Assert.NotNull(summary)
                   End Using
               End Sub)
    End Sub

    ''' <summary>The Generate Reports page's viewer when no layer has been identified: all its sections still show.</summary>
    <Fact>
    Public Sub ReportViewerShowsARunWithoutIdentifiedLayers()
        UI.Run(Sub()
                   Program.Forget()
                   Using dialogs As New Dialogs
                       Dim steps As New Steps(dialogs)
                       Dim astrShown As String() = Nothing
                       steps.Add("DFMReportViewerAndPrinter", Sub(frm) astrShown = LabelTexts(frm))
                       Dim host As HostWindow = Program.Start()
                       host.EZPCBQuote.btnStart.PerformClick()
                       UI.Pump()
                       SelectRule(host, "Generate Reports")
                       Dim page = Program.Find(Of TeldeVan.DFMControls.CMST_Generate_Reports)(host).Single()
                       page.optIncludeGraphicSketches_None.Checked = True
                       page.btnDFMReportFile_View.PerformClick()
                       steps.Check()
                       Assert.Contains("RalneRio", astrShown)
                       Assert.Contains("Plated Internal Routs", astrShown)
                   End Using
               End Sub)
    End Sub

#Region "Helpers"

    ''' <summary>Starts the program and runs a few rules of the sample board from the start.</summary>
    Private Shared Function StartAndRunRules() As HostWindow
        Dim host As HostWindow = Program.Start()
        RunRules(host)
        Return host
    End Function

    ''' <summary>
    ''' Start, Next to General PCB Info, Identify Layers by their types, then RulesToRun from the
    ''' rule tree.
    ''' </summary>
    Private Shared Sub RunRules(ByVal host As HostWindow)
        host.EZPCBQuote.btnStart.PerformClick()
        UI.Pump()
        host.EZPCBQuote.btnNext.PerformClick()
        UI.Pump()
        SelectRule(host, "Identify Layers")
        Program.Find(Of TeldeVan.DFMControls.LOST_Identify_Layers)(host).Single().btnAutoLoadByLayerType.PerformClick()
        For Each strRule As String In RulesToRun
            SelectRule(host, strRule)
        Next
    End Sub

    ''' <summary>Clicks the rule's node in the rule tree.</summary>
    Private Shared Sub SelectRule(ByVal host As HostWindow, ByVal strRule As String)
        Dim tvDFM As TreeView = host.EZPCBQuote.tvDFM
        tvDFM.SelectedNode = tvDFM.Nodes.Cast(Of TreeNode).SelectMany(Function(n) n.Nodes.Cast(Of TreeNode)).Single(Function(n) n.Name = strRule)
        UI.Pump()
    End Sub

    ''' <summary>Shows each tab of the summary in turn, as a user looking through it does.</summary>
    Private Shared Function ShowTabs(ByVal frm As Form) As DFMSummary
        Dim summary As DFMSummary = DirectCast(frm, DFMSummary)
        For Each tpPage As TabPage In summary.tcSummary.TabPages
            summary.tcSummary.SelectedTab = tpPage
            UI.Pump(100)
        Next
        Return summary
    End Function

    Private Shared Function LabelTexts(ByVal root As Control) As String()
        Return Program.Find(Of Label)(root).Select(Function(lbl) lbl.Text).ToArray()
    End Function

    ''' <summary>The pixels of a page that are neither white nor the preview's background.</summary>
    Private Shared Function Ink(ByVal bmp As Drawing.Bitmap) As Integer
        Dim intInk As Integer = 0
        For intX As Integer = 0 To bmp.Width - 1
            For intY As Integer = 0 To bmp.Height - 1
                If bmp.GetPixel(intX, intY).GetBrightness() < 0.3 Then intInk += 1
            Next
        Next
        Return intInk
    End Function

    ''' <summary>The PDFs the default printer has written.</summary>
    Private Shared Function PDFs() As String()
        Return Directory.GetFiles(Path.Combine(Environment.GetEnvironmentVariable("TELDEVAN_SERVICES"), "print"), "*.pdf")
    End Function

    ''' <summary>Print on a viewer, OK in the print dialog; the PDF the default printer wrote.</summary>
    Private Shared Function Print(ByVal steps As Steps, ByVal tsiPrint As ToolStripItem) As String
        Dim strPrintDirectory As String = Path.Combine(Environment.GetEnvironmentVariable("TELDEVAN_SERVICES"), "print")
        Dim astrBefore As String() = Directory.GetFiles(strPrintDirectory, "*.pdf")
        steps.Add("Print", Sub(frm) Program.Find(Of Button)(frm).Single(Function(btn) btn.Text = "OK").PerformClick())
        tsiPrint.PerformClick()
        Dim strPrinted As String = Nothing
        Assert.True(UI.WaitFor(Function()
                                   strPrinted = Directory.GetFiles(strPrintDirectory, "*.pdf").Except(astrBefore).FirstOrDefault()
                                   Return strPrinted IsNot Nothing
                               End Function), "no PDF in " & strPrintDirectory)
        Return strPrinted
    End Function

    ''' <summary>Save As on the viewer, the file name typed into the save dialog.</summary>
    Private Shared Sub SaveAs(ByVal steps As Steps, ByVal viewer As TeldeVan.DFMControls.DFMReportViewerAndPrinter, ByVal strFileName As String)
        steps.Add("Save As", Sub(frm)
                                 Program.Find(Of ComboBox)(frm).Single(Function(cbo) cbo.GetType() Is GetType(ComboBox) AndAlso cbo.DropDownStyle = ComboBoxStyle.DropDown).Text = strFileName
                                 Program.Find(Of Button)(frm).Single(Function(btn) btn.Text = "Save").PerformClick()
                             End Sub)
        viewer.tsmiFile_SaveAs.PerformClick()
    End Sub

    ''' <summary>Print Preview on a viewer: the pages it printed and its first page as shown.</summary>
    Private Class Preview
        Public Pages As Integer
        Public Page As Drawing.Bitmap

        Public Shared Function [Of](ByVal steps As Steps, ByVal document As Drawing.Printing.PrintDocument, ByVal tsiPreview As ToolStripItem) As Preview
            Dim preview As New Preview
            Dim blnPrinted As Boolean = False
            Dim countPage As Drawing.Printing.PrintPageEventHandler = Sub(sender, e) preview.Pages += 1
            Dim endPrint As Drawing.Printing.PrintEventHandler = Sub(sender, e) blnPrinted = True
            Dim beginPrint As Drawing.Printing.PrintEventHandler = Sub(sender, e) preview.Pages = 0
            steps.Add("PrintPreviewDialog",
                      Sub(frm)
                          Dim ctlPreview As PrintPreviewControl = DirectCast(frm, PrintPreviewDialog).PrintPreviewControl
                          ' At 100 %, as the preview's zoom offers; drawing the control prints the pages to
                          ' preview if its painting has not yet.
                          ctlPreview.Zoom = 1.0
                          UI.Pump()
                          preview.Page = New Drawing.Bitmap(ctlPreview.Width, ctlPreview.Height)
                          ctlPreview.DrawToBitmap(preview.Page, New Drawing.Rectangle(0, 0, ctlPreview.Width, ctlPreview.Height))
                          Assert.True(blnPrinted, "the preview printed no pages")
                      End Sub)
            AddHandler document.PrintPage, countPage
            AddHandler document.EndPrint, endPrint
            AddHandler document.BeginPrint, beginPrint
            tsiPreview.PerformClick()
            RemoveHandler document.PrintPage, countPage
            RemoveHandler document.EndPrint, endPrint
            RemoveHandler document.BeginPrint, beginPrint
            Return preview
        End Function
    End Class

    ''' <summary>
    ''' Answers the program's dialogs as Dialogs does, except those given a step: once such a dialog
    ''' shows and its Load has finished, its step runs outside the watcher, so that it may open
    ''' further dialogs. The dialog is cancelled when its step has finished, unless the step closed
    ''' it; a dialog shown again (the viewer keeps its preview) gets its step again. A failure in a
    ''' step is kept and thrown by Check.
    ''' </summary>
    Friend Class Steps
        Private ReadOnly m_Steps As New Dictionary(Of String, Action(Of Form))
        Private ReadOnly m_Started As New HashSet(Of Form)
        Private m_Failure As Exception

        Public Sub New(ByVal dialogs As Dialogs)
            dialogs.Answer = AddressOf Answer
        End Sub

        ''' <summary>The step for dialogs of this title, or of the type so named.</summary>
        Public Sub Add(ByVal strTitleOrTypeName As String, ByVal stepToRun As Action(Of Form))
            m_Steps(strTitleOrTypeName) = stepToRun
        End Sub

        Public Sub Check()
            If m_Failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(m_Failure).Throw()
        End Sub

        Private Function Answer(ByVal frm As Form, ByVal strText As String) As DialogResult?
            Dim strName As String = If(m_Steps.ContainsKey(frm.Text), frm.Text, frm.GetType().Name)
            If Dialogs.IsMessageBox(frm) OrElse Not m_Steps.ContainsKey(strName) Then Return Dialogs.DefaultAnswer(frm)
            ' A dialog's Load has finished once none of its message boxes, nor a dialog opened over it, is open.
            If Application.OpenForms.Cast(Of Form)().Any(AddressOf Dialogs.IsMessageBox) Then Return Nothing
            If Application.OpenForms.Cast(Of Form)().SkipWhile(Function(f) f IsNot frm).Skip(1).Any(Function(f) f.Visible AndAlso f.Modal) Then Return Nothing
            If m_Started.Add(frm) Then frm.BeginInvoke(New MethodInvoker(Sub() Run(frm, m_Steps(strName))))
            Return Nothing
        End Function

        ''' <summary>The step's dialog is closed here rather than by the watcher, which answers a dialog only once.</summary>
        Private Sub Run(ByVal frm As Form, ByVal stepToRun As Action(Of Form))
            ' Mono keeps a dialog's last result when it is shown again.
            Dim resultBefore As DialogResult = frm.DialogResult
            Try
                stepToRun(frm)
            Catch ex As Exception
                If m_Failure Is Nothing Then m_Failure = ex
            Finally
                If frm.Visible AndAlso frm.DialogResult = resultBefore Then frm.Close()
                m_Started.Remove(frm)
            End Try
        End Sub
    End Class

#End Region

End Class
