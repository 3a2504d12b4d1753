''' <summary>Quote files (.ezq) from the Quote menu and the host, and the host's other calls.</summary>
Public Class QuoteFileTests

    ''' <summary>
    ''' Rule name used both as the tree node's Name and as the page title text that the restore
    ''' checks compare against.
    ''' </summary>
    Private Const SavableRule As String = "Outline Is Unbroken Path"

    ''' <summary>
    ''' Starts a quote and opens the Outline Is Unbroken Path page, the page that enables Save and
    ''' Save As.
    ''' </summary>
    Friend Shared Sub StartQuoteOnSavablePage(ByVal q As EZPCBQuote)
        ' Start fills the rule tree on a later tick, so the wait must come before RuleNode runs;
        ' otherwise its Single finds nothing and throws.
        q.btnStart.PerformClick()
        Assert.True(UI.WaitFor(Function() q.tvDFM.Nodes.Count > 0))
        ' Selecting the node opens its page, and Save is enabled only once that page is shown, so
        ' the next line polls rather than checking at once.
        q.tvDFM.SelectedNode = RuleNode(q, SavableRule)
        Assert.True(UI.WaitFor(Function() q.tsmiQuote_Save.Enabled))
    End Sub

    Friend Shared Function RuleNode(ByVal q As EZPCBQuote, ByVal strRule As String) As TreeNode
        ' Searches only the children of the top-level nodes; Single throws if the name is absent
        ' at that depth or appears under two parents.
        Return q.tvDFM.Nodes.Cast(Of TreeNode).SelectMany(Function(n) n.Nodes.Cast(Of TreeNode)).Single(Function(n) n.Name = strRule)
    End Function

    ''' <summary>
    ''' Answers a file dialog as a user does: types the name into its file name box and presses its
    ''' Open/Save button (after the current tick, so that a prompt it raises is answered too).
    ''' Message boxes get the default answer.
    ''' </summary>
    Friend Shared Function FileDialogAnswer(ByVal strFileName As String) As Func(Of Form, String, DialogResult?)
        ' One closure may be called several times for the same dialog while it stays open, so the
        ' form's Tag marks it as already answered and the name is typed and the button pressed
        ' only once.
        Return Function(frm, strText)
                   ' Open and Save dialogs are the nested dialog form type; any other form, such
                   ' as a message box, gets the default answer.
                   If Not frm.GetType().FullName.EndsWith("+DialogForm") Then Return Dialogs.DefaultAnswer(frm)
                   If frm.Tag Is Nothing Then
                       frm.Tag = strFileName
                       ' The first combo box that is not a drop-down list is the editable file
                       ' name box.
                       Program.Find(Of ComboBox)(frm).First(Function(cbo) cbo.DropDownStyle <> ComboBoxStyle.DropDownList).Text = strFileName
                       ' BeginInvoke defers the click to the dialog's own message loop, so this
                       ' call returns first and any prompt the click raises reaches this same
                       ' answer function.
                       frm.BeginInvoke(New MethodInvoker(Sub() CType(frm.AcceptButton, Button).PerformClick()))
                   End If
                   ' Returning Nothing gives no result, which leaves the dialog open until the
                   ' deferred click closes it.
                   Return Nothing
               End Function
    End Function

    ''' <summary>The quote saved on the savable page is back: rule tree, selected rule, its page and Save.</summary>
    Private Shared Sub AssertQuoteRestored(ByVal host As HostWindow, ByVal strFileName As String)
        Dim q As EZPCBQuote = host.EZPCBQuote
        ' Restoring selects the rule on a later tick, hence the poll before the direct checks.
        Assert.True(UI.WaitFor(Function() q.tvDFM.SelectedNode IsNot Nothing AndAlso q.tvDFM.SelectedNode.Name = SavableRule), "selected rule")
        Assert.Equal(8, q.tvDFM.Nodes.Count)
        Assert.Equal(SavableRule, q.lblDFMTitle.Text)
        Assert.True(Program.Find(Of CMST_Outline_Is_Unbroken_Path)(host).Single().Visible, "page")
        Assert.True(q.tsmiQuote_Save.Enabled, "save")
        ' The host is asked to show only the file name, not the full path, in its title.
        Assert.Contains("SetWindowTitle, " & Path.GetFileName(strFileName) & " - Smart DFM", host.Requests)
        ' Reopening writes the form report under the local Temp folder, even when the quote is
        ' opened from a copy on a fresh start.
        Assert.True(File.Exists(Path.Combine(Program.LocalDirectory, "Temp", "EZPCBQuoteForms.xmz")), "form report")
    End Sub

    <Fact>
    Public Sub SavedQuoteReopensFromOpenOpenLastUsedAndTheHostsArgument()
        UI.Run(Sub()
                   ' Each test starts with no earlier session, so the last-used name and settings
                   ' come only from what the test does.
                   Program.Forget()
                   Dim strQuote As String = Path.Combine(Program.DataDirectory, "MyQuoteFiles", "Board.ezq")
                   ' The same path answers both the Save As dialog and the later Open dialog.
                   Using dialogs As New Dialogs With {.Answer = FileDialogAnswer(strQuote)}
                       Dim host As HostWindow = Program.Start()
                       StartQuoteOnSavablePage(host.EZPCBQuote)
                       host.EZPCBQuote.tsmiQuote_SaveAs.PerformClick()
                       Assert.True(File.Exists(strQuote))
                       Assert.Contains("LastLoadedEZPCBQuoteFileName = " & strQuote, File.ReadAllLines(Path.Combine(Program.DataDirectory, "SmartDFM.cfg")))

                       ' Leaving the savable page first means the Open has to bring it back; the
                       ' wait confirms the title really changed, so the restore check cannot pass
                       ' trivially.
                       host.EZPCBQuote.btnBack.PerformClick()
                       Assert.True(UI.WaitFor(Function() host.EZPCBQuote.lblDFMTitle.Text <> SavableRule))
                       host.EZPCBQuote.tsmiQuote_Open.PerformClick()
                       AssertQuoteRestored(host, strQuote)
                       ' Backdating the file by a day lets the check after Save prove that Save
                       ' rewrote it, because the new write time must fall within the last hour.
                       File.SetLastWriteTime(strQuote, Date.Now.AddDays(-1))
                       host.EZPCBQuote.tsmiQuote_Save.PerformClick()
                       Assert.True(File.GetLastWriteTime(strQuote) > Date.Now.AddHours(-1))
                       host.Close()

                       ' A fresh host has only the configuration file to go on, so Open Last Used
                       ' must find the name that Save As recorded there.
                       host = Program.Start()
                       Assert.NotEqual(SavableRule, host.EZPCBQuote.lblDFMTitle.Text)
                       host.EZPCBQuote.tsmiQuote_OpenLastUsed.PerformClick()
                       AssertQuoteRestored(host, strQuote)
                       host.Close()

                       ' On a machine the program never ran on, the quote brings its form report with it.
                       Dim strCopy As String = Path.Combine(Path.GetTempPath(), "k-" & Guid.NewGuid().ToString("N") & ".ezq")
                       ' A unique temporary name makes the title and restore checks differ from
                       ' the original file.
                       File.Copy(strQuote, strCopy)
                       Program.Forget()
                       Try
                           ' The file path is passed as the host's start argument instead of being
                           ' chosen from a menu.
                           host = Program.Start(strCopy)
                           AssertQuoteRestored(host, strCopy)
                       Finally
                           ' The copy is deleted even when an assertion fails.
                           File.Delete(strCopy)
                       End Try
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub OpenRefusesAQuoteFileHoldingOtherTypes()
        UI.Run(Sub()
                   Program.Forget()
                   Dim strBad As String = Path.Combine(Program.DataDirectory, "MyQuoteFiles", "NotAQuote.ezq")
                   Using dialogs As New Dialogs With {.Answer = FileDialogAnswer(strBad)}
                       Dim host As HostWindow = Program.Start()
                       StartQuoteOnSavablePage(host.EZPCBQuote)
                       ' The file is written only after a valid quote is showing, so the test can
                       ' check that refusing the file leaves that quote's state untouched.
                       Using fs As New FileStream(strBad, FileMode.Create)
                           Dim table As New Hashtable From {{"version", "2"}}
                           ' A serialized Hashtable is a well-formed object, but not a quote, so
                           ' Open must reject it by its type rather than by a read error.
                           Call New BinaryFormatter().Serialize(fs, table)
                       End Using
                       host.EZPCBQuote.tsmiQuote_Open.PerformClick()
                       Assert.True(dialogs.SeenText("The format of the file was not recognized."))
                       ' After the refusal the savable rule is still selected.
                       Assert.Equal(SavableRule, host.EZPCBQuote.tvDFM.SelectedNode.Name)
                       ' The quote keeps its name, so a save does not go to the refused file.
                       Assert.Equal("SetWindowTitle, New Quote.ezq - Smart DFM", host.Requests.Last(Function(r) r.StartsWith("SetWindowTitle")))
                       ' The refused file is not left open: it can be replaced at once.
                       File.WriteAllText(strBad, "")
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub OpenLastUsedAsksWhenTheFileIsGoneAndNoStartsANewQuote()
        UI.Run(Sub()
                   Program.Forget()
                   Dim strQuote As String = Path.Combine(Program.DataDirectory, "MyQuoteFiles", "Gone.ezq")
                   Using dialogs As New Dialogs
                       ' The missing-file prompt is answered No; every other dialog falls through
                       ' to the file dialog answer, which Save As needs.
                       dialogs.Answer = Function(frm, strText)
                                            If strText.StartsWith("Last Used File Not Found") Then Return DialogResult.No
                                            Return FileDialogAnswer(strQuote)(frm, strText)
                                        End Function
                       Dim host As HostWindow = Program.Start()
                       StartQuoteOnSavablePage(host.EZPCBQuote)
                       host.EZPCBQuote.tsmiQuote_SaveAs.PerformClick()
                       ' Save As has just recorded this file as last used, so deleting it makes
                       ' Open Last Used take its not-found path.
                       File.Delete(strQuote)
                       host.EZPCBQuote.tsmiQuote_OpenLastUsed.PerformClick()
                       Assert.True(dialogs.SeenText("Cannot find ""Last Used"" file."))
                       ' The last host request resets the title to New Quote, which shows that
                       ' answering No started a new quote.
                       Assert.Equal("SetWindowTitle, New Quote.ezq - Smart DFM", host.Requests.Last())
                   End Using
               End Sub)
    End Sub

    ''' <summary>The host's Close asks to save changed work; Cancel keeps the plug-in open, Yes saves.</summary>
    <Fact>
    Public Sub CloseAsksToSaveChangesCancelKeepsItOpenYesSaves()
        UI.Run(Sub()
                   Program.Forget()
                   Dim strQuote As String = Path.Combine(Program.DataDirectory, "MyQuoteFiles", "Closed.ezq")
                   ' Counts the save prompts: the first is cancelled and the second accepted.
                   Dim intPrompts As Integer = 0
                   Using dialogs As New Dialogs
                       dialogs.Answer = Function(frm, strText)
                                            If strText.StartsWith("Save Changes?") Then
                                                intPrompts += 1
                                                Return If(intPrompts = 1, DialogResult.Cancel, DialogResult.Yes)
                                            End If
                                            Return FileDialogAnswer(strQuote)(frm, strText)
                                        End Function
                       Dim host As HostWindow = Program.Start()
                       StartQuoteOnSavablePage(host.EZPCBQuote)
                       host.EZPCBQuote.btnBack.PerformClick()
                       ' Pumping lets the page change register as unsaved work before Close checks
                       ' for it.
                       UI.Pump()

                       ' Cancel must stop the close, leaving the host alive and visible with
                       ' nothing written.
                       host.Close()
                       Assert.True(dialogs.SeenText("Do you want to save the changes to New Quote.ezq?"))
                       Assert.False(host.IsDisposed)
                       Assert.True(host.Visible)
                       Assert.False(File.Exists(strQuote))

                       ' Yes on an unnamed quote goes through the Save dialog, which the fallback
                       ' answers with the test's path, and the close then completes.
                       host.Close()
                       Assert.Equal(2, intPrompts)
                       Assert.True(File.Exists(strQuote))
                       Assert.True(host.IsDisposed)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub CloseSavesANamedQuoteWithoutAskingWhenAutoSaveIsOn()
        UI.Run(Sub()
                   Program.Forget()
                   Dim strQuote As String = Path.Combine(Program.DataDirectory, "MyQuoteFiles", "AutoSaved.ezq")
                   Using dialogs As New Dialogs
                       ' The Options dialog is answered by ticking auto-save and pressing OK; the
                       ' file dialogs get the path.
                       dialogs.Answer = SettingsTests.UserDoes(Of Setup_Options)(Sub(dlg)
                                                                                    dlg.chkAutoSaveEZPCBQuoteFile.Checked = True
                                                                                    dlg.OK_Button.PerformClick()
                                                                                End Sub, FileDialogAnswer(strQuote))
                       Dim host As HostWindow = Program.Start()
                       ' Auto-save must be on before the close for the close to save without
                       ' asking.
                       host.EZPCBQuote.tsmiSetup_Options.PerformClick()
                       StartQuoteOnSavablePage(host.EZPCBQuote)
                       ' Save As gives the quote a name; auto-save on close applies to a named
                       ' quote.
                       host.EZPCBQuote.tsmiQuote_SaveAs.PerformClick()
                       host.EZPCBQuote.btnBack.PerformClick()
                       UI.Pump()
                       ' Backdated so the final check can prove the close rewrote the file.
                       File.SetLastWriteTime(strQuote, Date.Now.AddDays(-1))

                       host.Close()
                       Assert.True(host.IsDisposed)
                       Assert.False(dialogs.SeenText("Save Changes?"))
                       Assert.True(File.GetLastWriteTime(strQuote) > Date.Now.AddHours(-1))
                   End Using
               End Sub)
    End Sub

    ''' <summary>SaveEZQFile, ComputeHC and CursorPosition as the host calls them.</summary>
    <Fact>
    Public Sub HostCallsSaveEZQFileComputeHCAndCursorPosition()
        UI.Run(Sub()
                   Program.Forget()
                   Dim strQuote As String = Path.Combine(Program.DataDirectory, "MyQuoteFiles", "FromHost.ezq")
                   Using dialogs As New Dialogs
                       Dim host As HostWindow = Program.Start()
                       Dim q As EZPCBQuote = host.EZPCBQuote

                       ' Before a page allows saving, the host gets the rule title back and nothing is written.
                       Assert.Equal(q.lblDFMTitle.Text, q.SaveEZQFile(strQuote))
                       Assert.False(File.Exists(strQuote))
                       StartQuoteOnSavablePage(q)
                       Assert.Equal("OK", q.SaveEZQFile(strQuote))
                       Assert.True(File.Exists(strQuote))

                       Dim abytData As Byte() = System.Text.Encoding.UTF8.GetBytes("Board.ezq")
                       ' ComputeHC must equal a plain SHA-512 of the same bytes; for example, the
                       ' UTF-8 bytes of "Board.ezq" give identical 64-byte arrays.
                       Assert.Equal(SHA512.Create().ComputeHash(abytData), q.ComputeHC(abytData))

                       ' The host's cursor text is shown to the user as a dialog, so SeenText
                       ' finds it unchanged.
                       q.CursorPosition("X = 1.250, Y = 0.500")
                       Assert.True(dialogs.SeenText("X = 1.250, Y = 0.500"))
                   End Using
               End Sub)
    End Sub

End Class
