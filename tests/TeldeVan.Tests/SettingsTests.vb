''' <summary>
''' Settings, information dialogs, log in and out, and a rule set that carries an expiry
''' date (ED).
''' </summary>
Public Class SettingsTests

    ''' <summary>
    ''' Reads the settings file from disk on every call, so a check made after a dialog closes or
    ''' after the host closes sees what was just saved, not an earlier copy.
    ''' </summary>
    Private Shared Function ConfigLines() As String()
        Return File.ReadAllLines(Path.Combine(Program.DataDirectory, "SmartDFM.cfg"))
    End Function

    ''' <summary>
    ''' The rule set folder under the local directory holds one subfolder per vendor. Tests that
    ''' write a rule set straight into it skip the load dialog.
    ''' </summary>
    Private Shared ReadOnly Property RuleSetsDirectory As String
        Get
            Return Path.Combine(Program.LocalDirectory, "DFM Rules")
        End Get
    End Property

    ''' <summary>
    ''' Answers each dialog of type T by what a user does in it (after the current tick, so that the
    ''' dialog's own message boxes are answered too); other dialogs go to the next answer.
    ''' </summary>
    Friend Shared Function UserDoes(Of T As Form)(ByVal userAction As Action(Of T), Optional ByVal nextAnswer As Func(Of Form, String, DialogResult?) = Nothing) As Func(Of Form, String, DialogResult?)
        ' The returned function is called for each form shown. For a T it returns Nothing, which
        ' leaves the dialog open for the queued user action to work. Any other form gets a result
        ' at once.
        Return Function(frm, strText)
                   If TypeOf frm Is T Then
                       ' Tag marks the dialog as handled. If the answer function is called again
                       ' for the same form, the user action is not queued a second time.
                       If frm.Tag Is Nothing Then
                           frm.Tag = "answered"
                           ' BeginInvoke runs the action once the dialog's own message loop is
                           ' going, so a button click closes it as a user's would. Message boxes
                           ' the dialog raises meanwhile come back through this same answer chain.
                           frm.BeginInvoke(New MethodInvoker(Sub() userAction(DirectCast(frm, T))))
                       End If
                       Return Nothing
                   End If
                   ' Answers chain. UserDoes(Of A)(a, UserDoes(Of B)(b)) handles A, then B, and
                   ' anything else ends at Dialogs.DefaultAnswer.
                   Return If(nextAnswer Is Nothing, Dialogs.DefaultAnswer(frm), nextAnswer(frm, strText))
               End Function
    End Function

    ''' <summary>
    ''' Writes a rule set the way EZPCBQuote.EncryptionAndRegions.vb's EncryptXMLString does: the UTF-8 text,
    ''' Rijndael with key and IV from Rfc2898DeriveBytes of the passphrase and eight zero bytes.
    ''' With an expiry date, an ED element (encrypted the way DecryptED reads it) ends the header.
    ''' </summary>
    Private Shared Sub WriteRuleSet(ByVal strFileName As String, Optional ByVal dtmExpiry As Date? = Nothing)
        ' Every rule set written here starts from the plain Extended.xml in the startup settings
        ' folder.
        Dim xmlRuleSet As New XmlDocument
        xmlRuleSet.Load(Path.Combine(Application.StartupPath, "data", "settings", "Extended.xml"))
        If dtmExpiry.HasValue Then
            ' The expiry is written as an XML local date-time string before it is encrypted, so
            ' the UTC offset is kept in the text.
            Dim abytDate As Byte() = Encoding.UTF8.GetBytes(XmlConvert.ToString(dtmExpiry.Value, XmlDateTimeSerializationMode.Local))
            ' AppendChild returns the new element, so its text is set in the same statement. Added
            ' last, ED ends DFMHeader. Its value is base64 of bytes encrypted with their own
            ' passphrase, separate from the one the whole file uses.
            xmlRuleSet.SelectSingleNode("/DFMRuleSet/DFMHeader").AppendChild(xmlRuleSet.CreateElement("ED")).InnerText =
                Convert.ToBase64String(Program.Encrypt(abytDate, "REPLACE_WITH_EXPIRATION_KEY"))
        End If
        ' CreateDirectory makes any missing vendor folder and does nothing if the folder already
        ' exists.
        Directory.CreateDirectory(Path.GetDirectoryName(strFileName))
        ' The whole document, ED included, is encrypted with the one-argument Program.Encrypt and
        ' written as raw bytes.
        File.WriteAllBytes(strFileName, Program.Encrypt(Encoding.UTF8.GetBytes(xmlRuleSet.OuterXml)))
    End Sub

    ''' <summary>
    ''' Single throws unless the host holds exactly one Welcome form, so a missing welcome screen
    ''' fails here rather than yielding an empty list.
    ''' </summary>
    Private Shared Function RuleSetsOffered(ByVal host As HostWindow) As List(Of String)
        Return Program.Find(Of Welcome)(host).Single().cboSelectedDFMRuleSet.Items.Cast(Of Object).Select(Function(o) o.ToString()).ToList()
    End Function

    ''' <summary>Options, Color Preferences and Split Screen View.</summary>
    <Fact>
    Public Sub OptionsAndColorPreferencesAreSavedAndBackAfterARestart()
        ' Program.Forget comes before the first Program.Start in every test here.
        UI.Run(Sub()
                   Program.Forget()
                   Using dialogs As New Dialogs
                       ' The answer chain is set before Program.Start, so it answers every dialog
                       ' from the first one shown. Options sets two values and presses OK; Color
                       ' Preferences is the next link.
                       dialogs.Answer = UserDoes(Of Setup_Options)(Sub(dlg)
                                                                      dlg.chkAutoSaveEZPCBQuoteFile.Checked = True
                                                                      dlg.nudStopAfterXErrors.Value = 250
                                                                      dlg.OK_Button.PerformClick()
                                                                  End Sub,
                                        UserDoes(Of ColorPreferences)(Sub(dlg)
                                                                          ' Plated Drills is the layer selected when the dialog opens.
                                                                          dlg.txtRed.Text = "10"
                                                                          dlg.txtGreen.Text = "20"
                                                                          dlg.txtBlue.Text = "30"
                                                                          dlg.btnMapSelectedColorToSelectedLayer.PerformClick()
                                                                          dlg.btnOK.PerformClick()
                                                                      End Sub))
                       Dim host As HostWindow = Program.Start()
                       Dim q As EZPCBQuote = host.EZPCBQuote
                       ' PerformClick shows the dialog modally, and it returns only after the
                       ' queued action has clicked OK. The file and host requests can therefore be
                       ' checked right after.
                       q.tsmiSetup_Options.PerformClick()
                       Assert.Contains("AutoSaveEZPCBQuoteFile = Yes", ConfigLines())
                       Assert.Contains("StopAfterXErrors = 250", ConfigLines())
                       ' The new value reaches the host's request list as well as the file.
                       Assert.Contains("StopAfterXErrors, 250, False", host.Requests)

                       q.tsmiSetup_ColorPreferences.PerformClick()
                       ' The host receives the mapping as an index followed by red, green and
                       ' blue.
                       Assert.Contains("MapColorIndexToRGB, 1, 10, 20, 30", host.Requests)
                       ' Substring(19) drops the 19 characters of "ColorPreferences = ", leaving a
                       ' "|"-separated list of entries of the form layer, r, g, b.
                       Dim strColors As String = ConfigLines().Single(Function(strLine) strLine.StartsWith("ColorPreferences = ")).Substring(19)
                       Assert.Contains("PlatedDrills, 10, 20, 30", strColors.Split("|"c).Select(Function(strColor) strColor.Trim()))

                       q.tsmiSetup_SplitScreenView.PerformClick()
                       ' Only the last request is checked, so this must follow the color checks,
                       ' which look through all requests.
                       Assert.Equal("TileEZPCBQuote, 716", host.Requests.Last())
                       host.Close()

                       ' The second chain only reads what each dialog shows and then cancels, so
                       ' nothing overwrites the saved values. The queued actions fill these
                       ' locals.
                       Dim blnAutoSave As Boolean = False
                       Dim decStopAfterXErrors As Decimal = 0
                       Dim clrPlatedDrills As Drawing.Color = Nothing
                       dialogs.Answer = UserDoes(Of Setup_Options)(Sub(dlg)
                                                                      blnAutoSave = dlg.chkAutoSaveEZPCBQuoteFile.Checked
                                                                      decStopAfterXErrors = dlg.nudStopAfterXErrors.Value
                                                                      dlg.Cancel_Button.PerformClick()
                                                                  End Sub,
                                        UserDoes(Of ColorPreferences)(Sub(dlg)
                                                                          clrPlatedDrills = dlg.lblColor_PlatedDrills.BackColor
                                                                          dlg.btnCancel.PerformClick()
                                                                      End Sub))
                       ' A new Program.Start after host.Close loads settings back from the file.
                       ' That start is the restart the test name refers to.
                       host = Program.Start()
                       host.EZPCBQuote.tsmiSetup_Options.PerformClick()
                       host.EZPCBQuote.tsmiSetup_ColorPreferences.PerformClick()
                       Assert.True(blnAutoSave)
                       Assert.Equal(250D, decStopAfterXErrors)
                       ' The colors are compared by ToArgb because Color equality also weighs name
                       ' and state. FromArgb(10, 20, 30) has alpha 255.
                       Assert.Equal(Drawing.Color.FromArgb(10, 20, 30).ToArgb(), clrPlatedDrills.ToArgb())
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub OptionsCancelPutsBackTheSettingsItChanged()
        UI.Run(Sub()
                   Program.Forget()
                   Using dialogs As New Dialogs
                       ' Three settings are changed and then Cancel is pressed. The checks below
                       ' expect each of them to be back at its value from before the dialog.
                       dialogs.Answer = UserDoes(Of Setup_Options)(Sub(dlg)
                                                                      dlg.chkAutoSaveEZPCBQuoteFile.Checked = True
                                                                      dlg.optAutomatic.Checked = True
                                                                      dlg.nudStopAfterXErrors.Value = 250
                                                                      dlg.Cancel_Button.PerformClick()
                                                                  End Sub)
                       Dim host As HostWindow = Program.Start()
                       ' Manual is already in the file before the dialog opens. The identical
                       ' check after Cancel therefore shows the value was restored, not merely
                       ' never written.
                       Assert.Contains("optAutoOrManual = Manual", ConfigLines())
                       host.EZPCBQuote.tsmiSetup_Options.PerformClick()
                       ' The host is closed before the file checks, so the checks see what the
                       ' program saved on its way out.
                       host.Close()
                       Assert.Contains("AutoSaveEZPCBQuoteFile = No", ConfigLines())
                       Assert.Contains("optAutoOrManual = Manual", ConfigLines())
                       Assert.Contains("StopAfterXErrors = 5000", ConfigLines())
                   End Using
               End Sub)
    End Sub

    ''' <summary>Load DFM Rule Set and Work Offline.</summary>
    <Fact>
    Public Sub LoadedRuleSetIsOfferedWhenWorkingOfflineAfterARestart()
        UI.Run(Sub()
                   Program.Forget()
                   ' The rule set is written outside the program's folders. FileDialogAnswer hands
                   ' its path to the open dialog, as a user picking the file would.
                   Dim strRuleSet As String = Path.Combine(Program.DataDirectory, "Downloads", "Extended.xmz")
                   WriteRuleSet(strRuleSet)
                   Using dialogs As New Dialogs With {.Answer = QuoteFileTests.FileDialogAnswer(strRuleSet)}
                       Dim host As HostWindow = Program.Start()
                       host.EZPCBQuote.tsmiTools_LoadDFMRuleSet.PerformClick()
                       ' The confirmation text shows the vendor and the file name separated by ";
                       ' ".
                       Assert.True(dialogs.SeenText("RalneRio; Extended.xmz"))
                       ' One load puts copies in two places: the vendor folder under DFM Rules and
                       ' the same vendor folder under Offline DFM Rule Sets.
                       Assert.True(File.Exists(Path.Combine(RuleSetsDirectory, "RalneRio", "Extended.xmz")))
                       Assert.True(File.Exists(Path.Combine(Program.LocalDirectory, "Offline DFM Rule Sets", "RalneRio", "Extended.xmz")))
                       ' The program then asks its host to close it (DFMCancel), to be started again.
                       Assert.True(UI.WaitFor(Function() host.IsDisposed))

                       ' Online, the server's rule sets replace DFM Rules; the offline folder keeps the loaded one.
                       host = Program.Start()
                       Assert.DoesNotContain("Extended", RuleSetsOffered(host))
                       host.EZPCBQuote.tsmiQuote_WorkOffline.PerformClick()
                       ' Clicking the item toggles its check. Closing the host then saves the
                       ' state as Checked.
                       Assert.True(host.EZPCBQuote.tsmiQuote_WorkOffline.Checked)
                       host.Close()
                       Assert.Contains("tsmiQuote_WorkOffline = Checked", ConfigLines())

                       host = Program.Start()
                       Assert.True(host.EZPCBQuote.tsmiQuote_WorkOffline.Checked)
                       ' After the restart offline, the loaded rule set is offered again, read
                       ' from disk.
                       Assert.Contains("Extended", RuleSetsOffered(host))

                       ' Back online the rule sets come from the server again, which does not know this one.
                       host.EZPCBQuote.tsmiQuote_WorkOffline.PerformClick()
                       Assert.False(host.EZPCBQuote.tsmiQuote_WorkOffline.Checked)
                       Assert.DoesNotContain("Extended", RuleSetsOffered(host))
                       ' Standard being offered shows the server's list is back, not just an empty
                       ' combo.
                       Assert.Contains("Standard", RuleSetsOffered(host))
                   End Using
               End Sub)
    End Sub

    ''' <summary>Restore Factory Defaults; No leaves the settings alone.</summary>
    <Fact>
    Public Sub RestoreFactoryDefaultsAsksAndThenPutsBackTheDefaultSettings()
        UI.Run(Sub()
                   Program.Forget()
                   ' Counts the Restore Factory Defaults prompts. The first is answered No and
                   ' each later one Yes.
                   Dim intAsked As Integer = 0
                   Using dialogs As New Dialogs
                       dialogs.Answer = UserDoes(Of Setup_Options)(Sub(dlg)
                                                                      dlg.chkAutoCorrectDrillVoids.Checked = True
                                                                      dlg.OK_Button.PerformClick()
                                                                  End Sub,
                                        Function(frm, strText)
                                            ' Other message boxes get the default answer and are
                                            ' not counted, so they cannot use up the No.
                                            If Not strText.StartsWith("Restore Factory Defaults") Then Return Dialogs.DefaultAnswer(frm)
                                            intAsked += 1
                                            Return If(intAsked = 1, DialogResult.No, DialogResult.Yes)
                                        End Function)
                       Dim host As HostWindow = Program.Start()
                       host.EZPCBQuote.tsmiSetup_Options.PerformClick()
                       Assert.Contains("AutoCorrectDrillVoids = Yes", ConfigLines())

                       host.EZPCBQuote.tsmiSetup_RestoreFactoryDefaults.PerformClick()
                       ' After No, the option saved earlier is still Yes in the file.
                       Assert.Contains("AutoCorrectDrillVoids = Yes", ConfigLines())
                       host.EZPCBQuote.tsmiSetup_RestoreFactoryDefaults.PerformClick()
                       ' Two clicks gave two prompts, so each restore asks once.
                       Assert.Equal(2, intAsked)
                       Assert.Contains("AutoCorrectDrillVoids = No", ConfigLines())
                       ' After Yes, the Standard rule set is offered and the bottom panel is
                       ' enabled again.
                       Assert.Contains("Standard", RuleSetsOffered(host))
                       Assert.True(host.EZPCBQuote.pnlBottom.Enabled)
                   End Using
               End Sub)
    End Sub

    ''' <summary>Show DFM Parameters, About, Help and the Diagnostic File's password.</summary>
    <Fact>
    Public Sub InformationDialogsShowTheSelectedRuleSetAndTheDiagnosticFileWantsItsPassword()
        UI.Run(Sub()
                   Program.Forget()
                   Dim astrParameters As String() = Nothing
                   Dim astrAbout As String() = Nothing
                   Dim blnDiagnosticFileShown As Boolean = False
                   Using dialogs As New Dialogs
                       dialogs.Answer = UserDoes(Of Show_DFM_Parameters)(Sub(dlg)
                                                                            ' The values are copied inside the dialog, before OK
                                                                            ' closes it. The copper weights are joined with ", "
                                                                            ' so the list compares as one string.
                                                                            astrParameters = {dlg.lblPCBVendor.Text, dlg.lblDFMRuleSet.Text, dlg.lblMaximumPCBSizeXAxis.Text, String.Join(", ", dlg.lstCopperWeights.Items.Cast(Of Object))}
                                                                            dlg.OK_Button.PerformClick()
                                                                        End Sub,
                                        UserDoes(Of EZPCBQuoteAboutBox)(Sub(dlg)
                                                                            astrAbout = {dlg.lblEditorName.Text, dlg.lblVMEZVersionNumber.Text, dlg.lblSelectedPCBVendorName.Text, dlg.lblSelectedDFMRuleSetName.Text, dlg.lblSelectedDFMRuleSetID.Text}
                                                                            dlg.OK_Button.PerformClick()
                                                                        End Sub,
                                        UserDoes(Of ShowDiagnosticFile)(Sub(dlg)
                                                                            blnDiagnosticFileShown = True
                                                                            dlg.OK_Button.PerformClick()
                                                                        End Sub,
                                        Function(frm, strText)
                                            ' Sets the one TextBox on the password prompt; Single
                                            ' fails if the prompt has none or several.
                                            If strText.StartsWith("Show Diagnostic File") Then
                                                ' The password box: a guess, as a user without the password would type.
                                                Program.Find(Of TextBox)(frm).Single().Text = "letmein"
                                                Return DialogResult.OK
                                            End If
                                            Return Dialogs.DefaultAnswer(frm)
                                        End Function)))
                       Dim host As HostWindow = Program.Start()
                       Dim q As EZPCBQuote = host.EZPCBQuote
                       q.tsmiShow_DFMParameters.PerformClick()
                       ' The expected values belong to the Standard rule set the program starts
                       ' with.
                       Assert.Equal({"RalneRio", "Standard", "16.000 in", "0.5 oz, 1.0 oz, 2.0 oz"}, astrParameters)

                       q.tsmiHelp_About.PerformClick()
                       Assert.Equal({"ViewMate Pro", "10.3.0.1", "RalneRio", "Standard", "7901"}, astrAbout)

                       ' Opening SmartDFMHelp.chm is the host system's part (a no-op under Mono); the path must run without an alert.
                       q.tsmiHelp_WithDFMRules.PerformClick()
                       ' An empty Seen means no dialog or message box of any kind appeared during
                       ' the Help click.
                       Assert.Empty(dialogs.Seen)

                       q.tsmiShow_DiagnosticFile.PerformClick()
                       ' A wrong password shows the error text, and the diagnostic dialog never
                       ' opens, so its flag stays False.
                       Assert.True(dialogs.SeenText("Incorrect password."))
                       Assert.False(blnDiagnosticFileShown)
                   End Using
               End Sub)
    End Sub

    ''' <summary>Logging in with a number that does not pass leaves Unlock and Retrieve hidden; Log Out resets the menu.</summary>
    <Fact>
    Public Sub LogInWithANumberThatDoesNotPassKeepsUnlockHiddenAndLogOutResets()
        UI.Run(Sub()
                   Program.Forget()
                   Using dialogs As New Dialogs
                       ' The login dialog is filled with a name and a number, then confirmed with
                       ' OK.
                       dialogs.Answer = UserDoes(Of LoginForm)(Sub(dlg)
                                                                   dlg.txtUserName.Text = "Jane Tester"
                                                                   dlg.txtMyNumber.Text = "1000"
                                                                   dlg.OK_Button.PerformClick()
                                                               End Sub)
                       Dim host As HostWindow = Program.Start()
                       Dim q As EZPCBQuote = host.EZPCBQuote
                       ' Before login, the check list's context menu is the login menu. Its items
                       ' are clicked through UI.ClickContextMenuItem on that menu.
                       Assert.Same(q.ctxmsLogIn, q.tsDFMCheckList.ContextMenuStrip)
                       UI.ClickContextMenuItem(q.ctxmsLogIn, q.ctsmiLogIn)
                       ' The user name is saved even though the number does not pass.
                       Assert.Contains("strSmartDFMUserName = Jane Tester", ConfigLines())
                       ' Available false keeps Unlock and Retrieve hidden, and Unlock is disabled
                       ' as well.
                       Assert.False(q.tsmiQuote_UnlockJob.Available)
                       Assert.False(q.tsmiQuote_UnlockJob.Enabled)
                       Assert.False(q.tsmiQuote_RetrieveFromServer.Available)

                       ' Log Out swaps the enabled states of Log In and Log Out and leaves Unlock
                       ' hidden. The rule set list still offers Standard.
                       UI.ClickContextMenuItem(q.ctxmsLogIn, q.ctsmiLogOut)
                       Assert.True(q.ctsmiLogIn.Enabled)
                       Assert.False(q.ctsmiLogOut.Enabled)
                       Assert.False(q.tsmiQuote_UnlockJob.Available)
                       Assert.Contains("Standard", RuleSetsOffered(host))
                   End Using
               End Sub)
    End Sub

    ''' <summary>A rule set five days from expiry warns, and the chosen reminder lead time is saved.</summary>
    <Fact>
    Public Sub RuleSetNearItsExpiryDateShowsTheTemporaryLicenseWarning()
        UI.Run(Sub()
                   Program.Forget()
                   Dim astrWarning As String() = Nothing
                   Using dialogs As New Dialogs
                       ' Copies the days and date the warning shows, then chooses 30 as the
                       ' reminder lead time before OK.
                       dialogs.Answer = UserDoes(Of TemporaryLicenseWarning)(Sub(dlg)
                                                                                 astrWarning = {dlg.txtNumberOfDaysLeft.Text, dlg.txtExpirationDate.Text}
                                                                                 dlg.cboNumberOfDaysUntilExpiration.SelectedItem = "30"
                                                                                 dlg.OK_Button.PerformClick()
                                                                             End Sub)
                       ' Date.Today has no time part, so an expiry five days ahead should show a
                       ' count of exactly "5".
                       Dim dtmExpiry As Date = Date.Today.AddDays(5)
                       Dim host As HostWindow = Program.Start()
                       ' Work Offline is switched on and saved by closing the host. The next start
                       ' then offers rule sets read from disk, where the written file goes.
                       host.EZPCBQuote.tsmiQuote_WorkOffline.PerformClick()
                       host.Close()
                       WriteRuleSet(Path.Combine(RuleSetsDirectory, "RalneRio", "Extended.xmz"), dtmExpiry)

                       host = Program.Start()
                       ' Selecting the item loads the rule set. The warning appears later, so
                       ' WaitFor polls until the action has stored its copy.
                       Program.Find(Of Welcome)(host).Single().cboSelectedDFMRuleSet.SelectedItem = "Extended"
                       Assert.True(UI.WaitFor(Function() astrWarning IsNot Nothing))
                       ' The date is compared with dtmExpiry.ToString, the current culture's
                       ' default format, which includes the time of midnight.
                       Assert.Equal({"5", dtmExpiry.ToString}, astrWarning)
                       Assert.Contains("DontShowAgainUntil = 30", ConfigLines())
                       ' The tree holds the two top sections of the rule set, so it still loads
                       ' after the warning.
                       Assert.Equal({"PCB Specifications", "Board Outline"}, host.EZPCBQuote.tvDFM.Nodes.Cast(Of TreeNode).Select(Function(n) n.Name))
                   End Using
               End Sub)
    End Sub

    ''' <summary>An expired rule set is refused and the program goes back to its factory defaults.</summary>
    <Fact>
    Public Sub ExpiredRuleSetIsRefusedAndFactoryDefaultsReturn()
        UI.Run(Sub()
                   Program.Forget()
                   Using dialogs As New Dialogs
                       Dim host As HostWindow = Program.Start()
                       host.EZPCBQuote.tsmiQuote_WorkOffline.PerformClick()
                       host.Close()
                       Dim strRuleSet As String = Path.Combine(RuleSetsDirectory, "RalneRio", "Extended.xmz")
                       ' An expiry of yesterday makes the rule set already expired when it is
                       ' selected.
                       WriteRuleSet(strRuleSet, Date.Today.AddDays(-1))

                       host = Program.Start()
                       Program.Find(Of Welcome)(host).Single().cboSelectedDFMRuleSet.SelectedItem = "Extended"
                       ' The refusal comes after the selection, so the test waits for its message
                       ' and then for the panel to be enabled again.
                       Assert.True(UI.WaitFor(Function() dialogs.SeenText("This DFM Rule Set is no longer available.")))
                       Assert.True(UI.WaitFor(Function() host.EZPCBQuote.pnlBottom.Enabled))
                       ' The refused file is deleted from the vendor folder.
                       Assert.False(File.Exists(strRuleSet))
                       ' Work Offline is turned off and saved. The list then comes from the
                       ' server, which does not offer Extended.
                       Assert.Contains("tsmiQuote_WorkOffline = Unchecked", ConfigLines())
                       Assert.DoesNotContain("Extended", RuleSetsOffered(host))
                       Assert.NotEqual("Extended", Program.Find(Of Welcome)(host).Single().cboSelectedDFMRuleSet.SelectedItem)
                   End Using
               End Sub)
    End Sub

End Class
