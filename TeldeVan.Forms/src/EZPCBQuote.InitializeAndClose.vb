' Runs the control's startup and shutdown. Initialize loads and checks the saved settings, gets
' PCB vendors and the DFM rule set, and shows the production or beta welcome control. It then
' starts a quote, opens a quote file or DFM report passed in, or reloads the last quote. It
' updates frmStartUp's message and clock as it goes, and sends DoDFM string commands along the
' way. Close asks about unsaved changes and can cancel the close. Only when closing goes ahead
' does it restore colour info and save the post-event log that Initialize began.
Imports System.IO
Imports TeldeVan.DFMControls

Partial Public Class EZPCBQuote
    Inherits System.Windows.Forms.UserControl

#Region " Quote Properties "
#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Each early Exit Sub skips the steps that follow it, including hiding frmStartUp and clearing
    ''' blnInitilizeInProgress, which happens only on the full path at the end.
    ''' </summary>
    Public Sub Initialize(ByVal strEZQFileName As String)

        ' The bottom panel stays disabled while startup runs. It is enabled again only where
        ' startup finishes, stops on a version mismatch or the user declines a newer config file.
        Me.pnlBottom.Enabled = False

        ' This flag stays True until the last steps of a full startup.
        blnInitilizeInProgress = True
        blnRunningDFMReview = False
        tsbDFMCheckList_IgnoreDFMErrors.Enabled = False
        tsbDFMCheckList_IgnoreDFMErrors.Visible = True
        btnIgnoreErrors.Enabled = False
        ' A new promotion panel is created on every call and docked to fill pnlTop_Lower, in front
        ' of its other children.
        pnlPromotion = New System.Windows.Forms.Panel
        pnlPromotion.BackColor = SystemColors.Control
        pnlPromotion.Parent = pnlTop_Lower
        pnlPromotion.Dock = DockStyle.Fill
        pnlPromotion.BringToFront()

        ' The names collection is cleared only when it has entries, so a repeat call starts from
        ' an empty list.
        If cstrEZPCBQuoteManufacturerDefaultUsersNames.Count Then
            cstrEZPCBQuoteManufacturerDefaultUsersNames.Clear()
        End If

        ' The startup message grows: each stage appends its text after a blank line, so frmStartUp
        ' shows every stage reached so far.
        Dim strUpdatedInitializationLog As String = ""


        frmStartUp.Parent = Me.pnlDFMDetailsBottom
        frmStartUp.Dock = DockStyle.Fill

        strUpdatedInitializationLog = "Initializing Smart DFM"
        frmStartUp.LabelMessage = strUpdatedInitializationLog
        frmStartUp.ClockPosition = 0
        Me.Refresh()
        DoDFM("DisplayStatusMessage, False, Initializing Smart DFM")

        ctsmiLogOut.Enabled = False

        ' Settings are read before the version check. They are read again if the check rewrites
        ' the config file, and replaced at the application-settings step below.
        cstrSavedSettings = RetrieveSavedSettingsCollection()

        Dim strVersionNumber As String = ""
        Dim assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        strVersionNumber = assembly.FullName

        astrNextParts = assembly.FullName.Split(","c)
        astrNextParts = astrNextParts(1).Split("="c)
        strVersionNumber = astrNextParts(1).Trim

        ' The result is "OK", "Error" or any other text. Any other text is shown to the user as
        ' the config file's own version number.
        Dim strSavedSettingsFileVersion As String = CheckConfigFileVersion(strVersionNumber)

        Select Case strSavedSettingsFileVersion
            Case "OK"
                'Do nothing
            Case "Error"
                ' On "Error" the config file is rewritten through SaveConfigFile with True and
                ' read back, without asking the user.
                Call SaveConfigFile(strSavedSettingsFileName, True)
                cstrSavedSettings = RetrieveSavedSettingsCollection()
            Case Else
                Dim strAlertMessage As String
                strAlertMessage = "The SmartDFM.cfg file" & ControlChars.CrLf & _
                "is newer than the version" & ControlChars.CrLf & _
                "of Smart DFM you are running." & ControlChars.CrLf & ControlChars.CrLf & _
                "  Smart DFM Config File Version Number = " & strSavedSettingsFileVersion & ControlChars.CrLf & _
                "  Smart DFM Version Number = " & strVersionNumber & ControlChars.CrLf & ControlChars.CrLf & _
                "You cannot load this config file." & ControlChars.CrLf & _
                "It is not backward compatible witholder versions of Smart DFM." & ControlChars.CrLf & ControlChars.CrLf & _
                "If you continue, Smart DFM will" & ControlChars.CrLf & _
                "start with default setttings." & ControlChars.CrLf & _
                "If you choose not to continue," & ControlChars.CrLf & _
                "Smart DFM will exit." & ControlChars.CrLf & ControlChars.CrLf & _
                "Do you wish to continue?"
                ' Yes rewrites and rereads the config file the same way as "Error". No sends
                ' DFMCancel, enables the bottom panel again and ends startup.
                Select Case MessageBox.Show(strAlertMessage, "Incorrect SmartDFM.cfg Version Number", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    Case Windows.Forms.DialogResult.Yes
                        Call SaveConfigFile(strSavedSettingsFileName, True)
                        cstrSavedSettings = RetrieveSavedSettingsCollection()
                    Case Windows.Forms.DialogResult.No
                        DoDFM("DFMCancel")
                        Me.pnlBottom.Enabled = True
                        Exit Sub
                End Select
        End Select

        ' This replaces the collection read above. The Count test guards the index 0 read on an
        ' empty collection.
        cstrSavedSettings = ExtractApplicationSettings()
        If cstrSavedSettings.Count Then
            Dim strFirst As String = cstrSavedSettings(0)
            ' If the first entry is either marker text, factory defaults are restored before the
            ' settings are assigned.
            If strFirst = "intStart Error" OrElse strFirst = "intEnd Error" Then
                RestoreFactoryDefaults()
            End If
        End If

        ' Settings are assigned before directories are created, so the directory step works from
        ' the loaded settings.
        AssignSettings()
        CreateDirectories()

        DoDFM("GetUserID")
        DoDFM("GetDongleLockingCode")
        DoDFM("GetExeVersion")

        frmStartUp.ClockPosition = 2
        Me.Refresh()


        AddItemToQuoteLog("Retrieving PCB Vendor Information")

        strUpdatedInitializationLog &= ControlChars.CrLf & ControlChars.CrLf & "Retrieving PCB Vendor Information" & ControlChars.CrLf & "This may take a few moments . . ."
        frmStartUp.LabelMessage = strUpdatedInitializationLog
        frmStartUp.ClockPosition = 4
        Me.Refresh()
        DoDFM("DisplayStatusMessage, False, Retrieving PCB Vendor Information")

        ' In offline mode only local storage is used. Otherwise the online build runs with
        ' "NewMode", and any result other than "OK" falls back to local storage.
        If tsmiQuote_WorkOffline.Checked Then
            GetPCBVendorsFromLocalStorage()
        Else
            If BuildPCBVendorsCollection("NewMode") = "OK" Then
            Else
                GetPCBVendorsFromLocalStorage()
            End If
        End If


        AddItemToQuoteLog("Selecting Initial PCB Vendor ")

        strUpdatedInitializationLog &= ControlChars.CrLf & ControlChars.CrLf & "Selecting Initial PCB Vendor"
        frmStartUp.LabelMessage = strUpdatedInitializationLog
        DoDFM("DisplayStatusMessage, False, Selecting Initial PCB Vendor")
        SelectInitialPCBVendor()
        ' A vendor name of "Error" marks a failed selection. Yes clicks the Restore Factory
        ' Defaults menu item and startup then carries on. No sends DFMCancel and ends startup.
        If m_SelectedPCBVendorName = "Error" Then
            AddItemToQuoteLog("Fatal error occured while attempting to select initial PCB Vendor. ")
            Select Case MessageBox.Show("Smart DFM was unable to find a PCB Vendor." & ControlChars.CrLf & ControlChars.CrLf & "Select ""Yes"" to restart Smart DFM in default mode.  Note that if you select this option, then all settings will be restored to factory defaults." & ControlChars.CrLf & ControlChars.CrLf & "Select ""No"" to exit Smart DFM.", "Fatal error", MessageBoxButtons.YesNo, MessageBoxIcon.Error)
                Case Windows.Forms.DialogResult.Yes
                    tsmiSetup_RestoreFactoryDefaults.PerformClick()
                Case Windows.Forms.DialogResult.No
                    DoDFM("DFMCancel")
                    Exit Sub
            End Select
        Else
        End If

        frmStartUp.ClockPosition = 5
        Me.Refresh()


        frmStartUp.ClockPosition = 6

        Me.Refresh()
        frmStartUp.ClockPosition = 7
        Me.Refresh()

        ' These values are reset here, after vendor selection and before the DFM rule set is
        ' chosen.
        Advance = "False"
        ControlShouldBeSkipped = False

        blnFormLoaded = True

        AddItemToQuoteLog("Selecting Initial DFM Rule Set ")

        strUpdatedInitializationLog &= ControlChars.CrLf & ControlChars.CrLf & "Selecting Initial DFM Rule Set" & ControlChars.CrLf & "This may take a few moments . . ."
        frmStartUp.LabelMessage = strUpdatedInitializationLog
        frmStartUp.ClockPosition = 8
        Me.Refresh()

        DoDFM("DisplayStatusMessage, False, Selecting Initial DFM Rule Set")

        SelectInitialDFMRuleSet()

        DoDFM("DisplayStatusMessage, False, Initial DFM Rule Set Selected")

        ' The production and beta branches run the same steps, each on its own welcome control.
        Select Case blnBetaMode

            Case False 'Is production

                AddDFMWelcomeControl()

                ' The control's flag is set while the vendor and editor name are assigned. It is
                ' cleared again before the rule-set combo box is filled and the selected rule set
                ' is assigned.
                DFMWelcomeControl.DontRespondToComboBoxSelectedIndexChanged = True
                DFMWelcomeControl.SelectedPCBVendorName = m_SelectedPCBVendorName
                DFMWelcomeControl.EditorName = strEditorName
                DFMWelcomeControl.DontRespondToComboBoxSelectedIndexChanged = False
                PopulateDFMRuleSetComboBox()

                ' The rule-set name is assigned while the control is sent to the back, and the
                ' control is brought to the front afterwards.
                DFMWelcomeControl.SendToBack()
                DFMWelcomeControl.SelectedDFMRuleSetName = m_SelectedDFMRuleSetName
                DFMWelcomeControl.BringToFront()

            Case True 'Is beta

                AddBetaDFMWelcomeControl()

                DFMWelcomeControl_Beta.DontRespondToComboBoxSelectedIndexChanged = True
                DFMWelcomeControl_Beta.SelectedPCBVendorName = m_SelectedPCBVendorName
                DFMWelcomeControl_Beta.EditorName = strEditorName
                DFMWelcomeControl_Beta.DontRespondToComboBoxSelectedIndexChanged = False
                PopulateDFMRuleSetComboBox()

                DFMWelcomeControl_Beta.SendToBack()
                DFMWelcomeControl_Beta.SelectedDFMRuleSetName = m_SelectedDFMRuleSetName
                DFMWelcomeControl_Beta.BringToFront()
        End Select

        ' Start Over and Change Geographic Region become available only once the welcome control
        ' is in place.
        tsmiTools_ActivateTestRules.Enabled = False
        btnStartOver.Enabled = True
        btnChangeGeographicRegion.Enabled = True

        If Me.EZQMFG_ID <> "" Then
            If Not tsmiQuote_WorkOffline.Checked Then
            End If
        End If

        ' This timestamped entry stays in memory until Close writes the collection out through
        ' SavePostEventCollectionToFile.
        cstrPostEventCollection.Add("EZPCBQuote Initialized " & "on " & System.DateTime.Now.ToString)

        AddItemToQuoteLog("Initializing Quote ")

        strUpdatedInitializationLog &= ControlChars.CrLf & ControlChars.CrLf & "Initializing Quote . . ."
        frmStartUp.LabelMessage = strUpdatedInitializationLog
        frmStartUp.ClockPosition = 9
        Me.Refresh()

        ' The quote is initialized before the stop-after-X-errors value from settings is sent and
        ' before NewQuote is issued.
        InitializeQuote()
        DoDFM("StopAfterXErrors, " & strStopAfterXErrors & ", False")
        DFMSummaryDataSource = "EZPCBQuote"
        DoDFM("NewQuote")

        frmStartUp.ClockPosition = 10
        Me.Refresh()

        DoDFM("DisplayStatusMessage, False, Checking EZPCBQuote version number ")
        strUpdatedInitializationLog &= ControlChars.CrLf & ControlChars.CrLf & "Checking EZPCBQuote version number"

        frmStartUp.ClockPosition = 11
        Me.Refresh()
        ' When the version flag is set, startup stops here. blnViewMasterEZHasInitializedMe stays
        ' False and the bottom panel is enabled again.
        If blnIncorrectEZPCBQuoteVersionNumber Then
            blnViewMasterEZHasInitializedMe = False
            Me.pnlBottom.Enabled = True
            Exit Sub
        End If

        ' An empty name skips file loading. A name whose file does not exist is also skipped
        ' without a message, and startup goes on to the element counts.
        If strEZQFileName <> "" Then

            If File.Exists(strEZQFileName) Then

                Dim strExtension As String = Path.GetExtension(strEZQFileName)
                ' The extension is compared in lower case, so "Board.EZQ" takes the ".ezq" branch.
                Select Case strExtension.ToLower
                    Case ".ezq"
                        Try
                            ' The property is set before ReadMasterBinFile is called with
                            ' m_QuoteFileName.
                            QuoteFileName = strEZQFileName
                            Dim strResults As String = ""
                            DoDFM("DisplayStatusMessage, False, Reading Quote File")
                            strResults = ReadMasterBinFile(m_QuoteFileName)

                            ' On "OK" the method returns at once. It skips the element counts, the
                            ' default quote naming and the quote log below. For any other result,
                            ' the quote gets the default name, so a save does not overwrite the
                            ' file that could not be read.
                            Select Case strResults
                                Case "OK"
                                    DoDFM("DisplayStatusMessage, False, Quote file successfully loaded")
                                    Me.Focus()
                                    Exit Sub
                                Case Else

                            End Select
                        Catch ex As Exception
                            ' A read exception is only shown. The code then falls through to the
                            ' default naming below, like any result other than "OK".
                            MessageBox.Show(ex.Message)
                        End Try
                        ' For example, a quote files directory of "C:\Quotes" gives "C:\Quotes\New
                        ' Quote.ezq".
                        QuoteFileName = strMyQuoteFilesDirectory & "\New Quote.ezq"
                    Case ".xml"
                        'This case is for opening DFM Result Files.

                        DFMDFMReportViewerAndPrinter = New TeldeVan.DFMControls.DFMReportViewerAndPrinter
                        ' The viewer is set up with the temp directory, a "DFMReportFile" source,
                        ' the report style from settings and the file to load, and is then shown
                        ' as a modal dialog.
                        DFMDFMReportViewerAndPrinter.TempDirectory = TempDirectory
                        DFMDFMReportViewerAndPrinter.DataSource = "DFMReportFile"
                        DFMDFMReportViewerAndPrinter.PrintedReportStyle = strPrintedReportStyle
                        ' The handler is attached only for the life of the dialog. It lets the
                        ' viewer set properties on this control, and it is removed before the
                        ' viewer is disposed.
                        AddHandler Me.DFMDFMReportViewerAndPrinter.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_DFMReportViewerAndPrinter
                        DFMDFMReportViewerAndPrinter.NameOfFileToLoad = strEZQFileName
                        DFMDFMReportViewerAndPrinter.ShowDialog()
                        RemoveHandler Me.DFMDFMReportViewerAndPrinter.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_DFMReportViewerAndPrinter
                        DFMDFMReportViewerAndPrinter.Dispose()

                    Case Else
                        ' Any other extension shows this message and ends startup at once.
                        MessageBox.Show("Additional cases need to be handled in EZPCBQuote; Initialize", "Alert To Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                End Select
            End If

        End If

        ' Element counts are requested next. The outcome is read from cstrDFMResults just below.
        DoDFM("GetElementCounts, False, False, All")

        frmStartUp.ClockPosition = 1
        Me.Refresh()
        ' If the counts leave any results, the quote is given the default name and the last-file
        ' reload is skipped. Reloading is tried only when the collection is empty.
        If cstrDFMResults.Count Then
            QuoteFileName = strMyQuoteFilesDirectory & "\New Quote.ezq"
        Else
            ' Reloading needs all three: a stored last file name, the auto-load setting equal to
            ' "Yes", and that file existing on disk.
            If LastLoadedEZPCBQuoteFileName <> "" Then
                If AutoLoadLastLoadedEZPCBQuoteFile = "Yes" Then
                    If File.Exists(LastLoadedEZPCBQuoteFileName) = True Then
                        'Start loading the last used file because this file does exist
                        Select Case LoadLastLoadedEZPCBQuoteFile()
                            Case "OK"
                                ' Only a result of "OK" is reported to the user. "Error" and "No
                                ' File Loaded" continue without a message.
                                MessageBox.Show("File loaded from:" & ControlChars.CrLf & ControlChars.CrLf & "   " & m_QuoteFileName, "Previous Quote File Loaded", MessageBoxButtons.OK)
                            Case "Error"
                            Case "No File Loaded"
                        End Select

                    Else
                        ' When the stored file is missing, the user can look for it. Choosing No,
                        ' or cancelling the file dialog, gives the quote the default name.
                        Select Case MessageBox.Show("Could not find the file called:" & ControlChars.CrLf & ControlChars.CrLf & "   " & LastLoadedEZPCBQuoteFileName & ControlChars.CrLf & ControlChars.CrLf & "Would you like to search for this file?", "Last Loaded File Not Found", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            Case Windows.Forms.DialogResult.Yes
                                Dim objOpenFileDialog As New OpenFileDialog
                                objOpenFileDialog.InitialDirectory = strMyQuoteFilesDirectory
                                objOpenFileDialog.Filter = "EZPCBQuote Files (*.ezq)|*.ezq|All Files (*.*)|*.*"
                                Select Case objOpenFileDialog.ShowDialog
                                    Case Windows.Forms.DialogResult.OK
                                        Try
                                            Dim strResults As String = ReadMasterBinFile(objOpenFileDialog.FileName)
                                            ' Any result other than "OK" is shown as the error
                                            ' text itself, and the quote gets the default name.
                                            Select Case strResults
                                                Case "OK"
                                                    Dim strTemp As String
                                                    strTemp = Path.GetDirectoryName(objOpenFileDialog.FileName)

                                                Case Else
                                                    MessageBox.Show(strResults, "Quote File Read Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                                    QuoteFileName = strMyQuoteFilesDirectory & "\New Quote.ezq"
                                            End Select

                                        Catch ex As Exception
                                            MessageBox.Show(ex.Message)
                                        End Try
                                    Case Windows.Forms.DialogResult.Cancel
                                        QuoteFileName = strMyQuoteFilesDirectory & "\New Quote.ezq"
                                End Select

                            Case Windows.Forms.DialogResult.No
                                QuoteFileName = strMyQuoteFilesDirectory & "\New Quote.ezq"
                        End Select
                    End If
                End If
            End If

        End If

        ' A quote name of "Cancel" means the quote was cancelled. The player buttons are then
        ' stopped, the interface is disabled and startup ends, leaving the bottom panel disabled.
        If m_QuoteName <> "Cancel" Then
            AddItemToQuoteLog("Quote named " & ControlChars.Quote & m_QuoteName & ControlChars.Quote & " initialized on ")
            DoDFM("DisplayStatusMessage, False, Quote named " & ControlChars.Quote & m_QuoteName & ControlChars.Quote & " initialized")
        Else
            AddItemToQuoteLog("Quote cancelled on ")
            DoDFM("DisplayStatusMessage, False, Quote cancelled")
            DetermineQuotePlayerButtonStatus("Stop")
            DetermineUserInterfaceStatus("Disable")
            Exit Sub
        End If


        ' The welcome control is brought to the front only when no last-loaded file name is
        ' stored.
        If LastLoadedEZPCBQuoteFileName = "" Then
            Select Case blnBetaMode

                Case False 'Is production
                    DFMWelcomeControl.BringToFront()

                Case True 'Is beta
                    DFMWelcomeControl_Beta.BringToFront()
            End Select

        End If

        Me.Refresh()
        ' This is set True only here, at the end of a full startup.
        blnViewMasterEZHasInitializedMe = True
        frmStartUp.Hide()

        ' Sending nothing after the final comma clears the status message.
        DoDFM("DisplayStatusMessage, False, ")

        Me.Focus()
        pnlTop_Lower_1.Hide()
        tsmiTools_RunDFMAnalyzer.Enabled = False
        blnInitilizeInProgress = False
        tsmiTools_CreatePassword.Enabled = False
        tsmiTools_CreatePassword.Visible = False

        ' Re-enabling the bottom panel is the last step, after blnInitilizeInProgress is cleared.
        Me.pnlBottom.Enabled = True
    End Sub

    ''' <summary>
    ''' Returns True when closing may go ahead and False only when the user picks Cancel in a save
    ''' prompt. Assigning to the function name sets the return value.
    ''' </summary>
    Public Function Close() As Boolean
        Dim strMessage As String = ""
        ' Unless a Cancel choice sets this to False, the function returns True.
        Close = True 'This is the default response

        ' Prompts happen only while Save is enabled and the quote is marked unsaved. In every
        ' other case Close returns True with no prompt.
        If tsmiQuote_Save.Enabled Then
            'The following is only done is a quote file was successfully opened.
            If Not blnQuoteFileSaved Then
                ' A quote still named "New Quote.ezq" is saved through Save As, so the user picks
                ' a file. Any other name is saved in place.
                If m_QuoteName = "New Quote.ezq" Then
                    Select Case MessageBox.Show("Do you want to save the changes to New Quote.ezq?", "Save Changes?", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                        Case Windows.Forms.DialogResult.Yes
                            ' An exception from the save handler is shown and Close still returns
                            ' True, so closing continues without a successful save.
                            Try
                                If tsmiQuote_Save.Enabled Then tsmiQuote_SaveAs.PerformClick()
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                            End Try
                        Case Windows.Forms.DialogResult.No
                            'Don't save a new file
                        Case Windows.Forms.DialogResult.Cancel
                            Close = False
                    End Select
                Else
                    ' When the auto-save setting is "Yes", the quote is saved at once without a
                    ' prompt.
                    If AutoSaveEZPCBQuoteFile = "Yes" Then
                        tsmiQuote_Save.PerformClick()
                    Else
                        Select Case MessageBox.Show("Do you want to save the changes to " & m_QuoteName & "?", "Save Changes?", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                            Case Windows.Forms.DialogResult.Yes
                                Try
                                    tsmiQuote_Save.PerformClick()
                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                End Try
                            Case Windows.Forms.DialogResult.No
                                'Don't save a new file
                            Case Windows.Forms.DialogResult.Cancel
                                Close = False
                        End Select
                    End If
                End If
            End If
        Else
            'Don't save any changes if the quote wasn't successfully opened.
        End If

        ' This and the exit log entry run only when the control is closing.
        If Not Close Then Return Close
        ' Colour info is restored from a file in the temp directory before the exit event is
        ' logged and the post-event collection is saved.
        RestoreColorInfo(TempDirectory & "\ColorInfoToRestore.txt")

        'Save Post Event Collection to file
        cstrPostEventCollection.Add("EZPCBQuote Exited on " & System.DateTime.Now.ToString)
        ' The saved collection holds both the startup entry from Initialize and this exit entry.
        SavePostEventCollectionToFile()
        Return Close

    End Function

#End Region

End Class
