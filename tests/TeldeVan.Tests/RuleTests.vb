''' <summary>
''' The DFM rule checks, run from the rule tree after Start the way a user steps through them
''' (Next, Ignore Errors, the rules' own buttons), on the host stand-in's sample replies of a 4-layer
''' board and on a second replies folder (data/rules/other).
''' </summary>
Public Class RuleTests

#Region "Helpers"

    ''' <summary>Starts the program on a replies folder and presses Start; the first rule page shows.</summary>
    Private Shared Function StartQuote(ByVal dialogs As Dialogs, Optional ByVal strReplies As String = Nothing) As HostWindow
        ' Elements outside the outline are kept (the stand-in host would hand them back on every
        ' re-check), and an oversized board does not end the quote.
        dialogs.Answer = Function(frm, strText) If(strText.Contains("delete the offending elements") OrElse strText.Contains("abandon the DFM checks"),
                                                   DialogResult.No, Dialogs.DefaultAnswer(frm))
        Dim host As HostWindow = Program.Start("", strReplies)
        host.EZPCBQuote.btnStart.PerformClick()
        ' Start has finished only once the tree selects a named node. RuleShown returns "" until
        ' then, so WaitFor polls until a rule page is actually shown instead of asserting right
        ' after the click.
        Assert.True(UI.WaitFor(Function() RuleShown(host) <> ""), "Start showed no rule")
        Return host
    End Function

    ''' <summary>A replies folder: the sample replies with the files of the data/rules folders over them, in order.</summary>
    Private Shared Function Replies(ByVal ParamArray astrNames As String()) As String
        ' Each call builds its own folder under the temp path, named with a GUID in "N" format (32
        ' hex digits, no hyphens). Tests that write reply files into their folder therefore never
        ' touch the shared sample replies or each other's folders.
        Dim strFolder As String = Path.Combine(Path.GetTempPath(), "replies-" & Guid.NewGuid().ToString("N"))
        ' The sources are copied in order: the sample replies first, then each named data/rules
        ' folder. File.Copy overwrites, so a later folder's file replaces an earlier one of the
        ' same relative path. For example, Replies("other", "outline-none") gives outline-none's
        ' files the last word.
        For Each strSource As String In {Program.SampleReplies}.Concat(astrNames.Select(AddressOf DataFolder))
            For Each strFile As String In Directory.GetFiles(strSource, "*", SearchOption.AllDirectories)
                ' Cutting off the source path plus one separator character keeps the file's path
                ' relative to its source. Subfolders are therefore recreated under the new folder,
                ' which is why the directory is created before each copy.
                Dim strTarget As String = Path.Combine(strFolder, strFile.Substring(strSource.Length + 1))
                Directory.CreateDirectory(Path.GetDirectoryName(strTarget))
                File.Copy(strFile, strTarget, True)
            Next
        Next
        Return strFolder
    End Function

    Private Shared Function DataFolder(ByVal strName As String) As String
        ' The data/rules folders are looked up beside the running executable, under its startup
        ' path.
        Return Path.Combine(Application.StartupPath, "data", "rules", strName)
    End Function

    Private Shared Function RuleShown(ByVal host As HostWindow) As String
        Dim tn As TreeNode = host.EZPCBQuote.tvDFM.SelectedNode
        ' A tree with no selection yields "" rather than Nothing, so the name comparisons in
        ' StepTo and the wait in StartQuote need no null check.
        Return If(tn Is Nothing, "", tn.Name)
    End Function

    Private Shared Function Node(ByVal host As HostWindow, ByVal strRule As String) As TreeNode
        ' The search covers child nodes too, since Find is called with searchAllChildren = True
        ' and matches on the node's Name key. Single makes the test fail if no rule node or more
        ' than one carries that name.
        Return host.EZPCBQuote.tvDFM.Nodes.Find(strRule, True).Single()
    End Function

    Private Shared Function Rule(Of T As Control)(ByVal host As HostWindow) As T
        ' Single demands exactly one control of type T under the host. A rule page that is not
        ' shown, or shown twice, fails here rather than returning the wrong page.
        Return Program.Find(Of T)(host).Single()
    End Function

    ''' <summary>
    ''' Presses Next until the rule shows, as a user does: errors are ignored, Identify Layers is
    ''' filled by Auto Load and Set, Format Rout Data's warnings are accepted.
    ''' </summary>
    Private Shared Sub StepTo(ByVal host As HostWindow, ByVal strRule As String)
        Dim q As TeldeVan.Forms.EZPCBQuote = host.EZPCBQuote
        ' There are at most 40 presses of Next. If the rule is not shown within them, the loop
        ' ends and Assert.Fail reports it, so a page that never advances cannot hang the test.
        For intStep As Integer = 1 To 40
            ' The check comes before any press. Asking for the rule already shown returns at once
            ' without moving on.
            If RuleShown(host) = strRule Then Return
            ' Each disabled Next is unblocked the way that page needs: Identify Layers by filling
            ' its rows, Format Rout Data by accepting its results, and any other page by Ignore
            ' Errors if that button is enabled.
            If Not q.btnNext.Enabled Then
                Select Case RuleShown(host)
                    Case "Identify Layers" : IdentifyLayers(host)
                    Case "Format Rout Data" : Rule(Of CMST_Format_Rout_Data)(host).btnAcceptResults.PerformClick()
                    Case Else : If q.btnIgnoreErrors.Enabled Then q.btnIgnoreErrors.PerformClick()
                End Select
            End If
            ' A page that none of the cases above unblocks stops the walk here and names the page,
            ' instead of silently pressing a disabled button.
            Assert.True(q.btnNext.Enabled, RuleShown(host) & ": Next stays disabled")
            q.btnNext.PerformClick()
            ' Pumping messages after each press lets the next page load and its checks finish
            ' before the loop tests RuleShown again.
            UI.Pump(20)
        Next
        Assert.Fail(strRule & " was not reached")
    End Sub

    ''' <summary>
    ''' Auto Load By Layer Type, then Set on the rows it leaves unchecked (the inner layers): the
    ''' user selects the layer's data in the host and sets the row from the selection.
    ''' </summary>
    Private Shared Sub IdentifyLayers(ByVal host As HostWindow)
        Rule(Of LOST_Identify_Layers)(host).btnAutoLoadByLayerType.PerformClick()
        ' The page is looked up again after Auto Load rather than reused, and its unchecked rows
        ' are then set one by one.
        SetUncheckedRows(Rule(Of LOST_Identify_Layers)(host))
    End Sub

    Private Shared Sub SetUncheckedRows(ByVal uc As LOST_Identify_Layers)
        ' This option is clicked before any Set button is pressed. Every Set then works from the
        ' same choice on the page.
        uc.optVisibleInVMEZ.PerformClick()
        ' ToList takes a snapshot of the unchecked boxes before any Set is pressed. Pressing Set
        ' changes Checked, which would otherwise change the sequence while it is being enumerated.
        For Each chk As CheckBox In Program.Find(Of CheckBox)(uc.pnlBottom).Where(Function(c) Not c.Checked).ToList()
            ' Each checkbox is paired with its Set button by the part of its name after the first
            ' three characters. For example, a box whose name ends in "BoardOutline" pairs with
            ' btnSetBoardOutline. Single fails if no such button, or more than one, exists.
            Program.Find(Of Button)(uc.pnlBottom).Single(Function(btn) btn.Name = "btnSet" & chk.Name.Substring(3)).PerformClick()
        Next
    End Sub

    Private Shared Function Report(ByVal host As HostWindow, ByVal strPath As String) As String
        ' The path is taken relative to /PCBData/DFMRules in the form report. For example,
        ' "Board_Dimensions/BoardArea" reads /PCBData/DFMRules/Board_Dimensions/BoardArea.
        Dim xn As Xml.XmlNode = Program.FormReport(host).SelectSingleNode("/PCBData/DFMRules/" & strPath)
        ' An absent node gives Nothing, not "", so asserting on a report field that was never
        ' written fails visibly.
        Return If(xn Is Nothing, Nothing, xn.InnerText)
    End Function

    Private Shared Function Sent(ByVal host As HostWindow, ByVal strRequest As String) As Integer
        ' Requests are counted by prefix, so the count covers every request that starts with the
        ' given text whatever follows it. "InsertElements, ", for example, counts every insert
        ' request.
        Return host.Requests.Where(Function(r) r.StartsWith(strRequest)).Count()
    End Function

    ''' <summary>Pressing Next writes the left rule's node of the form report.</summary>
    Private Shared Sub NextRule(ByVal host As HostWindow)
        ' Errors are ignored first when the page allows it. Otherwise a page with errors keeps
        ' Next disabled and the click below would do nothing.
        If host.EZPCBQuote.btnIgnoreErrors.Enabled Then host.EZPCBQuote.btnIgnoreErrors.PerformClick()
        host.EZPCBQuote.btnNext.PerformClick()
        ' A short pump lets the next rule page load before the caller asserts on it.
        UI.Pump(20)
    End Sub

