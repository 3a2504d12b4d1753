Imports System.Security.Cryptography
Imports System.Xml

''' <summary>
''' J4: the DFM rule checks, run from the rule tree after Start the way a user steps through them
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
        AnswerAllLayerDimensions(host)
        host.EZPCBQuote.btnStart.PerformClick()
        Assert.True(UI.WaitFor(Function() RuleShown(host) <> ""), "Start showed no rule")
        Return host
    End Function

    ''' <summary>
    ''' Align Copper/Remaining Layers ask for the outline's extents ("GetDimensions, &lt;BOL&gt;, ...":
    ''' one line, as Board Dimensions wants it) and then for every layer's ("GetDimensions, All,
    ''' ..."). The host stand-in answers per command, so the request after the outline's is
    ''' answered from data/rules/align, as the host would answer it.
    ''' </summary>
    Private Shared Sub AnswerAllLayerDimensions(ByVal host As HostWindow)
        Dim strOwnFolder As String = Nothing
        AddHandler host.EZPCBQuote.DoDFM_Event,
            Sub(sender As Object, e As TeldeVan.Forms.EZPCBQuote.DoDFMEventArgs)
                If strOwnFolder IsNot Nothing Then
                    host.RepliesDirectory = strOwnFolder
                    strOwnFolder = Nothing
                ElseIf e.DFMRule.StartsWith("GetDimensions, 1, All, Centerline") AndAlso RuleShown(host).StartsWith("Align") Then
                    strOwnFolder = host.RepliesDirectory
                    host.RepliesDirectory = DataFolder("align")
                End If
            End Sub
    End Sub

    Private Shared Function DataFolder(ByVal strName As String) As String
        Return Path.Combine(Application.StartupPath, "data", "rules", strName)
    End Function

    Private Shared Function RuleShown(ByVal host As HostWindow) As String
        Dim tn As TreeNode = host.EZPCBQuote.tvDFM.SelectedNode
        Return If(tn Is Nothing, "", tn.Name)
    End Function

    Private Shared Function Node(ByVal host As HostWindow, ByVal strRule As String) As TreeNode
        Return host.EZPCBQuote.tvDFM.Nodes.Find(strRule, True).Single()
    End Function

    Private Shared Function Rule(Of T As Control)(ByVal host As HostWindow) As T
        Return Program.Find(Of T)(host).Single()
    End Function

    ''' <summary>
    ''' Presses Next until the rule shows, as a user does: errors are ignored, Identify Layers is
    ''' filled by Auto Load and the inner layers picked by hand, Format Rout Data's warnings are
    ''' accepted.
    ''' </summary>
    Private Shared Sub StepTo(ByVal host As HostWindow, ByVal strRule As String)
        Dim q As TeldeVan.Forms.EZPCBQuote = host.EZPCBQuote
        For intStep As Integer = 1 To 40
            If RuleShown(host) = strRule Then Return
            If Not q.btnNext.Enabled Then
                Select Case RuleShown(host)
                    Case "Identify Layers" : IdentifyLayers(host)
                    Case "Format Rout Data" : Rule(Of CMST_Format_Rout_Data)(host).btnAcceptResults.PerformClick()
                    Case Else : If q.btnIgnoreErrors.Enabled Then q.btnIgnoreErrors.PerformClick()
                End Select
            End If
            Assert.True(q.btnNext.Enabled, RuleShown(host) & ": Next stays disabled")
            q.btnNext.PerformClick()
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
        SetUncheckedRows(Rule(Of LOST_Identify_Layers)(host))
    End Sub

    Private Shared Sub SetUncheckedRows(ByVal uc As LOST_Identify_Layers)
        uc.optVisibleInVMEZ.PerformClick()
        For Each chk As CheckBox In Program.Find(Of CheckBox)(uc.pnlBottom).Where(Function(c) Not c.Checked).ToList()
            Program.Find(Of Button)(uc.pnlBottom).Single(Function(btn) btn.Name = "btnSet" & chk.Name.Substring(3)).PerformClick()
        Next
    End Sub

    ''' <summary>Reads the form report as the program does: TempDirectory\EZPCBQuoteForms.xmz, decrypted with its passphrase.</summary>
    Private Shared Function FormReport(ByVal host As HostWindow) As XmlDocument
        Dim rijndael As New RijndaelManaged()
        Dim deriveBytes As New Rfc2898DeriveBytes("YOUR-ENCRYPTION-PASSPHRASE", New Byte() {0, 0, 0, 0, 0, 0, 0, 0})
        rijndael.Key = deriveBytes.GetBytes(rijndael.LegalKeySizes(0).MinSize \ 8)
        rijndael.IV = deriveBytes.GetBytes(rijndael.LegalBlockSizes(0).MinSize \ 8)
        Dim doc As New XmlDocument
        Using fs As New FileStream(host.EZPCBQuote.TempDirectory & "\EZPCBQuoteForms.xmz", FileMode.Open, FileAccess.Read),
              cs As New CryptoStream(fs, rijndael.CreateDecryptor(), CryptoStreamMode.Read),
              sr As New StreamReader(cs, System.Text.Encoding.UTF8)
            doc.LoadXml(sr.ReadToEnd().Trim().Trim(ChrW(0)))
        End Using
        Return doc
    End Function

    Private Shared Function Report(ByVal host As HostWindow, ByVal strPath As String) As String
        Dim xn As XmlNode = FormReport(host).SelectSingleNode("/PCBData/DFMRules/" & strPath)
        Return If(xn Is Nothing, Nothing, xn.InnerText)
    End Function

    Private Shared Function Sent(ByVal host As HostWindow, ByVal strRequest As String) As Integer
        Return host.Requests.Where(Function(r) r.StartsWith(strRequest)).Count()
    End Function

    ''' <summary>Pressing Next writes the left rule's node of the form report.</summary>
    Private Shared Sub NextRule(ByVal host As HostWindow)
        If host.EZPCBQuote.btnIgnoreErrors.Enabled Then host.EZPCBQuote.btnIgnoreErrors.PerformClick()
        host.EZPCBQuote.btnNext.PerformClick()
        UI.Pump(20)
    End Sub

#End Region

    <Fact>
    Public Sub LayerAndOutlineRulesCheckTheBoard()
        UI.Run(Sub()
                   Program.Forget()
                   Using dialogs As New Dialogs
                       Dim host As HostWindow = StartQuote(dialogs)
                       Dim q As TeldeVan.Forms.EZPCBQuote = host.EZPCBQuote

                       StepTo(host, "Identify Layers")
                       Dim identify As LOST_Identify_Layers = Rule(Of LOST_Identify_Layers)(host)
                       identify.btnAutoLoadByLayerType.PerformClick()
                       Assert.Equal("L1, BoardOutline (BOL) PP", Program.Find(Of ComboBox)(identify.pnlBottom).Single(Function(c) c.Name = "cboBoardOutline").Text)
                       Assert.Equal("Question", identify.DFMStatus)
                       Assert.False(q.btnNext.Enabled)
                       SetUncheckedRows(identify)
                       Assert.Equal("OK", identify.DFMStatus)
                       Assert.True(q.btnNext.Enabled)

                       NextRule(host)
                       Assert.Equal("Set Layer Polarity", RuleShown(host))
                       Assert.Equal(9, FormReport(host).SelectNodes("/PCBData/DFMRules/Identify_Layers/Layer").Count)
                       Assert.Equal("SIG", Report(host, "Identify_Layers/Layer[LayerName='2']/LayerType"))

                       NextRule(host)
                       Assert.Equal("Board Dimensions", RuleShown(host))
                       Assert.Equal("Positive", Report(host, "Set_Layer_Polarity/TopCopper"))
                       Dim dimensions As CMST_Board_Dimensions = Rule(Of CMST_Board_Dimensions)(host)
                       Assert.Equal("4.000 in", dimensions.txtXMaximumMyBoard.Text)
                       Assert.Equal("OK", dimensions.DFMStatus)

                       NextRule(host)
                       Assert.Equal("Outline Is Unbroken Path", RuleShown(host))
                       Assert.Equal("12.0 sq in", Report(host, "Board_Dimensions/BoardArea"))
                       Assert.Equal(1, Sent(host, "OutlineIsUnbrokenPath, 1"))
                       Assert.Equal("OK", Rule(Of CMST_Outline_Is_Unbroken_Path)(host).DFMStatus)

                       ' Bottom copper reaches 0.010 in past the outline's left edge.
                       NextRule(host)
                       Assert.Equal("Align Copper Layers", RuleShown(host))
                       Dim copper As CMST_Align_Copper_Layers = Rule(Of CMST_Align_Copper_Layers)(host)
                       Assert.Equal("Error", copper.DFMStatus)
                       Assert.Equal("1 Errors", q.lblErrors.Text)
                       Assert.Equal("Bottom Copper", copper.txtSelectedLayer.Text)
                       Assert.Equal("-0.010", copper.txtLeft.Text)
                       Assert.Equal("0.050", copper.txtRight.Text)

                       ' The top solder mask reaches 0.005 in past it.
                       NextRule(host)
                       Assert.Equal("Align Remaining Layers", RuleShown(host))
                       Dim remaining As CMST_Align_Remaining_Layers = Rule(Of CMST_Align_Remaining_Layers)(host)
                       Assert.Equal("Error", remaining.DFMStatus)
                       Assert.Equal("1 Errors", q.lblErrors.Text)
                       Assert.Equal("Top Solder Mask", remaining.txtSelectedLayer.Text)

                       ' Back to review the copper alignment: the rule's requests are handled once.
                       q.btnBack.PerformClick()
                       UI.Pump(20)
                       Assert.Equal("Align Copper Layers", RuleShown(host))
                       Dim intMinimized As Integer = Sent(host, "MinimizeEZPCBQuote")
                       copper.btnReviewLayerAlignment.PerformClick()
                       UI.Pump(100)
                       Assert.Equal(intMinimized + 1, Sent(host, "MinimizeEZPCBQuote"))

                       StepTo(host, "Only Drill Tools On Drill Layers")
                       Assert.Equal(0, Node(host, "Board Dimensions").ImageIndex)
                       Assert.Equal(3, Node(host, "Align Copper Layers").ImageIndex)
                       Assert.Equal(3, Node(host, "Align Remaining Layers").ImageIndex)
                   End Using
               End Sub)
    End Sub

End Class
