''' <summary>Start, choose vendor and rule set, start a quote.</summary>
Public Class StartTests

    ''' <summary>
    ''' SmartDFM.cfg lives in Program.DataDirectory. Tests read and rewrite it between starts so
    ''' that the next start finds the settings they arranged.
    ''' </summary>
    Private Shared ReadOnly Property ConfigFileName As String
        Get
            Return Path.Combine(Program.DataDirectory, "SmartDFM.cfg")
        End Get
    End Property

    ''' <summary>
    ''' Tests write or copy .xmz files into this folder after a first start has created it, so that
    ''' a later start can offer them by file name in cboSelectedDFMRuleSet.
    ''' </summary>
    Private Shared ReadOnly Property RalneRioRuleSets As String
        Get
            Return Path.Combine(Program.LocalDirectory, "DFM Rules", "RalneRio")
        End Get
    End Property

    ''' <summary>Rewrites the lines of SmartDFM.cfg that start with a key, as a user editing it would.</summary>
    Private Shared Sub EditConfig(ByVal editLine As Func(Of String, String))
        ' ReadAllLines and ToArray finish before WriteAllLines opens the file, so the file can be
        ' rewritten in place. Each line passes through editLine. Returning Nothing drops the line
        ' and returning the line unchanged keeps it, which lets one call both replace and delete
        ' lines.
        File.WriteAllLines(ConfigFileName, File.ReadAllLines(ConfigFileName).Select(editLine).Where(Function(strLine) strLine IsNot Nothing).ToArray())
    End Sub

    ''' <summary>Starts once online and closes, so SmartDFM.cfg and the local rule sets exist.</summary>
    Private Shared Sub StartOnce(Optional ByVal blnWorkOffline As Boolean = False)
        ' UI.Run holds each start, so every assertion and click that follows happens inside the
        ' same run as the window it touches.
        UI.Run(Sub()
                   ' Called first so this start does not build on an earlier test's start. The
                   ' second run of a test leaves it out so that it reads what the first run saved.
                   Program.Forget()
                   Using dialogs As New Dialogs
                       Dim host As HostWindow = Program.Start()
                       ' Work Offline is clicked before Close so that its checked state is what
                       ' the configuration holds when the next start reads it.
                       If blnWorkOffline Then host.EZPCBQuote.tsmiQuote_WorkOffline.PerformClick()
                       host.Close()
                   End Using
               End Sub)
    End Sub

    ''' <summary>
    ''' The tree has two levels: the top nodes are categories and their children are rules. The
    ''' result keeps tree order, so First() is the first rule of the first category, and any deeper
    ''' nodes are ignored.
    ''' </summary>
    Private Shared Function RuleNames(ByVal quote As EZPCBQuote) As List(Of String)
        Return quote.tvDFM.Nodes.Cast(Of TreeNode).SelectMany(Function(category) category.Nodes.Cast(Of TreeNode)).Select(Function(rule) rule.Name).ToList()
    End Function

    ''' <summary>
    ''' Single throws unless exactly one rule page is in the panel, so every call also checks that
    ''' exactly one page is shown.
    ''' </summary>
    Private Shared Function ShownPage(ByVal quote As EZPCBQuote) As DFMUserControl
        Return quote.pnlDFMDetailsBottom.Controls.OfType(Of DFMUserControl).Single()
    End Function

    ''' <summary>Writes a rule set the way the program stores one: the .xmz encryption of EZPCBQuote.EncryptionAndRegions.vb.</summary>
    Private Shared Sub WriteRuleSet(ByVal strFileName As String, ByVal strVersion As String, ByVal strMinimumDLLVersion As String)
        ' The set holds one category with one rule, enough for the tree to load. The version and
        ' MinimumDLLVersion are the parameters under test. The rule set name comes from the file
        ' name, so "Newer.xmz" appears in the combo as "Newer".
        Dim strXML As String = "<DFMRuleSet><DFMHeader><DFMRuleSetVersion>" & strVersion & "</DFMRuleSetVersion>" &
            "<PCBVendorName>RalneRio</PCBVendorName><PCBVendorID>790</PCBVendorID><DFMRuleSetName>" & Path.GetFileNameWithoutExtension(strFileName) &
            "</DFMRuleSetName><MinimumDLLVersion>" & strMinimumDLLVersion & "</MinimumDLLVersion><IsEZQMFG>True</IsEZQMFG></DFMHeader>" &
            "<DFMRules><Category><CategoryName>Board Outline</CategoryName><Rule><RuleName>Board Dimensions</RuleName>" &
            "<RuleNameChecked>Yes</RuleNameChecked></Rule></Category></DFMRules><DFMParameters /></DFMRuleSet>"
        ' The XML is written through the program's own Encrypt so that the start reads the file
        ' exactly as it reads stored rule sets.
        File.WriteAllBytes(strFileName, Program.Encrypt(Text.Encoding.UTF8.GetBytes(strXML)))
    End Sub

    <Fact>
    Public Sub StartReachesWelcomeWithVendorsAndRuleSets()
        UI.Run(Sub()
                   Program.Forget()
                   Using dialogs As New Dialogs
                       Dim host As HostWindow = Program.Start()
                       Dim welcome As Welcome = Program.Find(Of Welcome)(host).Single()
                       Assert.True(welcome.Visible)
                       ' Ordinal order compares character codes, so "RB Design" sorts before
                       ' "RalneRio": 'B' (0x42) is lower than 'a' (0x61).
                       Assert.Equal({"Advanced Circuits", "LeitOn GmbH", "RB Design", "RalneRio"}, welcome.PCBVendorNames.OrderBy(Function(s) s, StringComparer.Ordinal))
                       Assert.Contains("Standard", welcome.cboSelectedDFMRuleSet.Items.Cast(Of Object).Select(Function(o) o.ToString()))
                       Assert.True(File.Exists(ConfigFileName))
                       ' host.Requests records what the program asked of the host. A request
                       ' starting with GetUserID shows that the start asked the host for the user
                       ' ID.
                       Assert.Contains(host.Requests, Function(r) r.StartsWith("GetUserID"))
                       ' An ordinary first start must open no dialog at all.
                       Assert.Empty(dialogs.Seen)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub WorkOfflineIsSavedAndTheNextStartReadsTheLocalRuleSets()
        StartOnce(blnWorkOffline:=True)
        ' The offline choice is kept as this literal line of the configuration file.
        Assert.Contains("tsmiQuote_WorkOffline = Checked", File.ReadAllLines(ConfigFileName))
        ' Local.xmz is a copy of Standard, so it loads like any valid rule set. This second start
        ' has no Program.Forget, so it reads the saved offline setting and keeps the local folder
        ' as it is.
        File.Copy(Path.Combine(RalneRioRuleSets, "Standard.xmz"), Path.Combine(RalneRioRuleSets, "Local.xmz"))
        UI.Run(Sub()
                   Using dialogs As New Dialogs
                       Dim host As HostWindow = Program.Start()
                       Dim welcome As Welcome = Program.Find(Of Welcome)(host).Single()
                       Assert.True(host.EZPCBQuote.tsmiQuote_WorkOffline.Checked)
                       ' Online, the rules folder is replaced by the server's rule sets.
                       Assert.Equal({"Local", "Standard"}, welcome.cboSelectedDFMRuleSet.Items.Cast(Of Object).Select(Function(o) o.ToString()).OrderBy(Function(s) s))
                       ' Standard stays selected even though Local sorts first in the list.
                       Assert.Equal("Standard", welcome.cboSelectedDFMRuleSet.SelectedItem)
                       Assert.NotEmpty(RuleNames(host.EZPCBQuote))
                       Assert.Empty(dialogs.Seen)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub SettingsChosenOnTheWelcomeScreenSurviveARestart()
        UI.Run(Sub()
                   Program.Forget()
                   Using dialogs As New Dialogs
                       Dim host As HostWindow = Program.Start()
                       Dim welcome As Welcome = Program.Find(Of Welcome)(host).Single()
                       welcome.optUSFullSpecPCBs.PerformClick()
                       welcome.optAutomatic.PerformClick()
                       ' The Stop After combo must be usable in Automatic mode before a rule can
                       ' be picked from it.
                       Assert.True(welcome.cboStopAfter.Enabled)
                       welcome.cboStopAfter.SelectedItem = "Board Dimensions"
                       ' Closing ends the first run. The second run has no Forget, so it must
                       ' restore all three choices from what this session saved.
                       host.Close()
                   End Using
               End Sub)
        UI.Run(Sub()
                   Using dialogs As New Dialogs
                       Dim host As HostWindow = Program.Start()
                       Dim welcome As Welcome = Program.Find(Of Welcome)(host).Single()
                       Assert.True(welcome.optUSFullSpecPCBs.Checked)
                       Assert.True(welcome.optAutomatic.Checked)
                       ' The Automatic option shows on the quote as the string "Auto".
                       Assert.Equal("Auto", host.EZPCBQuote.AutoOrManual)
                       Assert.Equal("Board Dimensions", welcome.cboStopAfter.SelectedItem)
                       Assert.Empty(dialogs.Seen)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub ChoosingEachWelcomeVendorBuildsItsRuleTreeAndControls()
        UI.Run(Sub()
                   Program.Forget()
                   Using dialogs As New Dialogs
                       Dim host As HostWindow = Program.Start()
                       Dim quote As EZPCBQuote = host.EZPCBQuote
                       Dim welcome As Welcome = Program.Find(Of Welcome)(host).Single()
                       ' Each radio button is paired with the vendor whose page Tags are expected
                       ' after it is clicked.
                       Dim choices As New Dictionary(Of RadioButton, String) From {
                           {welcome.optUSQuickTurnPCBs, "RB Design"}, {welcome.optUSFullSpecPCBs, "Advanced Circuits"},
                           {welcome.optEurope, "LeitOn GmbH"}, {welcome.optChina, "RalneRio"}}
                       For Each choice As KeyValuePair(Of RadioButton, String) In choices
                           ' Clicking a vendor reloads its rule set. The combo must then show
                           ' Standard, and the tree is read again to get this vendor's first rule.
                           choice.Key.PerformClick()
                           Assert.Equal("Standard", welcome.cboSelectedDFMRuleSet.SelectedItem)
                           Dim strFirstRule As String = RuleNames(quote).First()

                           ' The first page is one of the controls built for this vendor's rule set.
                           quote.btnStart.PerformClick()
                           Assert.Equal(strFirstRule, quote.lblDFMTitle.Text)
                           ' A vendor's first page is either its own control or the shared one.
                           ' For RalneRio, the Tag must be "RalneRio.Common" or "Common.Standard".
                           Assert.Contains(CStr(ShownPage(quote).Tag), {choice.Value & ".Common", "Common.Standard"})

                           Assert.True(quote.btnStartOver.Enabled)
                           ' Start Over returns to the Getting Started page so that the next
                           ' vendor can be chosen on Welcome.
                           quote.btnStartOver.PerformClick()
                           Assert.Equal("Getting Started", quote.lblDFMTitle.Text)
                       Next
                       ' Only the Start Over warning may appear, however many times it was shown.
                       ' Assert.All also passes on an empty list.
                       Assert.All(dialogs.Seen, Sub(strText) Assert.StartsWith("Warning - Current Quote Data will be lost.", strText))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub TheBetaWelcomeOffersItsVendorsAndBuildsTheirRuleTrees()
        UI.Run(Sub()
                   Program.Forget()
                   Using dialogs As New Dialogs
                       ' Log in with a number that shows the beta button.
                       dialogs.Answer = Function(frm, strText)
                                            If TypeOf frm IsNot LoginForm Then Return Dialogs.DefaultAnswer(frm)
                                            DirectCast(frm, LoginForm).txtMyNumber.Text = "262"
                                            DirectCast(frm, LoginForm).OK_Button.PerformClick()
                                            Return Nothing
                                        End Function
                       Dim host As HostWindow = Program.Start()
                       Dim quote As EZPCBQuote = host.EZPCBQuote
                       ' Logging in through the context menu is what brings up the LoginForm
                       ' answered above.
                       UI.ClickContextMenuItem(quote.ctxmsLogIn, quote.ctsmiLogIn)
                       Program.Find(Of Welcome)(host).Single().btnLaunchBeta.PerformClick()

                       Dim welcome As Welcome_Beta = Program.Find(Of Welcome_Beta)(host).Single()
                       ' Sources are listed by region, plus TouchPad. They are sorted because the
                       ' combo's own order is not what is checked.
                       Assert.Equal({"China", "Europe", "North America", "TouchPad"}, welcome.cboSelectedPCBSource.Items.Cast(Of Object).Select(Function(o) o.ToString()).OrderBy(Function(s) s))
                       welcome.cboSelectedPCBSource.SelectedItem = "TouchPad"
                       Assert.Equal("Standard", welcome.cboSelectedDFMRuleSet.SelectedItem)
                       quote.btnStart.PerformClick()
                       Assert.Equal(RuleNames(quote).First(), quote.lblDFMTitle.Text)
                       ' TouchPad's first page must be its own control, with exactly this Tag.
                       Assert.Equal("TouchPad.Common", ShownPage(quote).Tag)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub StartStartOverAndNewShowTheFirstRulePageOverANewFormReport()
        UI.Run(Sub()
                   Program.Forget()
                   Using dialogs As New Dialogs
                       Dim host As HostWindow = Program.Start()
                       Dim quote As EZPCBQuote = host.EZPCBQuote
                       ' The form report is already in TempDirectory after start. Deleting it
                       ' later shows that each command writes it again.
                       Dim strFormReport As String = Path.Combine(quote.TempDirectory, "EZPCBQuoteForms.xmz")
                       Dim strFirstRule As String = RuleNames(quote).First()
                       Assert.True(File.Exists(strFormReport))

                       quote.btnStart.PerformClick()
                       Assert.Equal(strFirstRule, quote.lblDFMTitle.Text)
                       ' The page Name is a prefix, an underscore, and then the rule name with
                       ' underscores for spaces. For "PUCM_Select_Specs", IndexOf("_") is 4, so
                       ' Substring(5) gives "Select_Specs", which matches "Select Specs".
                       Assert.Equal(strFirstRule.Replace(" ", "_"), ShownPage(quote).Name.Substring(ShownPage(quote).Name.IndexOf("_"c) + 1))
                       Assert.Equal(strFirstRule, quote.tvDFM.SelectedNode.Name)

                       File.Delete(strFormReport)
                       Assert.True(quote.btnStartOver.Enabled)
                       quote.btnStartOver.PerformClick()
                       ' Start Over warns that the current quote data will be lost before it
                       ' resets the quote.
                       Assert.True(dialogs.SeenText("Current Quote Data will be lost"))
                       Assert.True(File.Exists(strFormReport))
                       Assert.Equal("Getting Started", quote.lblDFMTitle.Text)
                       ' After Start Over, the Welcome page is back in the details panel.
                       Assert.Single(Program.Find(Of Welcome)(quote.pnlDFMDetailsBottom))

                       ' The menu Start must lead to the same first rule page as the Start button.
                       quote.tsmiQuote_Start.PerformClick()
                       Assert.Equal(strFirstRule, quote.lblDFMTitle.Text)

                       File.Delete(strFormReport)
                       ' New also rewrites the form report, resets the player status to Initialize
                       ' and rebuilds the same tree.
                       quote.tsmiQuote_New.PerformClick()
                       Assert.True(File.Exists(strFormReport))
                       Assert.Equal("Getting Started", quote.lblDFMTitle.Text)
                       Assert.Equal("Initialize", quote.QuotePlayerStatus)
                       Assert.Equal(strFirstRule, RuleNames(quote).First())
                       ' Only the Start Over warning appeared, so neither the menu Start nor New
                       ' asked anything.
                       Assert.Single(dialogs.Seen)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub ASavedVendorTheServerDoesNotOfferFallsBackToRalneRio()
        ' The online first start leaves a configuration file whose vendor line can be changed.
        StartOnce()
        ' Vendors with their own pages are offered only offline; the server offers four.
        EditConfig(Function(strLine) If(strLine.StartsWith("SelectedVendorName"), "SelectedVendorName = Teldavel", strLine))
        UI.Run(Sub()
                   Using dialogs As New Dialogs
                       Dim host As HostWindow = Program.Start()
                       ' A saved vendor that the list does not hold is reported by name.
                       Assert.True(dialogs.SeenText("Teldavel was not found"))
                       ' The fallback continues the session, so no DFMCancel is requested.
                       Assert.DoesNotContain("DFMCancel", host.Requests)
                       ' The China option is RalneRio, the vendor used instead.
                       Assert.True(Program.Find(Of Welcome)(host).Single().optChina.Checked)
                       Assert.NotEmpty(RuleNames(host.EZPCBQuote))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub RuleSetsThisBuildCannotUseAreRefused()
        ' Working offline keeps the folder as written, so the start lists the two files added
        ' below it.
        StartOnce(blnWorkOffline:=True)
        WriteRuleSet(Path.Combine(RalneRioRuleSets, "Newer.xmz"), "2", "99.0.0.0")
        WriteRuleSet(Path.Combine(RalneRioRuleSets, "Version3.xmz"), "3", "1.0.0.0")
        UI.Run(Sub()
                   Using dialogs As New Dialogs
                       ' "No" declines to look for another file after the wrong-version message.
                       ' Every other dialog gets the default answer.
                       dialogs.Answer = Function(frm, strText) If(strText.StartsWith("Incorrect Version Number"), DialogResult.No, Dialogs.DefaultAnswer(frm))
                       Dim host As HostWindow = Program.Start()
                       Dim welcome As Welcome = Program.Find(Of Welcome)(host).Single()
                       Dim standardRules As List(Of String) = RuleNames(host.EZPCBQuote)

                       ' A rule set asking for a newer build is refused and the tree stays.
                       welcome.cboSelectedDFMRuleSet.SelectedItem = "Newer"
                       Assert.True(dialogs.SeenText("Smart DFM Upgrade Required"))
                       Assert.Equal(standardRules, RuleNames(host.EZPCBQuote))

                       ' A rule set of another file version is refused, and declining to look for
                       ' another file cancels the session.
                       welcome.cboSelectedDFMRuleSet.SelectedItem = "Version3"
                       Assert.True(dialogs.SeenText("is a version 3 file"))
                       Assert.Contains("DFMCancel", host.Requests)
                       ' Cancelling ends with the host window disposed. WaitFor keeps checking
                       ' until then, with 5000 as its limit.
                       Assert.True(UI.WaitFor(Function() host.IsDisposed, 5000))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub ConfigFromANewerOrUnreadableVersionStartsWithDefaults()
        StartOnce()
        ' The template is the file just written by the first start. Each pass below rewrites it
        ' from this copy.
        Dim template As String() = File.ReadAllLines(ConfigFileName)
        For Each strVersion As String In {"99.0.0.0", "x"}
            File.WriteAllLines(ConfigFileName, template.Select(Function(strLine) If(strLine.StartsWith("EZPCBQuote Version"), "EZPCBQuote Version = " & strVersion,
                                                                                   If(strLine.StartsWith("optAutoOrManual"), "optAutoOrManual = Auto", strLine))).ToArray())
            UI.Run(Sub()
                       Using dialogs As New Dialogs
                           Dim host As HostWindow = Program.Start()
                           ' Only a newer file asks first; an unreadable one is replaced quietly.
                           Assert.Equal(strVersion = "99.0.0.0", dialogs.SeenText("Incorrect SmartDFM.cfg Version Number"))
                           Assert.Equal("Manual", host.EZPCBQuote.AutoOrManual)
                           ' The replaced file is written with version 1.0.0.0.
                           Assert.Contains("EZPCBQuote Version = 1.0.0.0", File.ReadAllLines(ConfigFileName))
                       End Using
                   End Sub)
        Next

        ' Declining to start with defaults ends the session.
        File.WriteAllLines(ConfigFileName, template.Select(Function(strLine) If(strLine.StartsWith("EZPCBQuote Version"), "EZPCBQuote Version = 99.0.0.0", strLine)).ToArray())
        UI.Run(Sub()
                   Using dialogs As New Dialogs
                       ' Answering "No" to the version question refuses the defaults.
                       dialogs.Answer = Function(frm, strText) If(strText.StartsWith("Incorrect SmartDFM.cfg"), DialogResult.No, Dialogs.DefaultAnswer(frm))
                       Dim host As HostWindow = Program.Start()
                       Assert.Contains("DFMCancel", host.Requests)
                       Assert.True(UI.WaitFor(Function() host.IsDisposed, 5000))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub ConfigWithoutTheSettingsBlockRestoresFactoryDefaults()
        StartOnce()
        ' Returning Nothing removes the settings header line. The Auto value checks that nothing
        ' from the damaged block is kept.
        EditConfig(Function(strLine) If(strLine = "Start, Application Settings", Nothing,
                                        If(strLine.StartsWith("optAutoOrManual"), "optAutoOrManual = Auto", strLine)))
        UI.Run(Sub()
                   Using dialogs As New Dialogs
                       Dim host As HostWindow = Program.Start()
                       Assert.True(dialogs.SeenText("Corrupt Configuration File"))
                       Assert.Equal("Manual", host.EZPCBQuote.AutoOrManual)
                       ' The restored file has its settings header again.
                       Assert.Contains("Start, Application Settings", File.ReadAllLines(ConfigFileName))
                       Assert.True(Program.Find(Of Welcome)(host).Single().Visible)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub FileArgumentsOpenTheReportViewerOrReadTheQuote()
        ' Forget is called once here, outside UI.Run, and covers both starts that follow.
        Program.Forget()
        Dim strReport As String = Path.Combine(Path.GetTempPath(), "StartTests report.xml")
        ' A minimal report document is enough for the start to open the viewer.
        File.WriteAllText(strReport, "<DFMReport />")
        UI.Run(Sub()
                   Using dialogs As New Dialogs
                       ' Starting with a report file opens the report viewer, which is recorded as
                       ' a dialog.
                       Program.Start(strReport)
                       Assert.True(dialogs.SeenText("DFM Report Viewer and Printer"))
                   End Using
               End Sub)

        ' A file that is no quote leaves the new quote in place.
        Dim strQuote As String = Path.Combine(Path.GetTempPath(), "StartTests quote.ezq")
        ' The content is not a quote, so reading it must fail without replacing the new quote.
        File.WriteAllText(strQuote, "not a quote")
        UI.Run(Sub()
                   Using dialogs As New Dialogs
                       Dim host As HostWindow = Program.Start(strQuote)
                       ' The host is told to show the reading status, which proves the file was
                       ' read.
                       Assert.Contains("DisplayStatusMessage, False, Reading Quote File", host.Requests)
                       ' The last title set still names the new quote, so the failed read did not
                       ' rename the window.
                       Assert.Equal("SetWindowTitle, New Quote.ezq - Smart DFM", host.Requests.Last(Function(r) r.StartsWith("SetWindowTitle")))
                   End Using
               End Sub)
    End Sub

End Class
