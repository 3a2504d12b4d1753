''' <summary>
''' Reviewing the errors one by one, the DFM review, the DFM Analyzer and Layer Review.
''' The DFM review runs on the host stand-in's sample replies. The replies in data/review are a
''' 4-layer board whose inner layers are the last two, with findings for the analyzer; a test lays
''' the files of one of its subfolders over them for the rule it looks at.
''' </summary>
Public Class ReviewTests

    Private Shared ReadOnly ReviewReplies As String = Path.Combine(Application.StartupPath, "data", "review")

    ''' <summary>A fresh copy of the review replies with the files of the given subfolders over them.</summary>
    Friend Shared Function Replies(ParamArray astrOverlays As String()) As String
        Dim strDirectory As String = Path.Combine(Path.GetTempPath(), "review-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(strDirectory)
        For Each strFolder As String In {ReviewReplies}.Concat(astrOverlays.Select(Function(s) Path.Combine(ReviewReplies, s)))
            For Each strFile As String In Directory.GetFiles(strFolder)
                File.Copy(strFile, Path.Combine(strDirectory, Path.GetFileName(strFile)), True)
            Next
        Next
        Return strDirectory
    End Function

    ''' <summary>
    ''' Starts a quote from the Welcome screen and presses Next up to Board Dimensions, the way a
    ''' user does: Identify Layers is filled by Auto Load and the inner layers are picked by hand.
    ''' </summary>
    Friend Shared Function StartToBoardDimensions(ByVal strReplies As String, ByVal blnAnalyzeMyDesign As Boolean) As HostWindow
        Dim host As HostWindow = Program.Start("", strReplies)
        Dim quote As EZPCBQuote = host.EZPCBQuote
        Program.Find(Of Welcome)(host).Single().optAnalyzeMyDesign.Checked = blnAnalyzeMyDesign
        quote.btnStart.PerformClick()
        For Each strRule As String In {"General PCB Info", "Identify Layers", "Set Layer Polarity", "Board Dimensions"}
            If quote.lblDFMTitle.Text = "Identify Layers" Then
                Dim identify As LOST_Identify_Layers = Program.Find(Of LOST_Identify_Layers)(host).Single()
                identify.btnAutoLoadByLayerType.PerformClick()
                For Each cbo As ComboBox In identify.pnlBottom.Controls.OfType(Of ComboBox)().Where(Function(c) c.SelectedIndex = -1).ToList()
                    cbo.SelectedItem = cbo.Items.Cast(Of Object).First(Function(o) o.ToString().StartsWith("L") AndAlso o.ToString().Contains(", " & cbo.Name.Substring(3) & " ("))
                Next
            End If
            Assert.True(quote.btnNext.Enabled, quote.lblDFMTitle.Text & " did not let the quote go on")
            quote.btnNext.PerformClick()
            UI.Pump(100)
        Next
        Return host
    End Function

    ''' <summary>
    ''' The program's modal dialogs run their own message loop: the action given for a dialog's
    ''' type runs once inside that loop and the dialog is cancelled if the action left it open;
    ''' other dialogs get the default answers.
    ''' </summary>
    Friend Class DialogDriver
        Public Failure As Exception
        Private ReadOnly m_Actions As New Dictionary(Of Type, Action(Of Form))
        Private ReadOnly m_Started As New HashSet(Of Form)

        Public Sub New(ByVal dialogs As Dialogs)
            dialogs.Answer = AddressOf Answer
        End Sub

        Public Sub [On](Of T As Form)(ByVal action As Action(Of T))
            m_Actions(GetType(T)) = Sub(frm) action(DirectCast(frm, T))
        End Sub

        ''' <summary>Notes the dialog's type when it shows, and closes it.</summary>
        Public Sub Reach(Of T As Form)(ByVal reached As List(Of String))
            [On](Of T)(Sub(frm)
                           reached.Add(GetType(T).Name)
                           frm.DialogResult = DialogResult.Cancel
                       End Sub)
        End Sub

        Private Function Answer(ByVal frm As Form, ByVal strText As String) As DialogResult?
            If Not m_Actions.ContainsKey(frm.GetType()) Then Return Dialogs.DefaultAnswer(frm)
            If m_Started.Add(frm) Then
                frm.BeginInvoke(New MethodInvoker(Sub()
                                                      Try
                                                          m_Actions(frm.GetType())(frm)
                                                      Catch ex As Exception
                                                          If Failure Is Nothing Then Failure = ex
                                                      End Try
                                                      If frm.Visible Then frm.DialogResult = DialogResult.Cancel
                                                  End Sub))
            End If
            Return Nothing
        End Function
    End Class

    ''' <summary>Presses and releases the left mouse button on a control at a point, as a user's click.</summary>
    Private Shared Sub MouseClick(ByVal ctl As Control, ByVal pt As Drawing.Point)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, pt.X, pt.Y, 0)
        For Each strMethod As String In {"OnMouseDown", "OnMouseUp"}
            GetType(Control).GetMethod(strMethod, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, New Object() {e})
        Next
    End Sub

    ''' <summary>Starts the analysis and runs the named rule from the analyzer's results tree.</summary>
    Friend Shared Sub RunRuleFromAnalyzer(ByVal analyzer As AnalyzeMyDesign, ByVal strRule As String)
        analyzer.btnStart.PerformClick()
        Dim node As TreeNode = analyzer.tvDFM.Nodes(strRule)
        node.EnsureVisible()
        MouseClick(analyzer.tvDFM, New Drawing.Point(node.Bounds.X + 4, node.Bounds.Y + node.Bounds.Height \ 2))
        analyzer.btnRunSelectedDFMRule.PerformClick()
    End Sub

    ''' <summary>Float opens the error review on the rule's own panel and steps through its markers.</summary>
    <Fact>
    Public Sub ShowNextErrorStepsThroughTheMarkersOnTheRulesPanel()
        UI.Run(Sub()
                   Program.Forget()
                   Using dialogs As New Dialogs
                       Dim strReplies As String = Replies("outline")
                       Dim host As HostWindow = StartToBoardDimensions(strReplies, False)
                       Dim quote As EZPCBQuote = host.EZPCBQuote
                       quote.btnNext.PerformClick()
                       Assert.Equal("Outline Is Unbroken Path", quote.lblDFMTitle.Text)
                       Assert.Equal("2 Errors", quote.lblErrors.Text)

                       host.Requests.Clear()
                       quote.btnFloat.PerformClick()
                       Dim review As frmShowNextError = Application.OpenForms.OfType(Of frmShowNextError)().Single()
                       Dim panel As ShowNextError_OutlineIsUnbrokenPath = Program.Find(Of ShowNextError_OutlineIsUnbrokenPath)(review).Single()
                       Assert.Equal("1 of 2 Errors", review.tstbNumberOfErrors.Text)
                       Assert.Equal({"Other Data On Outline", "Pad", "0.5000", "0.2500", "1 of 2"},
                                    {panel.lblFinding.Text, panel.lblElementType.Text, panel.lblXCoordinate.Text, panel.lblYCoordinate.Text, panel.lblRemainingErrors.Text})
                       Assert.Equal("Pad (X = 0.5000, Y = 0.2500) found on outline layer.", review.lblDFM_Message.Text.Trim())
                       Assert.Equal({"MinimizeEZPCBQuote", "SetLayerVisibility, Only, 1", "ShowNextError, 1, Position, 0.5000, 0.2500, Pad (X = 0.5000, Y = 0.2500) found on outline layer."}, host.Requests)

                       review.tsbShowNext.PerformClick()
                       Assert.Equal("2 of 2 Errors", review.tstbNumberOfErrors.Text)
                       Assert.Equal("Trace", panel.lblElementType.Text)
                       Assert.StartsWith("ShowNextError, 1, Arrow, 1.0000, 0.0000, 2.0000, 0.0000, Trace", host.Requests.Last())
                       review.tsbShowNext.PerformClick()
                       Assert.Equal("1 of 2 Errors", review.tstbNumberOfErrors.Text)

                       ' The user mends the outline in the viewer and asks for the errors again.
                       File.Copy(Path.Combine(ReviewReplies, "OutlineIsUnbrokenPath.txt"), Path.Combine(strReplies, "OutlineIsUnbrokenPath.txt"), True)
                       review.tsbUpdateErrors.PerformClick()
                       Assert.Equal("No Errors or Warnings", review.tstbNumberOfErrors.Text)
                       Assert.Equal("No Errors", panel.lblRemainingErrors.Text)
                       Assert.Equal("0 Errors", quote.lblErrors.Text)
                       review.Close()
                       Assert.Equal("RestoreEZPCBQuote", host.Requests.Last())
                       Assert.Empty(dialogs.Seen)
                   End Using
               End Sub)
    End Sub

    ''' <summary>
    ''' Showing warnings only writes the marker file the host reads, as "layer, Arrow, X1, Y1, X2,
    ''' Y2" lines in the Temp folder, and steps through the warnings alone, back to the first after
    ''' the last.
    ''' </summary>
    <Fact>
    Public Sub ShowNextErrorShowsWarningsOnly()
        UI.Run(Sub()
                   Program.Forget()
                   Using dialogs As New Dialogs
                       Dim driver As New DialogDriver(dialogs)
                       driver.On(Of AnalyzeMyDesign)(Sub(analyzer) RunRuleFromAnalyzer(analyzer, "Minimum Character Thickness"))
                       Dim host As HostWindow = StartToBoardDimensions(Replies(), True)
                       Assert.Null(driver.Failure)
                       Dim quote As EZPCBQuote = host.EZPCBQuote
                       Assert.Equal("Minimum Character Thickness", quote.lblDFMTitle.Text)

                       quote.btnFloat.PerformClick()
                       Dim review As frmShowNextError = Application.OpenForms.OfType(Of frmShowNextError)().Single()
                       Dim panel As ShowNextError_MinimumCharacterThickness = Program.Find(Of ShowNextError_MinimumCharacterThickness)(review).Single()
                       Assert.Equal("1 of 2 Errors", review.tstbNumberOfErrors.Text)
                       review.tsbShowHideDetails.PerformClick()
                       UI.Pump()
                       Dim strMarkerFile As String = Path.Combine(Program.LocalDirectory, "Temp", "ErrorMarkers.txt")
                       File.Delete(strMarkerFile)
                       host.Requests.Clear()
                       panel.chkShowErrors.CheckState = CheckState.Unchecked
                       Assert.Equal({"3 Error Markers", "7, Arrow, 2.0000, 1.0000, 2.0055, 1.0000"},
                                    File.ReadAllLines(strMarkerFile).Select(Function(s) If(s.Contains(" created"), s.Remove(s.IndexOf(" created")), s)))
                       Assert.Equal("ShowErrors, True, ErrorMarkers.txt", host.Requests.Single())

                       Dim steps As New List(Of String)
                       For intStep As Integer = 1 To 2
                           review.tsbShowNext.PerformClick()
                           steps.Add(review.tstbNumberOfErrors.Text)
                       Next
                       Assert.Equal({"1 of 1 Warnings", "1 of 1 Warnings"}, steps)
                       Assert.Equal("0.005500 in", panel.lblMS.Text)

                       ' The silkscreen mended in the viewer: the updated review shows no finding.
                       host.RepliesDirectory = Replies()
                       File.WriteAllText(Path.Combine(host.RepliesDirectory, "MinimumTraceWidth.txt"), "")
                       review.tsbUpdateErrors.PerformClick()
                       Assert.Equal({"No Errors or Warnings", "TBD"}, {review.tstbNumberOfErrors.Text, panel.lblLayerName.Text})
                       Assert.Empty(dialogs.Seen)
                   End Using
               End Sub)
    End Sub

    ''' <summary>
    ''' On Hole Spacing, showing errors only writes the marker file with the errors alone and asks
    ''' the host to show it.
    ''' </summary>
    <Fact>
    Public Sub ShowNextErrorShowsHoleSpacingErrorsOnly()
        UI.Run(Sub()
                   Program.Forget()
                   Using dialogs As New Dialogs
                       Dim driver As New DialogDriver(dialogs)
                       driver.On(Of AnalyzeMyDesign)(Sub(analyzer) RunRuleFromAnalyzer(analyzer, "Hole Spacing"))
                       Dim host As HostWindow = StartToBoardDimensions(Replies(), True)
                       Assert.Null(driver.Failure)
                       Dim quote As EZPCBQuote = host.EZPCBQuote
                       Assert.Equal({"Hole Spacing", "2 Errors", "3 Warnings"}, {quote.lblDFMTitle.Text, quote.lblErrors.Text, quote.lblWarnings.Text})

                       quote.btnFloat.PerformClick()
                       Dim review As frmShowNextError = Application.OpenForms.OfType(Of frmShowNextError)().Single()
                       Dim panel As ShowNextError_HoleSpacing = Program.Find(Of ShowNextError_HoleSpacing)(review).Single()
                       review.tsbShowHideDetails.PerformClick()
                       UI.Pump()
                       Dim strMarkerFile As String = Path.Combine(Program.LocalDirectory, "Temp", "ErrorMarkers.txt")
                       File.Delete(strMarkerFile)
                       host.Requests.Clear()
                       panel.chkShowWarnings.CheckState = CheckState.Unchecked
                       Assert.Equal({"5 Error Markers", "2, Arrow, 1.000 in, 1.000 in, 1.033 in, 1.000 in", "2, Arrow, 2.000 in, 1.000 in, 2.036 in, 1.000 in"},
                                    File.ReadAllLines(strMarkerFile).Select(Function(s) If(s.Contains(" created"), s.Remove(s.IndexOf(" created")), s)))
                       Assert.Equal("ShowErrors, True, \ErrorMarkers.txt", host.Requests.Single())
                       Assert.Empty(dialogs.Seen)
                   End Using
               End Sub)
    End Sub

    ''' <summary>
    ''' On the sample board, Next from the last rule runs the DFM review of every checked rule;
    ''' its page marks each rule, the form report keeps status and counts, and Review DFM Results
    ''' shows the outcome and its report, and reruns the first rule in error; the review that
    ''' follows writes its own counts.
    ''' </summary>
    <Fact>
    Public Sub RunDFMReviewChecksEveryRuleAndReviewDFMResultsShowsTheOutcome()
        UI.Run(Sub()
                   Program.Forget()
                   Using dialogs As New Dialogs
                       Dim reviewed As New Dictionary(Of String, Integer)
                       Dim astrSummary As String() = Nothing
                       ' Elements outside the outline are kept: the stand-in host hands them back on
                       ' every check. The review's own page is read while its message shows.
                       dialogs.Answer = Function(frm, strText)
                                            If strText.Contains("delete the offending elements") Then Return DialogResult.No
                                            If strText.StartsWith("DFM Review Completed") Then
                                                For Each tn As TreeNode In Program.Find(Of CMST_Run_DFM_Review)(Application.OpenForms.OfType(Of HostWindow)().Single()).Single().tvDFMRulesToVerify.Nodes
                                                    reviewed(tn.Name) = tn.ImageIndex
                                                Next
                                            End If
                                            If TypeOf frm Is DFMSummary Then
                                                With DirectCast(frm, DFMSummary).ucDFMResults
                                                    astrSummary = {.tvDFM.Nodes.Count.ToString, .lblTotalErrorCount.Text, .lblTotalWarningCount.Text}
                                                End With
                                            End If
                                            Return Dialogs.DefaultAnswer(frm)
                                        End Function
                       Dim host As HostWindow = Program.Start()
                       Dim quote As EZPCBQuote = host.EZPCBQuote
                       quote.btnStart.PerformClick()
                       For intStep As Integer = 1 To 40
                           If quote.lblDFMTitle.Text = "Review DFM Results" Then Exit For
                           If Not quote.btnNext.Enabled Then
                               Select Case quote.lblDFMTitle.Text
                                   Case "Identify Layers"
                                       ' Auto Load, then Set from the layer shown in the viewer for the inner layers.
                                       Dim identify As LOST_Identify_Layers = Program.Find(Of LOST_Identify_Layers)(host).Single()
                                       identify.btnAutoLoadByLayerType.PerformClick()
                                       identify.optVisibleInVMEZ.PerformClick()
                                       For Each chk As CheckBox In identify.pnlBottom.Controls.OfType(Of CheckBox)().Where(Function(c) Not c.Checked).ToList()
                                           DirectCast(identify.pnlBottom.Controls("btnSet" & chk.Name.Substring(3)), Button).PerformClick()
                                       Next
                                   Case "Format Rout Data"
                                       Program.Find(Of CMST_Format_Rout_Data)(host).Single().btnAcceptResults.PerformClick()
                                   Case Else
                                       quote.btnIgnoreErrors.PerformClick()
                               End Select
                           End If
                           Assert.True(quote.btnNext.Enabled, quote.lblDFMTitle.Text & " did not let the quote go on")
                           quote.btnNext.PerformClick()
                       Next
                       Assert.True(dialogs.SeenText("One or more errors were encountered during the DFM Review process."))
                       ' 0 OK, 2 Warning, 3 Error, as each rule's own check found it.
                       Assert.Equal(24, reviewed.Count)
                       Assert.Equal({0, 3, 2}, {reviewed("Board Dimensions"), reviewed("Minimum Trace Width"), reviewed("Minimum Character Thickness")})

                       Dim report As Xml.XmlDocument = Program.FormReport(host)
                       Dim traceWidth As Xml.XmlNode = report.SelectSingleNode("/PCBData/DFMRules/Run_DFM_Review/DFM_Rule[Name='Minimum_Trace_Width']")
                       Assert.Equal({"Error", "2", "0"}, {"Status", "ErrorQty", "WarningQty"}.Select(Function(s) traceWidth(s).InnerText))
                       Dim strAnnularRing As String = "/PCBData/DFMRules/Run_DFM_Review/DFM_Rule[Name='Minimum_Annular_Ring']"
                       Assert.Equal("Error", report.SelectSingleNode(strAnnularRing)("Status").InnerText)

                       Dim results As CMST_Review_DFM_Results = Program.Find(Of CMST_Review_DFM_Results)(host).Single()
                       Assert.Equal("The DFM Review Found Errors", results.lblReviewDFMResults_Details.Text)
                       ' Review DFM Report lists the 24 rules and a blank node, with the counts of the rules
                       ' in error and in warning.
                       results.btnReviewDFMReport.PerformClick()
                       Assert.Equal({"25", "15", "6"}, astrSummary)

                       ' The board is mended in the viewer and reviewed again from the first rule in error.
                       host.RepliesDirectory = Path.Combine(Application.StartupPath, "data", "rules", "other")
                       results.btnRerunDFMCheck.PerformClick()
                       Assert.Equal(report.SelectSingleNode("/PCBData/DFMRules/Run_DFM_Review/DFM_Rule[Status='Error']/Name").InnerText.Replace("_", " "), quote.lblDFMTitle.Text)
                       quote.btnNext.PerformClick()
                       traceWidth = Program.FormReport(host).SelectSingleNode("/PCBData/DFMRules/Run_DFM_Review/DFM_Rule[Name='Minimum_Trace_Width']")
                       Assert.Equal({"OK", "0", "0"}, {"Status", "ErrorQty", "WarningQty"}.Select(Function(s) traceWidth(s).InnerText))
                       ' The second board's only drill region is not a pad: the review lists Minimum Annular Ring OK.
                       Assert.Equal({"OK", "0", "0"}, {"Status", "ErrorQty", "WarningQty"}.Select(Function(s) Program.FormReport(host).SelectSingleNode(strAnnularRing)(s).InnerText))
                   End Using
               End Sub)
    End Sub

    ''' <summary>
    ''' The analyzer checks the design against the rule set, marks every rule in its tree and
    ''' writes the statuses to the form report;
    ''' Run Selected Rule opens that rule's page, where Ignore Errors lets the quote go on; Generate
    ''' Reports, Send, Get a Quote and Start New Job each reach their dialog or step.
    ''' </summary>
    <Fact>
    Public Sub DFMAnalyzerChecksTheDesignAndItsButtonsReachTheirTargets()
        UI.Run(Sub()
                   Program.Forget()
                   Using dialogs As New Dialogs
                       Dim driver As New DialogDriver(dialogs)
                       Dim reached As New List(Of String)
                       Dim images As New List(Of Integer)
                       Dim intRun As Integer = 0
                       driver.On(Of AnalyzeMyDesign)(Sub(analyzer)
                                                         intRun += 1
                                                         Select Case intRun
                                                             Case 1
                                                                 Assert.Equal({"Standard", "N/A"}, {analyzer.lblRuleSetName0.Text, analyzer.lblRuleSetName1.Text})
                                                                 analyzer.btnStart.PerformClick()
                                                                 images.AddRange(analyzer.tvDFM.Nodes.Cast(Of TreeNode).Select(Function(n) n.ImageIndex))
                                                                 reached.Add(analyzer.lblErrorCount.Text & " errors")
                                                                 analyzer.btnGenerateReports.PerformClick()
                                                                 RunRuleFromAnalyzer(analyzer, "Hole Spacing")
                                                             Case 2
                                                                 analyzer.btnStart.PerformClick()
                                                                 reached.Add(analyzer.lblErrorCount.Text & " errors")
                                                                 analyzer.btnSendToTeldeVan.PerformClick()
                                                                 analyzer.btnGetAQuote.PerformClick()
                                                             Case 3
                                                                 analyzer.btnStartNewJob.PerformClick()
                                                         End Select
                                                     End Sub)
                       driver.Reach(Of GenerateReports)(reached)
                       driver.Reach(Of SendMyFileToTeldeVan)(reached)
                       driver.Reach(Of DFMReviewCompleted)(reached)
                       Dim host As HostWindow = StartToBoardDimensions(Replies(), True)
                       Assert.Null(driver.Failure)
                       Dim quote As EZPCBQuote = host.EZPCBQuote
                       ' Convert Rout To Drill, which the analyzer measures nothing for, passes.
                       Assert.Equal(24, images.Count)
                       Assert.Equal(0, images(7))
                       Assert.Equal(3, images(12))
                       Assert.DoesNotContain(1, images)
                       Assert.Equal("Error", Program.FormReport(host).SelectSingleNode("/PCBData/AnalyzeMyDesign/DFMResults/DFMRuleSet[Name='Standard']/DFMRule[Name='Hole Spacing']/Status").InnerText)
                       Assert.Equal({"Hole Spacing", "2 Errors", "3 Warnings"}, {quote.lblDFMTitle.Text, quote.lblErrors.Text, quote.lblWarnings.Text})
                       Assert.False(quote.btnNext.Enabled)
                       quote.btnIgnoreErrors.PerformClick()
                       Assert.True(quote.btnNext.Enabled)

                       ' The design is mended in the viewer and analysed again (F8).
                       host.RepliesDirectory = Replies("clean")
                       Assert.Equal(Keys.F8, quote.tsmiTools_RunDFMAnalyzer.ShortcutKeys)
                       quote.tsmiTools_RunDFMAnalyzer.PerformClick()
                       quote.tsmiTools_RunDFMAnalyzer.PerformClick()
                       Assert.Null(driver.Failure)
                       Assert.Equal({"4 errors", "GenerateReports", "0 errors", "SendMyFileToTeldeVan", "DFMReviewCompleted"}, reached)
                       Assert.True(Program.Find(Of Welcome)(host).Single().Visible)
                   End Using
               End Sub)
    End Sub

    ''' <summary>The layer review shows the layers one after another and moves the viewer's cursor.</summary>
    <Fact>
    Public Sub LayerReviewStepsTheLayersThroughTheHost()
        UI.Run(Sub()
                   Program.Forget()
                   Using dialogs As New Dialogs
                       Dim driver As New DialogDriver(dialogs)
                       Dim host As HostWindow = StartToBoardDimensions(Replies(), False)
                       Dim quote As EZPCBQuote = host.EZPCBQuote
                       Dim shown As New List(Of String)
                       driver.On(Of LayerReview)(Sub(review)
                                                     review.btnReviewSpeed_Faster.PerformClick()
                                                     review.btnReviewSpeed_Faster.PerformClick()
                                                     UI.WaitFor(Function() host.Requests.Where(Function(r) r.StartsWith("SetLayerVisibility")).Count() >= 3, 5000)
                                                     MouseClick(review.lblMoveCursor_Right, Drawing.Point.Empty)
                                                     review.DialogResult = DialogResult.OK
                                                 End Sub)
                       host.Requests.Clear()
                       Assert.Equal(Keys.F10, quote.tsmiTools_LayerReview.ShortcutKeys)
                       quote.tsmiTools_LayerReview.PerformClick()
                       Assert.Null(driver.Failure)
                       ' The outline is shown with each layer in turn: top silk screen, top solder mask,
                       ' top copper.
                       Assert.Equal({", 1, 4", ", 1, 5", ", 1, 6"},
                                    host.Requests.Where(Function(r) r.StartsWith("SetLayerVisibility, Only")).Take(3).Select(Function(r) r.Substring(r.Length - 6)))
                       Assert.Equal({"GetScreen", "MoveCursor, True,2.2, 1.5"}, host.Requests.SkipWhile(Function(r) r <> "GetScreen").Take(2))
                       Assert.Equal({"MinimizeEZPCBQuote", "RestoreEZPCBQuote"}, host.Requests.Where(Function(r) r.EndsWith("EZPCBQuote")))
                       Assert.Empty(dialogs.Seen)
                   End Using
               End Sub)
    End Sub

End Class