#End Region

    ''' <summary>
    ''' The Europe vendor, run by hand on a board too large for it (30 x 20 in) that the user then
    ''' changes back to the sample's 4 x 3 in. Its rule set has no PCB Specifications: no layer count.
    ''' </summary>
    <Fact>
    Public Sub EuropeVendorRechecksTheBoardAndChecksEdgeClearance()
        UI.Run(Sub()
                   ' The program state left by earlier tests is cleared before starting. Each test
                   ' below does the same first.
                   Program.Forget()
                   Using dialogs As New Dialogs
                       ' StartQuote is not used here, because the vendor and manual mode must be
                       ' chosen on the Welcome screen before Start. The same answers are therefore
                       ' set up by hand.
                       dialogs.Answer = Function(frm, strText) If(strText.Contains("delete the offending elements") OrElse strText.Contains("abandon the DFM checks"),
                                                                  DialogResult.No, Dialogs.DefaultAnswer(frm))
                       Dim strReplies As String = Replies()
                       ' The dimensions reply is overwritten in this test's own folder, so the
                       ' board measures 30 x 20 in from the first check.
                       File.WriteAllText(Path.Combine(strReplies, "GetDimensions.txt"), "1, 0.0000, 0.0000, 30.0000, 20.0000")
                       Dim host As HostWindow = Program.Start("", strReplies)
                       Dim welcome As Welcome = Program.Find(Of Welcome)(host).Single()
                       welcome.optEurope.PerformClick()
                       welcome.optManual.PerformClick()
                       host.EZPCBQuote.btnStart.PerformClick()

                       StepTo(host, "Board Dimensions")
                       Dim dimensions As CMST_Board_Dimensions = Rule(Of CMST_Board_Dimensions)(host)
                       dimensions.btnReCheck.PerformClick()
                       ' The oversized board gives Error. The answer No to "abandon the DFM
                       ' checks" keeps the quote going, so the page is still there for the
                       ' following re-checks.
                       Assert.Equal("Error", dimensions.DFMStatus)
                       ' A reply without the outline's line measures nothing; the step does not pass.
                       File.WriteAllText(Path.Combine(strReplies, "GetDimensions.txt"), "")
                       dimensions.btnReCheck.PerformClick()
                       Assert.Equal("Error", dimensions.DFMStatus)
                       ' Pointing the host at the sample replies restores the 4 x 3 in board. The
                       ' next re-check measures it and the status becomes OK.
                       host.RepliesDirectory = Program.SampleReplies
                       dimensions.btnReCheck.PerformClick()
                       Assert.Equal("OK", dimensions.DFMStatus)

                       ' The warning names the open end's position, as the marker file holds it.
                       StepTo(host, "Format Rout Data")
                       ' The position is matched inside the text of a request sent to the host,
                       ' not read from the page.
                       Assert.Contains(host.Requests, Function(r) r.Contains("(X = 3.5000, Y = 2.5000)"))

                       ' Only the outer layers are checked.
                       StepTo(host, "Minimum Edge Clearance")
                       ' Exactly one edge-clearance request with these arguments must have been
                       ' sent. A page that sends it twice, or with other arguments, fails here.
                       Assert.Equal(1, Sent(host, "MinimumEdgeClearance, 1, 0.009793, 6, 9"))
                       ' The status is read from the page that StepTo stopped on, before any
                       ' Ignore Errors is pressed.
                       Assert.Equal("Error", Rule(Of CMST_Minimum_Edge_Clearance)(host).DFMStatus)
                       ' MEC 0.1524 mm against the 0.25 mm requirement.
                       Assert.Equal("-0.09760 mm", Rule(Of CMST_Minimum_Edge_Clearance)(host).lblErrorMargin.Text.Replace(","c, "."c))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub LayerAndOutlineRulesCheckTheBoard()
        UI.Run(Sub()
                   Program.Forget()
                   Using dialogs As New Dialogs
                       ' StartQuote registers the prompt answers on this test's dialogs object and
                       ' returns with the first rule page shown.
                       Dim host As HostWindow = StartQuote(dialogs)
                       Dim q As TeldeVan.Forms.EZPCBQuote = host.EZPCBQuote

                       ' StepTo stops as soon as Identify Layers shows, so the page is still
                       ' unfilled when the assertions below inspect it.
                       StepTo(host, "Identify Layers")
                       Dim identify As LOST_Identify_Layers = Rule(Of LOST_Identify_Layers)(host)
                       identify.btnAutoLoadByLayerType.PerformClick()
                       ' Auto Load fills the board outline combo with the L1 layer.
                       Assert.Equal("L1, BoardOutline (BOL) PP", Program.Find(Of ComboBox)(identify.pnlBottom).Single(Function(c) c.Name = "cboBoardOutline").Text)
                       ' Rows remain unchecked after Auto Load, so the status is Question and Next
                       ' stays disabled until they are set.
                       Assert.Equal("Question", identify.DFMStatus)
                       Assert.False(q.btnNext.Enabled)
                       SetUncheckedRows(identify)
                       ' The board outline row is set as well, after the unchecked rows. Only then
                       ' does the page report OK and enable Next.
                       Program.Find(Of Button)(identify.pnlBottom).Single(Function(btn) btn.Name = "btnSetBoardOutline").PerformClick()
                       Assert.Equal("OK", identify.DFMStatus)
                       Assert.True(q.btnNext.Enabled)

                       NextRule(host)
                       Assert.Equal("Set Layer Polarity", RuleShown(host))
                       ' Pressing Next on Identify Layers writes its report node. Nine Layer
                       ' entries are expected there.
                       Assert.Equal(9, Program.FormReport(host).SelectNodes("/PCBData/DFMRules/Identify_Layers/Layer").Count)
                       Assert.Equal("SIG", Report(host, "Identify_Layers/Layer[LayerName='2']/LayerType"))
                       Assert.Equal("BOL", Report(host, "Identify_Layers/Layer[LayerName='BoardOutline']/LayerType"))

                       NextRule(host)
                       Assert.Equal("Board Dimensions", RuleShown(host))
                       Assert.Equal("Positive", Report(host, "Set_Layer_Polarity/TopCopper"))
                       Dim dimensions As CMST_Board_Dimensions = Rule(Of CMST_Board_Dimensions)(host)
                       ' The maximum X of the sample board reads 4 in, to three decimals.
                       Assert.Equal("4.000 in", dimensions.txtXMaximumMyBoard.Text)
                       Assert.Equal("OK", dimensions.DFMStatus)

                       NextRule(host)
                       Assert.Equal("Outline Is Unbroken Path", RuleShown(host))
                       ' The board's 4 x 3 in gives 4 × 3 = 12.0 sq in.
                       Assert.Equal("12.0 sq in", Report(host, "Board_Dimensions/BoardArea"))
                       ' Showing the outline rule sends exactly one request with this prefix.
                       Assert.Equal(1, Sent(host, "OutlineIsUnbrokenPath, 1"))
                       Assert.Equal("OK", Rule(Of CMST_Outline_Is_Unbroken_Path)(host).DFMStatus)

                       ' Bottom copper reaches 0.010 in past the outline's left edge.
                       NextRule(host)
                       Assert.Equal("Align Copper Layers", RuleShown(host))
                       Dim copper As CMST_Align_Copper_Layers = Rule(Of CMST_Align_Copper_Layers)(host)
                       Assert.Equal("Error", copper.DFMStatus)
                       Assert.Equal("1 Errors", q.lblErrors.Text)
                       Assert.Equal("Bottom Copper", copper.txtSelectedLayer.Text)
                       ' Left is negative because the bottom copper lies 0.010 in outside the
                       ' outline; right shows the 0.050 in inside it.
                       Assert.Equal("-0.010", copper.txtLeft.Text)
                       Assert.Equal("0.050", copper.txtRight.Text)
                       ' Arrowing to another rule is refused: the rule shown keeps its count and Ignore Errors.
                       GetType(TreeView).GetMethod("OnBeforeSelect", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(q.tvDFM, {New TreeViewCancelEventArgs(Node(host, "Board Dimensions"), False, TreeViewAction.ByKeyboard)})
                       Assert.Equal("1 Errors", q.lblErrors.Text)
                       Assert.True(q.btnIgnoreErrors.Enabled)

                       ' The top solder mask reaches 0.005 in past it.
                       NextRule(host)
                       Assert.Equal("Align Remaining Layers", RuleShown(host))
                       Dim remaining As CMST_Align_Remaining_Layers = Rule(Of CMST_Align_Remaining_Layers)(host)
                       Assert.Equal("Error", remaining.DFMStatus)
                       ' Only the error of the page now shown is counted. The copper page's error
                       ' was ignored through NextRule.
                       Assert.Equal("1 Errors", q.lblErrors.Text)
                       Assert.Equal("Top Solder Mask", remaining.txtSelectedLayer.Text)

                       ' Back to review the copper alignment: the rule's requests are handled once.
                       q.btnBack.PerformClick()
                       UI.Pump(20)
                       Assert.Equal("Align Copper Layers", RuleShown(host))
                       ' The minimize count is taken before the review, so the assertion
                       ' afterwards measures only the requests this click adds.
                       Dim intMinimized As Integer = Sent(host, "MinimizeEZPCBQuote")
                       copper.btnReviewLayerAlignment.PerformClick()
                       UI.Pump(100)
                       ' A single review press must add exactly one minimize request. A second
                       ' handling of the rule's requests would add two.
                       Assert.Equal(intMinimized + 1, Sent(host, "MinimizeEZPCBQuote"))

                       StepTo(host, "Only Drill Tools On Drill Layers")
                       ' StepTo ignores the align pages' errors on the way. The tree then shows
                       ' index 0 for Board Dimensions, which passed, and index 3 for both align
                       ' rules, whose errors were ignored.
                       Assert.Equal(0, Node(host, "Board Dimensions").ImageIndex)
                       Assert.Equal(3, Node(host, "Align Copper Layers").ImageIndex)
                       Assert.Equal(3, Node(host, "Align Remaining Layers").ImageIndex)

                       ' Without internal routs both Rout Data rules are skipped; Back steps over them.
                       StepTo(host, "Format Rout Data")
                       ' With no internal routs the Rout Data rules are skipped, so one Back from
                       ' Format Rout Data lands on Only Preset Sizes.
                       q.btnBack.PerformClick()
                       UI.Pump(20)
                       Assert.Equal("Only Preset Sizes", RuleShown(host))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub DrillAndRoutRulesCheckTheHoles()
        UI.Run(Sub()
                   Program.Forget()
                   Using dialogs As New Dialogs
                       Dim host As HostWindow = StartQuote(dialogs)
                       Dim q As TeldeVan.Forms.EZPCBQuote = host.EZPCBQuote
                       ' The board has plated internal routs.
                       Rule(Of PUCM_Select_Specs)(host).chkPlatedInternalRouts.Checked = True

                       StepTo(host, "Only Drill Tools On Drill Layers")
                       ' Exactly one request with this prefix must be sent on reaching the page.
                       Assert.Equal(1, Sent(host, "OnlyNCTools, 2, NTH"))
                       Dim tools As CMST_Only_Drill_Tools_On_Drill_Layers = Rule(Of CMST_Only_Drill_Tools_On_Drill_Layers)(host)
                       ' Two errors in all: one tool that is not an NC tool and one unmapped tool,
                       ' both on the plated drills, as the two labels below show.
                       Assert.Equal("2 Errors", q.lblErrors.Text)
                       Assert.Equal("1", tools.lblNotNCErrors_PlatedDrills.Text)
                       Assert.Equal("1", tools.lblUnmappedErrors_PlatedDrills.Text)

                       NextRule(host)
                       Assert.Equal("Drill Data Is Correct Size", RuleShown(host))
                       ' The counts are read from the report node that Next wrote when leaving the
                       ' tools page.
                       Assert.Equal("180", Report(host, "Only_Drill_Tools_On_Drill_Layers/PlatedDrills/TotalHoleCount"))
                       Assert.Equal("0.0135 in", Report(host, "Only_Drill_Tools_On_Drill_Layers/PlatedDrills/SmallestDrillSize"))
                       Dim size As CMST_Drill_Data_Is_Correct_Size = Rule(Of CMST_Drill_Data_Is_Correct_Size)(host)
                       Assert.Equal("OK", size.DFMStatus)
                       ' The X size on the drill size page matches the board's 4 in width.
                       Assert.Equal("4 in", size.txtDx.Text)

                       NextRule(host)
                       Assert.Equal("Drill Data To Board Outline", RuleShown(host))
                       Assert.Equal("OK", Rule(Of CMST_Drill_Data_To_Board_Outline)(host).DFMStatus)
                       ' In a millimetre editor the plated drills reach 0.5 mm past the outline; Auto Align
                       ' allows them 0.001 in (0.0254 mm).
                       Dim strMillimetres As String = Replies()
                       File.WriteAllText(Path.Combine(strMillimetres, "GetUnits.txt"), "mm")
                       ' This reply puts the plated drills' left edge at -0.5 mm, outside the
                       ' outline.
                       File.WriteAllText(Path.Combine(strMillimetres, "GetDimensions.2.txt"), "2, -0.5000, 0.5000, 3.5000, 2.5000")
                       host.RepliesDirectory = strMillimetres
                       Dim drills As CMST_Drill_Data_To_Board_Outline = Rule(Of CMST_Drill_Data_To_Board_Outline)(host)
                       drills.btnReCheck.PerformClick()
                       drills.btnAutoAlignDrillData.PerformClick()
                       ' Auto Align sends the 0.001 in allowance converted to millimetres: 0.001 ×
                       ' 25.4 = 0.0254.
                       Assert.Equal(1, Sent(host, "AlignDrillLayer, 2, 6, 0.0254"))
                       host.RepliesDirectory = Program.SampleReplies
                       ' Rechecking on the sample replies returns the page to its earlier result
                       ' before moving on.
                       drills.btnReCheck.PerformClick()

                       ' The rout layer's slots become drill hits; Do Now moves them to the plated drill layer.
                       NextRule(host)
                       Assert.Equal("Convert Rout To Drill", RuleShown(host))
                       Dim convert As CMST_Convert_Rout_To_Drill = Rule(Of CMST_Convert_Rout_To_Drill)(host)
                       ' Exactly one conversion request with these arguments is sent when the page
                       ' shows. The dialog asserted below reports its 180 converted elements.
                       Assert.Equal(1, Sent(host, "PathsToHoles, 0.002, 0.250, Plated, 12"))
                       Assert.Equal("180", convert.txtElementsFound_PlatedRouts.Text)
                       Assert.True(dialogs.SeenText("180 elements on the ""Plated Internal Routs"" layer have been converted"))
                       ' Next stays disabled until Do Now moves the converted hits.
                       Assert.False(q.btnNext.Enabled)
                       ' The routs-moved files are laid over the samples, so the host's replies
                       ' after Do Now differ from those before it.
                       host.RepliesDirectory = Replies("routs-moved")
                       convert.btnDoNow.PerformClick()
                       ' Do Now must send exactly one transfer request with these arguments.
                       Assert.Equal(1, Sent(host, "TransferHoles, PTH, 12, 2"))
                       Assert.Equal("OK", convert.DFMStatus)
                       host.RepliesDirectory = Program.SampleReplies

                       ' T05 (0.033 in) is no preset size.
                       NextRule(host)
                       Assert.Equal("Only Preset Sizes", RuleShown(host))
                       Assert.Equal("Error", Rule(Of CMST_Only_Preset_Sizes)(host).DFMStatus)

                       ' The plated rout layer reaches 0.010 in past the outline's left edge: its status shows the error.
                       StepTo(host, "Rout Data To Board Outline")
                       Dim routs As CMST_Rout_Data_To_Board_Outline = Rule(Of CMST_Rout_Data_To_Board_Outline)(host)
                       host.RepliesDirectory = Replies()
                       ' The reply for layer 12 is overwritten so that its left edge sits 0.010 in
                       ' outside the outline.
                       File.WriteAllText(Path.Combine(host.RepliesDirectory, "GetDimensions.12.txt"), "12, -0.0100, 0.5000, 3.5000, 2.5000")
                       routs.btnReCheck.PerformClick()
                       Assert.Equal("Error", routs.DFMStatus)
                       ' The plated routs status label is found among the layer type group's
                       ' labels. Index 1 is the one this error case is expected to show.
                       Assert.Equal(1, Program.Find(Of Label)(routs.grpLayerType).Single(Function(lbl) lbl.Name = "lblStatusPlatedRouts").ImageIndex)
                       host.RepliesDirectory = Program.SampleReplies
                       ' Rechecking on the sample replies restores the page's result before StepTo
                       ' continues.
                       routs.btnReCheck.PerformClick()

                       ' The outline's and the internal rout layer's paths each leave an open end.
                       StepTo(host, "Format Rout Data")
                       Assert.Equal("2 Warnings", q.lblWarnings.Text)
                       ' Accepting the results is needed before Next; StepTo would otherwise do
                       ' it.
                       Rule(Of CMST_Format_Rout_Data)(host).btnAcceptResults.PerformClick()

                       NextRule(host)
                       Assert.Equal("Hole Density", RuleShown(host))
                       ' 14.0 in matches the perimeter of the 4 x 3 in outline: 2 × (4 + 3) = 14.
                       Assert.Equal("14.0 in", Report(host, "Format_Rout_Data/BoardOutlineRouts/TotalPathLength"))
                       Dim density As CMST_Hole_Density = Rule(Of CMST_Hole_Density)(host)
                       ' 180 holes on 12 sq in gives 180 / 12 = 15.00 holes per square inch.
                       Assert.Equal("15.00 Holes / sq in", density.txtHD.Text)
                       Assert.Equal("OK", density.DFMStatus)

                       ' One pair 0.0065 in apart (error), one 0.012 in (warning).
                       NextRule(host)
                       Assert.Equal("Hole Spacing", RuleShown(host))
                       Assert.Equal("15.00 Holes / sq in", Report(host, "Hole_Density/Density"))
                       ' Exactly one spacing request with these arguments must have been sent on
                       ' reaching the page.
                       Assert.Equal(1, Sent(host, "HoleSpacing, 2, 100.0, 0.020"))
                       Assert.Equal("1 Errors", q.lblErrors.Text)
                       Assert.Equal("1 Warnings", q.lblWarnings.Text)

                       NextRule(host)
                       Assert.Equal("Intersecting Holes", RuleShown(host))
                       ' The count now shown belongs to Intersecting Holes alone, since NextRule
                       ' ignored the spacing page's findings.
                       Assert.Equal("1 Errors", q.lblErrors.Text)
                   End Using
               End Sub)
    End Sub


    <Fact>
    Public Sub CopperRulesCheckClearancesAndWidths()
        UI.Run(Sub()
                   Program.Forget()
                   Using dialogs As New Dialogs
                       Dim host As HostWindow = StartQuote(dialogs)
                       Dim q As TeldeVan.Forms.EZPCBQuote = host.EZPCBQuote

                       ' A 0.040 in hole without copper on top; the void is filled with a pad 0.001 in larger.
                       StepTo(host, "Drill Voids")
                       ' This prompt is answered with the form's default answer from Dialogs. The
                       ' page then fills the void itself, as the assertions below show.
                       Assert.True(dialogs.SeenText("Drill Voids were found in your design.  Do you want to automatically fill the voids?"))
                       Assert.Equal(1, Sent(host, "InsertElements, "))
                       ' The first line of the pad file that the page writes to the quote's temp
                       ' folder must describe a pad of 0.040 + 0.001 = 0.041 in.
                       Assert.StartsWith("Pad, True, 0.041, ", File.ReadAllLines(q.TempDirectory & "\CopperVoidPads.txt")(0))
                       Assert.Equal("OK", Rule(Of CMST_Drill_Voids)(host).DFMStatus)
                       ' A DFM review that then finds no drill region passes, with no error left from the filled voids.
                       Dim voids As CMST_Drill_Voids = Rule(Of CMST_Drill_Voids)(host)
                       host.RepliesDirectory = Replies()
                       ' An empty region reply stands for a host that finds no drill region.
                       File.WriteAllText(Path.Combine(host.RepliesDirectory, "MinimumDrillRegions.txt"), "")
                       ' The flag is set only around the call and cleared right after it, so the
                       ' page's later button presses run as ordinary page actions.
                       voids.RunningDFMReview = True
                       ' RunDFMReview returns the status and two counts. The outline test's
                       ' {"Error", "1", "0"} shows the first count is the error count.
                       Assert.Equal({"OK", "0", "0"}, voids.RunDFMReview())
                       voids.RunningDFMReview = False
                       host.RepliesDirectory = Program.SampleReplies

                       ' Findings come back alike for the outer and the inner layers' request, so each counts twice.
                       NextRule(host)
                       Assert.Equal("Minimum Annular Ring", RuleShown(host))
                       ' The outer and inner requests get the same findings, so one finding is
                       ' counted twice.
                       Assert.Equal("2 Errors", q.lblErrors.Text)

                       NextRule(host)
                       Assert.Equal("Minimum Drill Clearance", RuleShown(host))
                       Assert.Equal("2", Report(host, "Minimum_Annular_Ring/Error_Count"))
                       Assert.Equal("2 Errors", q.lblErrors.Text)
                       Assert.Equal("0.005 in", Rule(Of CMST_Minimum_Drill_Clearance)(host).lblCD.Text)
                       ' A DFM review that gets no clearance finding (a pad region only, or no region) passes, with no error left from the page's check.
                       Dim clearance As CMST_Minimum_Drill_Clearance = Rule(Of CMST_Minimum_Drill_Clearance)(host)
                       ' Two replies are tried: a single PD region and no region at all. After
                       ' each review the sample replies come back and a re-check restores the
                       ' page's own result.
                       For Each strRegions As String In {"9, PD, T02, 0.0030, 0.0280, 2.0000, 1.0000, 2.0000, 1.0000, 2.0030, 1.0000", ""}
                           host.RepliesDirectory = Replies()
                           File.WriteAllText(Path.Combine(host.RepliesDirectory, "MinimumDrillRegions.txt"), strRegions)
                           clearance.RunningDFMReview = True
                           Assert.Equal({"OK", "0", "0"}, clearance.RunDFMReview())
                           clearance.RunningDFMReview = False
                           host.RepliesDirectory = Program.SampleReplies
                           clearance.btnReCheck.PerformClick()
                       Next
                       ' Its error review, updated after the clearances are mended, shows no finding.
                       q.btnFloat.PerformClick()
                       Dim review As frmShowNextError = Application.OpenForms.OfType(Of frmShowNextError)().Single()
                       host.RepliesDirectory = Replies()
                       File.WriteAllText(Path.Combine(host.RepliesDirectory, "MinimumDrillRegions.txt"), "")
                       ' Update Errors queries the host again, here against an empty region reply.
                       review.tsbUpdateErrors.PerformClick()
                       ' With no findings the count box reads "No Errors or Warnings" and the
                       ' clearance panel's layer type shows "N/A".
                       Assert.Equal({"No Errors or Warnings", "N/A"}, {review.tstbNumberOfErrors.Text, Program.Find(Of ShowNextError_MinimumDrillClearance)(review).Single().lblLayerType.Text})
                       review.Close()
                       host.RepliesDirectory = Program.SampleReplies
                       clearance.btnReCheck.PerformClick()

                       NextRule(host)
                       Assert.Equal("Minimum Edge Clearance", RuleShown(host))
                       Assert.Equal("2", Report(host, "Minimum_Drill_Clearance/Error_Count"))
                       ' Exactly one edge-clearance request with these arguments, which differ
                       ' from the Europe vendor's, must have been sent.
                       Assert.Equal(1, Sent(host, "MinimumEdgeClearance, 1, 0.00995, 6, 9"))
                       Assert.Equal("2 Errors", q.lblErrors.Text)

                       NextRule(host)
                       Assert.Equal("Minimum Trace Width", RuleShown(host))
                       Assert.Equal("2", Report(host, "Minimum_Edge_Clearance/Error_Count"))
                       Assert.Equal("Error", Rule(Of CMST_Minimum_Trace_Width)(host).DFMStatus)
                       ' The label text is kept so that, once Next has written the report, the
                       ' report's count can be compared with what the page showed.
                       Dim strTraceErrors As String = q.lblErrors.Text

                       NextRule(host)
                       Assert.Equal("Minimum Spacing", RuleShown(host))
                       ' The report's count plus " Errors" must equal the label the page showed
                       ' before Next, so page and report agree.
                       Assert.Equal(strTraceErrors, Report(host, "Minimum_Trace_Width/Error_Count") & " Errors")
                       Assert.Equal("0.0035 in", Report(host, "Minimum_Trace_Width/MinimumTraceWidthByLayer/MTWByLayer[LayerName='TopCopper']/MinimumTraceWidth"))
                       Assert.Equal("Error", Rule(Of CMST_Minimum_Spacing)(host).DFMStatus)
                       Dim strSpacingErrors As String = q.lblErrors.Text

                       NextRule(host)
                       Assert.Equal(strSpacingErrors, Report(host, "Minimum_Spacing/Error_Count") & " Errors")
                       ' Each report field is read from the by-layer entry for TopCopper, selected
                       ' by its LayerName.
                       Assert.Equal("0.003 in", Report(host, "Minimum_Spacing/MinimumSpacingByLayer/MSByLayer[LayerName='TopCopper']/MinimumSpacing"))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub SilkscreenAndMaskRulesWarn()
        UI.Run(Sub()
                   Program.Forget()
                   Using dialogs As New Dialogs
                       Dim host As HostWindow = StartQuote(dialogs)
                       Dim q As TeldeVan.Forms.EZPCBQuote = host.EZPCBQuote

                       ' One finding is under the error limit, two under the warning limit; the page shows
                       ' Warning and Next stays open (StopOnSilkScreenWarnings = No).
                       StepTo(host, "Minimum Character Thickness")
                       ' Exactly one request with these arguments must have been sent for
                       ' character thickness.
                       Assert.Equal(1, Sent(host, "MinimumTraceWidth, 0.005, 0.006, 4"))
                       Assert.Equal("1 Errors", q.lblErrors.Text)
                       Assert.Equal("2 Warnings", q.lblWarnings.Text)
                       Assert.Equal("Warning", Rule(Of CMST_Minimum_Character_Thickness)(host).DFMStatus)
                       ' Next stays enabled despite the error count, because the page's status is
                       ' only Warning.
                       Assert.True(q.btnNext.Enabled)
                       ' A re-check that finds nothing; Show Next then has nothing to show.
                       Dim strNothingFound As String = Replies()
                       ' An empty reply stands for a host that finds nothing. The folder is kept
                       ' for the web review below.
                       File.WriteAllText(Path.Combine(strNothingFound, "MinimumTraceWidth.txt"), "")
                       host.RepliesDirectory = strNothingFound
                       Dim thickness As CMST_Minimum_Character_Thickness = Rule(Of CMST_Minimum_Character_Thickness)(host)
                       thickness.btnReCheck.PerformClick()
                       ' Show Next is pressed with an empty result list. The status assertion that
                       ' follows checks that the page still reports OK.
                       thickness.btnShowNext.PerformClick()
                       Assert.Equal("OK", thickness.DFMStatus)
                       host.RepliesDirectory = Program.SampleReplies
                       ' Rechecking on the sample replies restores the findings before moving on.
                       thickness.btnReCheck.PerformClick()

                       NextRule(host)
                       Assert.Equal("Minimum Character Spacing", RuleShown(host))
                       ' Only the spacing page's warning is counted here; Next stays open on
                       ' warnings.
                       Assert.Equal("1 Warnings", q.lblWarnings.Text)
                       Assert.True(q.btnNext.Enabled)

                       ' The top mask's web is 0.0035 in wide.
                       NextRule(host)
                       Assert.Equal("Minimum Web", RuleShown(host))
                       Dim web As CMST_Minimum_Web = Rule(Of CMST_Minimum_Web)(host)
                       ' The count of three comes from the web page itself, after NextRule left
                       ' the spacing page.
                       Assert.Equal("3 Warnings", q.lblWarnings.Text)
                       Assert.Equal("TopSolderMask", web.lblLayerName.Text)
                       Assert.True(q.btnNext.Enabled)
                       ' Its error review, updated after the web is mended, shows no finding.
                       q.btnFloat.PerformClick()
                       Dim review As frmShowNextError = Application.OpenForms.OfType(Of frmShowNextError)().Single()
                       ' The same nothing-found folder receives an empty spacing reply as well, so
                       ' the review's update finds nothing.
                       File.WriteAllText(Path.Combine(strNothingFound, "MinimumSpacing.txt"), "")
                       host.RepliesDirectory = strNothingFound
                       review.tsbUpdateErrors.PerformClick()
                       ' With nothing found the character spacing panel keeps its layer name at
                       ' "TBD".
                       Assert.Equal({"No Errors or Warnings", "TBD"}, {review.tstbNumberOfErrors.Text, Program.Find(Of ShowNextError_MinimumCharacterSpacing)(review).Single().lblLayerName.Text})
                       ' No "Alert to programmer!" prompt may have been shown at any point in this
                       ' test.
                       Assert.False(dialogs.SeenText("Alert to programmer!"))
                       review.Close()
                       host.RepliesDirectory = Program.SampleReplies
                       ' The page is rechecked on the sample replies, so its three warnings are
                       ' what Next writes to the report.
                       web.btnReCheck.PerformClick()

                       NextRule(host)
                       ' The warning count in the report is the page's three.
                       Assert.Equal("3", Report(host, "Minimum_Web/Warning_Count"))
                       ' The tree marks the web rule with index 2 after leaving it, different from
                       ' the 0 and 3 seen for passed and ignored rules.
                       Assert.Equal(2, Node(host, "Minimum Web").ImageIndex)
                   End Using
               End Sub)
    End Sub


    <Fact>
    Public Sub SecondRepliesFolderGivesOtherResults()
        UI.Run(Sub()
                   Program.Forget()
                   Using dialogs As New Dialogs
                       ' A 15 x 12 in board whose outline layer is empty at first.
                       Dim strNoOutline As String = Replies("other", "outline-none")
                       Dim host As HostWindow = StartQuote(dialogs, strNoOutline)
                       Dim q As TeldeVan.Forms.EZPCBQuote = host.EZPCBQuote

                       StepTo(host, "Board Dimensions")
                       Assert.Equal("15.000 in", Rule(Of CMST_Board_Dimensions)(host).txtXMaximumMyBoard.Text)
                       ' The 15 x 12 in board gives 15 × 12 = 180.0 sq in.
                       Assert.Equal("180.0 sq in", Rule(Of CMST_Board_Dimensions)(host).txtXYMaximumMyBoard.Text)

                       ' No outline: one error, its marker at the origin, and no ignoring it.
                       NextRule(host)
                       Assert.Equal("Outline Is Unbroken Path", RuleShown(host))
                       Dim outline As CMST_Outline_Is_Unbroken_Path = Rule(Of CMST_Outline_Is_Unbroken_Path)(host)
                       Assert.Equal("Error", outline.DFMStatus)
                       Assert.Equal("1 Errors", q.lblErrors.Text)
                       ' An error with no outline cannot be ignored: Ignore Errors stays disabled.
                       Assert.False(q.btnIgnoreErrors.Enabled)
                       ' Exactly one request with this prefix asks the host to show the marker
                       ' file.
                       Assert.Equal(1, Sent(host, "ShowErrors, True, ErrorMarkers.txt"))
                       ' The marker is read from the second line of the marker file (index 1) and
                       ' sits at the origin.
                       Assert.Equal("1, Position, 0.000000, 0.000000", File.ReadAllLines(q.TempDirectory & "\ErrorMarkers.txt")(1))

                       ' The outline is drawn in the host and checked again.
                       host.RepliesDirectory = DataFolder("other")
                       ' A DFM review passes, with no error left from the page's check.
                       outline.RunningDFMReview = True
                       Assert.Equal({"OK", "0", "0"}, outline.RunDFMReview())
                       ' One on the outline removed again counts its error.
                       host.RepliesDirectory = strNoOutline
                       ' Switching back to the folder with no outline makes the review count one
                       ' error while the flag is still set.
                       Assert.Equal({"Error", "1", "0"}, outline.RunDFMReview())
                       host.RepliesDirectory = DataFolder("other")
                       outline.RunningDFMReview = False
                       ' The flag is cleared and the page rechecked, so the page's own status and
                       ' Next reflect the drawn outline.
                       outline.btnReCheck.PerformClick()
                       Assert.Equal("OK", outline.DFMStatus)
                       Assert.True(q.btnNext.Enabled)

                       ' Every layer lies well inside the larger outline.
                       NextRule(host)
                       Assert.Equal("Align Copper Layers", RuleShown(host))
                       Assert.Equal("OK", Rule(Of CMST_Align_Copper_Layers)(host).DFMStatus)

                       StepTo(host, "Only Drill Tools On Drill Layers")
                       Assert.Equal("OK", Rule(Of CMST_Only_Drill_Tools_On_Drill_Layers)(host).DFMStatus)
                       ' The error label must read zero here, after the pages between were stepped
                       ' through.
                       Assert.Equal("0 Errors", q.lblErrors.Text)

                       ' 7280 holes on 180 sq in.
                       StepTo(host, "Hole Density")
                       Dim density As CMST_Hole_Density = Rule(Of CMST_Hole_Density)(host)
                       ' 7280 holes on 180 sq in gives 7280 / 180 = 40.444…, shown as 40.44.
                       Assert.Equal("40.44 Holes / sq in", density.txtHD.Text)
                       Assert.Equal("Error", density.DFMStatus)
                       Assert.False(q.btnNext.Enabled)
                       ' Accepting the surcharge is what lets Next leave the Error page. The
                       ' report below records it as SurchargeAccepted = True.
                       density.btn10PercentSurchargeOK.PerformClick()

                       NextRule(host)
                       Assert.Equal("Hole Spacing", RuleShown(host))
                       Assert.Equal("True", Report(host, "Hole_Density/SurchargeAccepted"))
                       Assert.Equal("0 Errors", q.lblErrors.Text)

                       ' No drill voids; the error review, updated, shows none.
                       StepTo(host, "Drill Voids")
                       q.btnFloat.PerformClick()
                       Dim review As frmShowNextError = Application.OpenForms.OfType(Of frmShowNextError)().Single()
                       ' Show/Hide Details is pressed before the update.
                       review.tsbShowHideDetails.PerformClick()
                       review.tsbUpdateErrors.PerformClick()
                       ' With no voids found, the count box reads "No Errors or Warnings" and the
                       ' drill voids panel's layer number shows "N/A".
                       Assert.Equal({"No Errors or Warnings", "N/A"}, {review.tstbNumberOfErrors.Text, Program.Find(Of ShowNextError_DrillVoids)(review).Single().lblLayerNumber.Text})
                       review.Close()
                   End Using
               End Sub)
    End Sub

    ''' <summary>
    ''' The test rules of vendor "Test", chosen in SmartDFM.cfg (the Welcome screen offers four
    ''' vendors) and read offline from the installed rule sets. Each panel sends its request when its
    ''' button is pressed and lists the reply. The panels report no status, so Next stays disabled
    ''' on them and the test selects their tree nodes.
    ''' </summary>
    <Fact>
    Public Sub TestVendorRulesListTheHostsReplies()
        UI.Run(Sub()
                   Program.Forget()
                   ' The configuration is written into the data directory before anything starts,
                   ' so Start reads vendor Test, rule set Standard and offline work.
                   Directory.CreateDirectory(Program.DataDirectory)
                   File.WriteAllLines(Path.Combine(Program.DataDirectory, "SmartDFM.cfg"), {
                       "TeldeVan EZPCBQuote Configuration File", "EZPCBQuote Version = 1.0.0.0", "",
                       "Start, Application Settings",
                       "strTempDirectory = ", "strDFMBinFilesDirectory = ", "strDFMRulesDirectory = ",
                       "strMyQuoteFilesDirectory = ", "strMyBinFilesDirectory = ",
                       "strReportDirectory = " & Program.DataDirectory, "StopAfterXErrors = 5000",
                       "tsmiQuote_WorkOffline = Checked", "SelectedVendorName = Test", "SelectedDFMRuleSetName = Standard",
                       "End, Application Settings"})
                   Using dialogs As New Dialogs
                       Dim host As HostWindow = StartQuote(dialogs)
                       Dim q As TeldeVan.Forms.EZPCBQuote = host.EZPCBQuote

                       ' Under this configuration the first page StartQuote waits for is Get F10
                       ' Layer Names.
                       Assert.Equal("Get F10 Layer Names", RuleShown(host))
                       Dim names As TEST_Get_F10_Layer_Names = Rule(Of TEST_Get_F10_Layer_Names)(host)
                       names.btnGetF10LayerNames.PerformClick()
                       ' The last list item is the layer 12 line from the host's reply.
                       Assert.Equal("12, PlatedInternalRouts, RPI, Positive, Paint", names.lstGetF10LayerNames.Items.Cast(Of String)().Last())

                       q.btnNext.PerformClick()
                       Assert.Equal("Get Dimensions", RuleShown(host))
                       Dim dimensions As TEST_Get_Dimensions = Rule(Of TEST_Get_Dimensions)(host)
                       dimensions.btnGetDimensions.PerformClick()
                       ' Exactly one dimensions request with these arguments is sent by the
                       ' button.
                       Assert.Equal(1, Sent(host, "GetDimensions, All, All, Centerline, False"))
                       ' The first result line is the sample board's 4 x 3 in extent.
                       Assert.Equal("1, 0.0000, 0.0000, 4.0000, 3.0000", dimensions.lstDFMResults.Items(0))

                       ' The rule is reached by setting the tree's selected node directly instead
                       ' of pressing Next.
                       q.tvDFM.SelectedNode = Node(host, "Select Elements Delimited By")
                       Rule(Of TEST_Select_Elements_Delimited_By)(host).btnSelectElements.PerformClick()
                       Assert.Equal(1, Sent(host, "SelectElementsDelimitedBy, 1, False, Any, False, 2"))

                       q.tvDFM.SelectedNode = Node(host, "Traces To Polygon")
                       Dim traces As TEST_Traces_To_Polygon = Rule(Of TEST_Traces_To_Polygon)(host)
                       ' The layer number typed into the box is passed on in the request asserted
                       ' below.
                       traces.txtBoardOutlineLayerNumber.Text = "1"
                       traces.btnConvert.PerformClick()
                       Assert.Equal(1, Sent(host, "TracesToPolygon, 1"))

                       q.tvDFM.SelectedNode = Node(host, "Geometry Rules")
                       Dim geometry As TEST_Geometry_Rules = Rule(Of TEST_Geometry_Rules)(host)
                       geometry.btnPerformTest.PerformClick()
                       Assert.Equal(1, Sent(host, "MinimumTraceWidth, 0.008, 1"))
                       ' The sample reply gives three result lines, and markers are written to
                       ' TempMarkers.txt in the quote's temp folder.
                       Assert.Equal(3, geometry.lstDFMResults.Items.Count)
                       Assert.True(File.Exists(q.TempDirectory & "\TempMarkers.txt"))
                       ' Clear List hides the markers and gives the interface back.
                       geometry.btnClearList.PerformClick()
                       ' After Clear List the quote window must be enabled.
                       Assert.True(q.Enabled)
                   End Using
               End Sub)
    End Sub

    ''' <summary>The Select Specs page names a one-sided board without mask "1LayerCopperOnTopWithoutMask".</summary>
    <Fact>
    Public Sub OneLayerBoardWithoutMaskHasOnlyTopCopperToIdentify()
        UI.Run(Sub()
                   Program.Forget()
                   Using dialogs As New Dialogs
                       Dim host As HostWindow = StartQuote(dialogs)
                       ' The spec is chosen on the first page, before stepping, so Identify Layers
                       ' is built for a one-layer board.
                       Rule(Of PUCM_Select_Specs)(host).opt1LayerCopperOnTopWithoutMask.Checked = True

                       StepTo(host, "Identify Layers")
                       ' The chosen spec's name is the value Next writes to the Select_Specs
                       ' report node.
                       Assert.Equal("1LayerCopperOnTopWithoutMask", Report(host, "Select_Specs/SelectedSpec"))
                       ' The row captions are the texts of the labels on the page's bottom panel.
                       Dim rows As List(Of String) = Program.Find(Of Label)(Rule(Of LOST_Identify_Layers)(host).pnlBottom).Select(Function(lbl) lbl.Text).ToList()
                       Assert.Contains("Top Copper", rows)
                       Assert.DoesNotContain("Bottom Copper", rows)
                   End Using
               End Sub)
    End Sub

    ''' <summary>
    ''' On a one-sided board with copper on the bottom, the annular rings are checked on bottom copper
    ''' alone; a DFM review then counts its own findings.
    ''' </summary>
    <Fact>
    Public Sub OneLayerBoardOnBottomChecksRingsOnBottomCopper()
        UI.Run(Sub()
                   Program.Forget()
                   Using dialogs As New Dialogs
                       Dim host As HostWindow = StartQuote(dialogs)
                       Rule(Of PUCM_Select_Specs)(host).opt1LayerCopperOnBottomWithMask.Checked = True

                       StepTo(host, "Minimum Annular Ring")
                       ' Last picks the most recent drill region request, so earlier ones sent on
                       ' the way do not decide the assertion.
                       Assert.Equal("MinimumDrillRegions, 2, 0.008, 0.005, 9", host.Requests.Last(Function(r) r.StartsWith("MinimumDrillRegions")))
                       ' A DFM review that finds no drill regions passes, with no error left from the page's check.
                       Dim strNoRegions As String = Replies()
                       File.WriteAllText(Path.Combine(strNoRegions, "MinimumDrillRegions.txt"), "")
                       ' The empty reply stays in place for the review and is overwritten below
                       ' with two regions for Correct Now.
                       host.RepliesDirectory = strNoRegions
                       Dim ring As CMST_Minimum_Annular_Ring = Rule(Of CMST_Minimum_Annular_Ring)(host)
                       ring.RunningDFMReview = True
                       Assert.Equal({"OK", "0", "0"}, ring.RunDFMReview())
                       ring.RunningDFMReview = False
                       ' Under hole ranges Correct Now sizes each new pad by its own hole's ring: 0.004 in up to 0.030 in, else 0.008 in.
                       ring.MARandMDCHoleRanges = "MinimumAnnularRingOuter|0.000|0.030|0.004*MinimumAnnularRingOuter|0.030|0.100|0.008"
                       File.WriteAllLines(Path.Combine(strNoRegions, "MinimumDrillRegions.txt"), {"9, PD, T02, 0.0010, 0.0280, 2.0000, 1.0000, 2.0000, 1.0000, 2.0010, 1.0000",
                                                                                                "9, PD, T04, 0.0010, 0.0500, 3.0000, 1.0000, 3.0000, 1.0000, 3.0010, 1.0000"})
                       ' The re-check reads the two new regions, so Correct Now has findings to
                       ' pad.
                       ring.btnReCheck.PerformClick()
                       ring.btnCorrectNow.PerformClick()
                       ' The pads come out a hair above hole + 2 × ring: 0.028 + 0.008 = 0.036 in
                       ' for T02 and 0.050 + 0.016 = 0.066 in for T04, at each hole's position on
                       ' layer 9.
                       Assert.Equal({"Pad, True, 0.03604, X2.0000, Y1.0000, 9", "Pad, True, 0.06608, X3.0000, Y1.0000, 9"}, File.ReadAllLines(host.EZPCBQuote.TempDirectory & "\NewPads.txt"))
                   End Using
               End Sub)
    End Sub

    ''' <summary>The inner rows are chosen from their combos; the rows Auto Load filled keep their layers.</summary>
    <Fact>
    Public Sub InnerLayersChosenFromTheirCombos()
        UI.Run(Sub()
                   Program.Forget()
                   Using dialogs As New Dialogs
                       Dim host As HostWindow = StartQuote(dialogs)
                       StepTo(host, "Identify Layers")
                       Dim identify As LOST_Identify_Layers = Rule(Of LOST_Identify_Layers)(host)
                       identify.btnAutoLoadByLayerType.PerformClick()
                       Dim combos As List(Of ComboBox) = Program.Find(Of ComboBox)(identify.pnlBottom).ToList()
                       ' The texts after Auto Load are kept, so the comparison below can prove
                       ' that only rows 2 and 3 changed.
                       Dim chosen As List(Of String) = combos.Select(Function(c) c.Text).ToList()
                       For Each strRow As String In {"2", "3"}
                           Dim cbo As ComboBox = combos.Single(Function(c) c.Name = "cbo" & strRow)
                           ' The item chosen for a row is the first whose text contains ", "
                           ' followed by the row and " (". Row 2, for example, takes the first
                           ' item containing ", 2 (".
                           cbo.SelectedItem = cbo.Items.Cast(Of Object).First(Function(o) o.ToString().Contains(", " & strRow & " ("))
                           ' The expected list records each combo's new text at the same index as
                           ' in combos.
                           chosen(combos.IndexOf(cbo)) = cbo.Text
                       Next
                       ' Every other combo must still show what Auto Load put there.
                       Assert.Equal(chosen, combos.Select(Function(c) c.Text).ToList())
                       ' Choosing from the combos alone checks every row, and each failing box is
                       ' named by its Name.
                       Assert.All(Program.Find(Of CheckBox)(identify.pnlBottom), Sub(chk) Assert.True(chk.Checked, chk.Name))
                       Assert.Equal("OK", identify.DFMStatus)
                       Assert.True(host.EZPCBQuote.btnNext.Enabled)
                   End Using
               End Sub)
    End Sub

End Class
