''' <summary>
''' The vendor pages of a rule set's tree — Select Specs and General PCB Info, Request Quote,
''' Review Results, TouchPad's Review Pick And Place.
''' </summary>
Public Class VendorPageTests

    ''' <summary>
    ''' Starts the program with the vendor saved in SmartDFM.cfg, working offline so that every
    ''' vendor folder of the default rule sets is listed, and presses Start. Another rule set name
    ''' is the vendor's Standard rule set loaded under that name, as Load DFM Rule Set keeps it.
    ''' </summary>
    Private Shared Function StartQuote(ByVal strVendor As String, Optional ByVal strRuleSet As String = "Standard") As HostWindow
        Program.Forget()
        Directory.CreateDirectory(Program.DataDirectory)
        File.WriteAllLines(Path.Combine(Program.DataDirectory, "SmartDFM.cfg"), {
            "TeldeVan EZPCBQuote Configuration File", "EZPCBQuote Version = 1.0.0.0", "Start, Application Settings",
            "tsmiQuote_WorkOffline = Checked", "optAutoOrManual = Manual", "StopAfterXErrors = 5000",
            "SelectedVendorName = " & strVendor, "SelectedDFMRuleSetName = " & strRuleSet, "End, Application Settings"})
        If strRuleSet <> "Standard" Then
            Dim strOffline As String = Path.Combine(Program.LocalDirectory, "Offline DFM Rule Sets", strVendor)
            Directory.CreateDirectory(strOffline)
            File.Copy(Path.Combine(Application.StartupPath, "Default DFM Rule Sets", strVendor, "Standard.xmz"), Path.Combine(strOffline, strRuleSet & ".xmz"))
        End If
        Dim host As HostWindow = Program.Start()
        host.EZPCBQuote.btnStart.PerformClick()
        UI.Pump()
        Return host
    End Function

    ''' <summary>Selects a rule in the tree, as the program does when it moves to a rule.</summary>
    Private Shared Sub SelectRule(ByVal host As HostWindow, ByVal strRule As String)
        host.EZPCBQuote.tvDFM.SelectedNode = host.EZPCBQuote.tvDFM.Nodes.Find(strRule, True).Single()
        UI.Pump()
    End Sub

    ''' <summary>The rule page shown in the plug-in.</summary>
    Private Shared Function Shown(ByVal host As HostWindow) As DFMUserControl
        Return host.EZPCBQuote.pnlDFMDetailsBottom.Controls.OfType(Of DFMUserControl)().Single()
    End Function

    Private Shared Function Child(Of T As Control)(ByVal page As Control, ByVal strName As String) As T
        Return DirectCast(page.Controls.Find(strName, True).Single(), T)
    End Function

    Private Shared Function ReportValue(ByVal page As DFMUserControl, ByVal strPath As String) As String
        Return page.GetXMLDocument(page.XMZFormName).SelectSingleNode("/PCBData/DFMRules/" & strPath).InnerText
    End Function

    <Fact>
    Public Sub SelectSpecsAndGeneralPcbInfoSaveToTheFormReportAndReload()
        UI.Run(Sub()
                   Using dialogs As New Dialogs
                       Dim host As HostWindow = StartQuote("RalneRio")
                       Dim specs As PUCM_Select_Specs = DirectCast(Shown(host), PUCM_Select_Specs)
                       specs.opt1LayerCopperOnTopWithoutMask.Checked = True
                       specs.chkNonPlatedThroughHoles.Checked = True
                       host.EZPCBQuote.btnNext.PerformClick()
                       UI.Pump()

                       ' The page reads the spec saved by Select Specs: one layer, copper and mask on top only.
                       Dim info As PUCM_General_PCB_Info = DirectCast(Shown(host), PUCM_General_PCB_Info)
                       Assert.Equal("1", info.lblNumberOfBoardLayers.Text)
                       Assert.Equal("None", info.cboSolderMaskBottom.Text)
                       Assert.NotEqual("None", info.cboSolderMaskTop.Text)
                       info.cboSelectSurfaceFinish.SelectedItem = "ENIG"

                       host.EZPCBQuote.btnBack.PerformClick()
                       UI.Pump()
                       Assert.Same(specs, Shown(host))
                       Assert.True(specs.opt1LayerCopperOnTopWithoutMask.Checked)
                       Assert.True(specs.chkNonPlatedThroughHoles.Checked)
                       Assert.Equal("1LayerCopperOnTopWithoutMask", ReportValue(specs, "Select_Specs/SelectedSpec"))
                       Assert.Equal("True", ReportValue(specs, "Select_Specs/ContainsNonPlatedThroughHoles"))
                       Assert.Equal("ENIG", ReportValue(specs, "General_PCB_Info/SurfaceFinish"))
                       Assert.Equal("None", ReportValue(specs, "General_PCB_Info/SolderMaskBottom"))

                       ' Loading the page again resets its lists and then applies the saved values.
                       host.EZPCBQuote.btnNext.PerformClick()
                       UI.Pump()
                       Assert.Same(info, Shown(host))
                       Assert.Equal("ENIG", info.cboSelectSurfaceFinish.Text)
                       Assert.Equal("None", info.cboSolderMaskBottom.Text)

                       ' A with-mask board type clears the without-mask group, so it is the spec saved.
                       host.EZPCBQuote.btnBack.PerformClick()
                       UI.Pump()
                       specs.opt1LayerCopperOnBottomWithMask.Checked = True
                       Assert.False(specs.opt1LayerCopperOnTopWithoutMask.Checked)
                       host.EZPCBQuote.btnNext.PerformClick()
                       UI.Pump()
                       Assert.Same(info, Shown(host))
                       Assert.Equal("1LayerCopperOnBottomWithMask", ReportValue(info, "Select_Specs/SelectedSpec"))
                       Assert.Empty(dialogs.Seen)
                       host.Close()

                       ' An Advanced rule set adds the layer-count combo; a count picked there clears a without-mask board type.
                       host = StartQuote("RalneRio", "Advanced")
                       specs = DirectCast(Shown(host), PUCM_Select_Specs)
                       specs.opt2LayerWithoutMask.Checked = True
                       specs.cboAdvancedLayerCount.SelectedItem = "12"
                       host.EZPCBQuote.btnNext.PerformClick()
                       UI.Pump()
                       Assert.Equal("12 Layer", ReportValue(Shown(host), "Select_Specs/SelectedSpec"))
                       Assert.Empty(dialogs.Seen)

                       ' TeldeVan LLC's top silk screen defaults to its first colour, not to None.
                       host.Close()
                       host = StartQuote("TeldeVan LLC")
                       host.EZPCBQuote.btnNext.PerformClick()
                       UI.Pump()
                       Assert.Equal("White", DirectCast(Shown(host), PLCM_General_PCB_Info).cboSilkScreenColorTop.Text)

                       ' Extended rules: 2,0 mm is offered only with 70 µm, and both come back on reload.
                       host.Close()
                       host = StartQuote("BralaRel GmbH", "Extended")
                       DirectCast(Shown(host), LOCM_Select_Specs).opt2LayerWithMask.Checked = True
                       host.EZPCBQuote.btnNext.PerformClick()
                       UI.Pump()
                       Dim locm As LOCM_General_PCB_Info = DirectCast(Shown(host), LOCM_General_PCB_Info)
                       locm.cboSelectCopperWeight.SelectedItem = "70 µm"
                       locm.cboSelectBoardThickness.SelectedItem = "2,0 mm"
                       host.EZPCBQuote.btnBack.PerformClick()
                       UI.Pump()
                       host.EZPCBQuote.btnNext.PerformClick()
                       UI.Pump()
                       Assert.Equal("70 µm", locm.cboSelectCopperWeight.Text)
                       Assert.Equal("2,0 mm", locm.cboSelectBoardThickness.Text)

                       ' A BralaRel rule set keeps the lists as the rule set gives them, with a choice in each.
                       host.Close()
                       host = StartQuote("BralaRel GmbH", "BralaRel")
                       host.EZPCBQuote.btnNext.PerformClick()
                       UI.Pump()
                       Assert.IsType(Of LOCM_General_PCB_Info)(Shown(host))
                       host.EZPCBQuote.btnBack.PerformClick()
                       UI.Pump()
                       Assert.Equal("0.062 in", ReportValue(Shown(host), "General_PCB_Info/BoardThickness"))

                       ' A rule set name that a page has no case for still gives each box a choice.
                       For Each strVendor As String In {"RB Design", "EZPCBQuote MFG Default Users", "Albevan Circuits", "Advanced Circuits",
                                                        "Teldavel", "NorteNor", "Renrarex GmbH", "BralaRel GmbH", "Teldavel MFG", "Lorvedex AG",
                                                        "TeldeVan LLC", "JaldaTor", "RalneRio", "Reliable Circuits", "Quavevik Manufacturing",
                                                        "TouchPad", "Sample Boards Company", "Example Boards Ltd"}
                           host.Close()
                           host = StartQuote(strVendor, "QuickTurn")
                           SelectRule(host, "General PCB Info")
                           Assert.False(dialogs.SeenText("Object reference"), strVendor & vbLf & String.Join(vbLf, dialogs.Seen))
                       Next
                   End Using
               End Sub)
    End Sub

    ''' <summary>
    ''' Each Request Quote page is its own code (user-ID line, user categories, handlers): the job
    ''' number comes from the web-service stand-in, the encrypted .ezj is uploaded to it, and the
    ''' host is asked for the quote window with the QuoteParameters file. The page is left and
    ''' entered again before the one click, so a click must still request one job only.
    ''' </summary>
    <Theory>
    <InlineData("Teldavel", "Request Quote", 4011)>
    <InlineData("BralaRel GmbH", "Request Quote", 4051)>
    <InlineData("RalneRio", "Request Quote", 7901)>
    <InlineData("RalneRio", "Request Quote 2", 7901)>
    <InlineData("SelriVex", "Request Quote", 4141)>
    Public Sub RequestQuoteGetsAJobNumberAndUploadsTheEncryptedJob(ByVal strVendor As String, ByVal strRule As String, ByVal intRuleSetID As Integer)
        UI.Run(Sub()
                   Using dialogs As New Dialogs
                       Dim host As HostWindow = StartQuote(strVendor)
                       ' Their rules write the trace and spacing tiers the quote parameters copy.
                       For Each strNext As String In {"Minimum Trace Width", "Minimum Spacing", strRule, "Minimum Spacing", strRule}
                           SelectRule(host, strNext)
                       Next
                       Dim page As DFMUserControl = Shown(host)
                       Assert.EndsWith(strRule.Replace(" "c, "_"c), page.Name)
                       Assert.Equal("HostViewerUser", Child(Of Label)(page, "lblEZPCBQuoteUserID").Text)

                       Dim strCommDirectory As String = TeldeVan.Comm.WebComm.WebServices.DataDirectory
                       Dim astrJobsBefore As String() = Directory.GetFiles(strCommDirectory, "*.job.xml")
                       Child(Of TextBox)(page, "txtJobName").Text = "Board1"
                       Child(Of TextBox)(page, "txtRevision").Text = "B"
                       Child(Of Button)(page, "btnRequestQuote").PerformClick()
                       UI.Pump()

                       Dim astrNewJobs As String() = Directory.GetFiles(strCommDirectory, "*.job.xml").Except(astrJobsBefore).ToArray()
                       Dim strJob As String = Assert.Single(astrNewJobs)
                       Dim job As New XmlDocument
                       job.Load(strJob)
                       Dim strJobNumber As String = job.SelectSingleNode("/Job/JobNumber").InnerText
                       Assert.Equal("HostViewerUser", job.SelectSingleNode("/Job/UserID").InnerText)
                       Assert.Equal("Board1", job.SelectSingleNode("/Job/JobName").InnerText)
                       Assert.Equal("B", job.SelectSingleNode("/Job/JobRev").InnerText)
                       Assert.Equal(intRuleSetID.ToString, job.SelectSingleNode("/Job/VendorRuleSetID").InnerText)
                       Assert.Contains("<QuoteParameters>", job.SelectSingleNode("/Job/QuoteParameters").InnerText)
                       Assert.Equal(strJobNumber, Child(Of Label)(page, "lblQuoteNumber").Text)

                       Dim abytUploaded As Byte() = File.ReadAllBytes(Path.Combine(strCommDirectory, "Uploads", strJobNumber & ".ezj"))
                       Assert.NotEmpty(abytUploaded)
                       Assert.DoesNotContain("<PCBData>", Text.Encoding.UTF8.GetString(abytUploaded))
                       Assert.Contains(host.Requests, Function(r) r.StartsWith("SaveBinFile, "))

                       ' Not a vendor user: no DirectToFloor folder is asked for, and the quote
                       ' window gets a QuoteParameters file it can open.
                       Assert.False(dialogs.SeenText("LockedFiles"), String.Join(vbLf, dialogs.Seen))
                       Assert.False(dialogs.SeenText("path"), String.Join(vbLf, dialogs.Seen))
                       Assert.False(dialogs.SeenText("Root element"), String.Join(vbLf, dialogs.Seen))
                       Assert.False(dialogs.SeenText("User ID"), String.Join(vbLf, dialogs.Seen))

                       ' A job-number call that fails (the service's counter unreadable) stops the request: nothing is saved or sent.
                       Dim strCounter As String = Path.Combine(strCommDirectory, "LastJobNumber.txt")
                       Dim strLastJob As String = File.ReadAllText(strCounter)
                       File.WriteAllText(strCounter, "")
                       host.Requests.Clear()
                       Try
                           Child(Of Button)(page, "btnRequestQuote").PerformClick()
                           UI.Pump()
                       Finally
                           File.WriteAllText(strCounter, strLastJob)
                       End Try
                       Assert.DoesNotContain(host.Requests, Function(r) r.StartsWith("SaveBinFile, "))

                       ' A host with no user ID installed answers "???": the page then requests no job.
                       Dim strReplies As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "no-user-id")
                       Directory.CreateDirectory(strReplies)
                       For Each strFile As String In Directory.GetFiles(Program.SampleReplies)
                           File.Copy(strFile, Path.Combine(strReplies, Path.GetFileName(strFile)), True)
                       Next
                       File.WriteAllText(Path.Combine(strReplies, "GetUserID.txt"), "10.3.0.1" & vbLf & "???" & vbLf)
                       host.RepliesDirectory = strReplies
                       SelectRule(host, "Minimum Spacing")
                       SelectRule(host, strRule)
                       Child(Of Button)(page, "btnRequestQuote").PerformClick()
                       UI.Pump()
                       Assert.Equal(astrJobsBefore.Length + 1, Directory.GetFiles(strCommDirectory, "*.job.xml").Length)

                       ' A rule set without a MediumCost spacing, then trace-width, tier (the page is left through the other rule,
                       ' which rewrites only its own tiers): that quote tier stays empty, not filled with the whole report.
                       For Each astrTier As String() In {({"Minimum_Spacing", "Minimum Trace Width"}), ({"Minimum_Trace_Width", "Minimum Spacing"})}
                           Dim report As XmlDocument = page.GetXMLDocument(page.XMZFormName)
                           Dim tier As XmlNode = report.SelectSingleNode("/PCBData/DFMRules/" & astrTier(0) & "/MediumCost")
                           tier.ParentNode.RemoveChild(tier)
                           page.SetEZPCBQuoteProperty("SaveXMZFile", page.XMZFormName & "|" & report.InnerXml)
                           SelectRule(host, astrTier(1))
                           SelectRule(host, strRule)
                           Dim quote As XmlDocument = page.GetXMLDocument(page.TempDirectory & "\QuoteParameters.xmz")
                           Assert.Equal("", quote.SelectSingleNode("/QuoteParameters/" & astrTier(0).Replace("_", "") & "/MediumCost").InnerXml)
                       Next
                   End Using
               End Sub)
    End Sub

    ''' <summary>
    ''' Review Results reads the statuses that Run DFM Review writes to the form report, shows the
    ''' worst, gives the host its error count, and its OK button acts on the choice.
    ''' </summary>
    <Fact>
    Public Sub ReviewResultsShowsTheWorstStatusAndItsChoicesAct()
        UI.Run(Sub()
                   Using dialogs As New Dialogs
                       Dim host As HostWindow = StartQuote("EZPCBQuote MFG Default Users")
                       SelectRule(host, "Review Results")
                       Dim page As MFGD_Review_Results = DirectCast(Shown(host), MFGD_Review_Results)
                       Assert.Equal("All DFM Rules Passed", page.lblReviewDFMResults_Details.Text)

                       ' The review's results as Run DFM Review writes them.
                       Dim report As XmlDocument = page.GetXMLDocument(page.XMZFormName)
                       report.SelectSingleNode("/PCBData/DFMRules/Run_DFM_Review").InnerXml =
                           "<DFM_Rule><Name>Board_Dimensions</Name><Status>OK</Status><ErrorQty>0</ErrorQty><WarningQty>0</WarningQty></DFM_Rule>" &
                           "<DFM_Rule><Name>Minimum_Web</Name><Status>Warning</Status><ErrorQty>0</ErrorQty><WarningQty>2</WarningQty></DFM_Rule>" &
                           "<DFM_Rule><Name>Hole_Spacing</Name><Status>Error</Status><ErrorQty>3</ErrorQty><WarningQty>0</WarningQty></DFM_Rule>"
                       page.SetEZPCBQuoteProperty("SaveXMZFile", page.XMZFormName & "|" & report.InnerXml)
                       SelectRule(host, "Select Specs")
                       SelectRule(host, "Review Results")
                       Assert.Same(page, Shown(host))
                       Assert.Equal("The DFM Review Found Errors", page.lblReviewDFMResults_Details.Text)
                       Assert.Equal(1, page.ErrorQty)
                       Assert.True(page.optReviewDFMReport.Checked)

                       ' Review DFM Report opens the DFM summary (answered with Cancel).
                       page.btnOK.PerformClick()
                       UI.Pump()
                       Assert.Equal("ReviewDFMReport", host.EZPCBQuote.DFMReviewResults)
                       Assert.True(dialogs.SeenText("DFM Summary"), String.Join(vbLf, dialogs.Seen))

                       ' With warnings only, Continue to Report Generation moves on from the page.
                       report = page.GetXMLDocument(page.XMZFormName)
                       report.SelectSingleNode("/PCBData/DFMRules/Run_DFM_Review/DFM_Rule[Name='Hole_Spacing']/Status").InnerText = "OK"
                       page.SetEZPCBQuoteProperty("SaveXMZFile", page.XMZFormName & "|" & report.InnerXml)
                       SelectRule(host, "Select Specs")
                       SelectRule(host, "Review Results")
                       Assert.Equal("The DFM Review Found Warnings", page.lblReviewDFMResults_Details.Text)
                       Assert.Equal(0, page.ErrorQty)
                       Assert.True(page.optContinueToReportGeneration.Checked)
                       page.btnOK.PerformClick()
                       UI.Pump()
                       Assert.Equal("ContinueToReportGeneration", host.EZPCBQuote.DFMReviewResults)
                   End Using
               End Sub)
    End Sub

    ''' <summary>
    ''' TouchPad (saved as the vendor in SmartDFM.cfg) reaches Review Pick And Place: a CSV is
    ''' imported, one marker per part is written, and the parts are stepped through on the host.
    ''' </summary>
    <Fact>
    Public Sub ReviewPickAndPlaceImportsACsvAndStepsThroughItsParts()
        Dim strCsv As String = Path.Combine(Application.StartupPath, "data", "vendorpages", "PickAndPlace.csv")
        UI.Run(Sub()
                   Using dialogs As New Dialogs
                       ' The file dialog is answered by typing the file name and pressing Open.
                       dialogs.Answer = Function(frm, strText)
                                            If Not strText.StartsWith("Open:") Then Return Dialogs.DefaultAnswer(frm)
                                            Program.Find(Of ComboBox)(frm).First(Function(cbo) cbo.GetType() Is GetType(ComboBox) AndAlso cbo.DropDownStyle = ComboBoxStyle.DropDown).Text = strCsv
                                            Program.Find(Of Button)(frm).First(Function(btn) btn.Text = "Open").PerformClick()
                                            Return Nothing
                                        End Function
                       Dim host As HostWindow = StartQuote("TouchPad")
                       SelectRule(host, "Review Pick And Place")
                       Dim page As TPEL_Review_Pick_And_Place = DirectCast(Shown(host), TPEL_Review_Pick_And_Place)
                       page.btnBrowse.PerformClick()
                       UI.Pump()

                       Assert.Equal("Sample4Layer", page.txtDesignName.Text)
                       Assert.Equal({"R1", "C2", "U3"}, page.cboREFDES.Items.Cast(Of String)())
                       Dim astrMarkers As String() = File.ReadAllLines(Path.Combine(host.EZPCBQuote.TempDirectory, "Markers.txt"))
                       Assert.Equal("9, Position , 3.0000 , 1.5000 , REFDES = U3; Bottom Layer.", astrMarkers(3))
                       Assert.Contains("ShowErrors, True, Markers.txt", host.Requests)
                       Assert.Equal("R1", page.txtREFDES.Text)
                       Assert.Equal("SetLayerVisibility, Only, 6, 4", host.Requests.Last())

                       page.btnNextREFDES.PerformClick()
                       Assert.Equal("C2", page.txtREFDES.Text)
                       Assert.Equal("10%", page.txtCOMP_TOL.Text)
                       page.btnLastREFDES.PerformClick()
                       Assert.Equal("U3", page.txtREFDES.Text)
                       Assert.Equal("YES", page.cboSYM_MIRROR.Text)
                       Assert.False(page.btnNextREFDES.Enabled)
                       Assert.Contains("ShowNextError, 9, Position , 3.0000 , 1.5000 , REFDES = U3; Bottom Layer.", host.Requests)
                       Assert.Equal("SetLayerVisibility, Only, 9, 11", host.Requests.Last())
                       page.btnBackREFDES.PerformClick()
                       Assert.Equal("C2", page.txtREFDES.Text)

                       ' A design-name line whose first field holds only the label has the name in the next field.
                       Dim astrLines As String() = File.ReadAllLines(strCsv)
                       astrLines(0) = "Design Name,Board2"
                       strCsv = Path.Combine(host.EZPCBQuote.TempDirectory, "PickAndPlace2.csv")
                       File.WriteAllLines(strCsv, astrLines)
                       page.btnBrowse.PerformClick()
                       UI.Pump()
                       Assert.Equal("Board2", page.txtDesignName.Text)
                   End Using
               End Sub)
    End Sub

End Class
