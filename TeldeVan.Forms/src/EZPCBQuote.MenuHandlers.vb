' Routes the quote control's menu-item, toolbar-button and tree-view events to the quote, setup,
' display, tool and help operations defined elsewhere in the class. Each click handler casts its
' sender and selects on the control's Name, so renaming a menu item or button in the designer
' sends its clicks to the Case Else alert. The file open and save paths share the m_QuoteFileName,
' LastLoadedEZPCBQuoteFileName and strMyQuoteFilesDirectory fields. Save As writes the chosen
' folder back to the config file, which is where the next Open dialog starts. The two tree
' handlers recolour a folder node from the largest image index among its children.
Option Explicit On

Imports System.IO

Partial Public Class EZPCBQuote
    Inherits System.Windows.Forms.UserControl

#Region " Variables "


#End Region

#Region " Controls "
#End Region

#Region " Menu Handlers "
    ''' <summary>
    ''' Handles every Quote menu item. Each branch either finishes inside its Case or returns early,
    ''' so nothing runs after the Select.
    ''' </summary>
    Private Sub tsmiQuote_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        Dim tsmi As ToolStripMenuItem
        tsmi = CType(sender, ToolStripMenuItem)

        Select Case tsmi.Name
            Case "tsmiQuote_New"
                StartNewQuote()
            Case "tsmiQuote_Open"
                ' The dialog opens in strMyQuoteFilesDirectory, the folder that Save As last
                ' stored.
                Dim objOFD As New OpenFileDialog

                'Following line re-enabled 9/29/13:
                objOFD.InitialDirectory = strMyQuoteFilesDirectory

                objOFD.Filter = "Smart DFM Files (*.ezq)|*.ezq|All Files (*.*)|*.*"
                Select Case objOFD.ShowDialog()

                    Case DialogResult.OK
                        ' QuoteFileName is set before the file is read, so the rule page that the
                        ' read shows gets the chosen name. A failed read puts the current name
                        ' back. The next lines read m_QuoteFileName, so they depend on the
                        ' property setter storing the name there.
                        Dim strCurrentQuoteFileName As String = m_QuoteFileName
                        QuoteFileName = objOFD.FileName
                        Try
                            Dim strResult As String = ""
                            '*** changed following line to read masterbin file instead of rule File:
                            strResult = ReadMasterBinFile(m_QuoteFileName)
                            If strResult <> "OK" Then
                                MessageBox.Show("Smart DFM could not open the file called:" & vbCrLf & vbCrLf & _
                                "" & m_QuoteFileName & "" & vbCrLf & vbCrLf & _
                                "The format of the file was not recognized.", "Invalid File Format", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                QuoteFileName = strCurrentQuoteFileName
                                Return
                            Else
                                ' Only the "CheckMyDesign" open mode loads the design file as a
                                ' second step, and only after the master binary file has read
                                ' successfully.
                                If m_EZQOpenMode = "CheckMyDesign" Then
                                    OpenCheckMyDesignFile(m_QuoteFileName)
                                End If

                            End If

                        Catch ex As Exception
                            ' An exception is only shown to the user. The earlier name restore
                            ' runs only when the read returns a result other than "OK".
                            MessageBox.Show(ex.Message)
                        End Try
                    Case DialogResult.Cancel
                        Return
                End Select


            ' Unlike Open, this path changes QuoteFileName only after the read succeeds. A failed
            ' read leaves the current quote name as it was. An empty last-used name does nothing.
            Case "tsmiQuote_OpenLastUsed"
                If LastLoadedEZPCBQuoteFileName <> "" Then
                    If File.Exists(LastLoadedEZPCBQuoteFileName) Then

                        Try
                            Dim strResult As String = ""
                            '*** changed following line to read masterbin file instead of rule File:
                            strResult = ReadMasterBinFile(LastLoadedEZPCBQuoteFileName)

                            If strResult <> "OK" Then
                                Return
                            Else
                                QuoteFileName = LastLoadedEZPCBQuoteFileName
                                If m_EZQOpenMode = "CheckMyDesign" Then
                                    OpenCheckMyDesignFile(m_QuoteFileName)
                                End If

                            End If

                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try
                    Else
                        Select Case MessageBox.Show("Cannot find ""Last Used"" file." & vbCrLf & vbCrLf & _
                                                     "Would you like to search for the file?", "Last Used File Not Found", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            Case DialogResult.Yes
                                ' PerformClick raises the Open item's Click event, so the user
                                ' falls through to the normal file dialog path.
                                tsmiQuote_Open.PerformClick()
                            Case DialogResult.No
                                ' Declining the search resets the quote to the default name inside
                                ' the current quote folder.
                                QuoteFileName = strMyQuoteFilesDirectory & "\New Quote.ezq"
                                Return
                        End Select
                    End If
                End If

            Case "tsmiQuote_RetrieveFromServer"
                MessageBox.Show("Not Yet Implemented", "Feature Not Available", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Case "tsmiQuote_UnlockJob"
                ' UnlockSmartDFMJob reports its outcome as a string. "OK", "Invalid Extension" and
                ' the SQL-connection string show nothing here. Any string without its own Case
                ' reaches the Case Else alert.
                Dim strResult As String = UnlockSmartDFMJob()
                Select Case strResult
                    Case "OK"
                    Case "Invalid Extension"
                    Case "Zip Format Not Supported"
                        MessageBox.Show("Unlocking .zip files is not yet supported." & vbCrLf & vbCrLf & _
                                        "Please unzip the file manually.", "Zip Format Not Yet Supported", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Case "Job Number Not Found"
                        MessageBox.Show("The Job Number of the file you are trying" & vbCrLf & _
                                        "to unlock was not found on the TeldeVan Server." & vbCrLf & vbCrLf & _
                                        "You cannot unlock this file." & vbCrLf & vbCrLf & _
                                        "Please contact TeldeVan Technical Support.", _
                                        "Job Number Not Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Case "Invalid Locking Code"
                        MessageBox.Show("Your locking code is invalid." & vbCrLf & vbCrLf & _
                            "Please insert a valid TeldeVan dongle.", "Invalid Locking Code", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Case "Invalid Hash Code"
                        MessageBox.Show("The .ezq file you are trying to unlock" & vbCrLf & _
                                        "has been changed from when it was" & vbCrLf & _
                                        "originally saved." & vbCrLf & vbCrLf & _
                                        "You cannot unlock this file." & vbCrLf & vbCrLf & _
                                        "Please contact TeldeVan Technical Support.", _
                                        "Job File Does Not Match Original File", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Case "Exeption During SQL Connection"

                    Case Else
                        MessageBox.Show("Additional cases need to be handled in EZPCBQuote; tsmiQuote_UnlockJob", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Select

            Case "tsmiQuote_Save"
                SaveEZQFile()

            Case "tsmiQuote_SaveAs"
                ' Pre-fills the Save As dialog with the current quote's folder and name, or with
                ' the default quote folder when no file name is set yet.
                Dim objSFD As New SaveFileDialog

                'Following line commented out 9/29 - but re-enabled on 10/9 after further checking...
                objSFD.Filter = "Smart DFM Files (*.ezq)|*.ezq|All Files (*.*)|*.*"

                If m_QuoteFileName <> "" Then
                    objSFD.InitialDirectory = Path.GetDirectoryName(m_QuoteFileName)
                    ' This comparison is case-sensitive, unlike the ToLower check after the
                    ' dialog. For a current file "C:\Q\board.EZQ", GetExtension returns ".EZQ", so
                    ' ".ezq" is appended to m_QuoteName.
                    If Path.GetExtension(m_QuoteFileName) = ".ezq" Then
                        objSFD.FileName = m_QuoteName
                    Else
                        objSFD.FileName = m_QuoteName & ".ezq"
                    End If
                Else
                    objSFD.InitialDirectory = strMyQuoteFilesDirectory
                End If
                ' A quote still carrying the default name gets a suggested name from NameQuote,
                ' which replaces anything set above.
                If m_QuoteName = "New Quote.ezq" Then
                    objSFD.FileName = NameQuote()
                End If

                Select Case objSFD.ShowDialog()
                    Case DialogResult.OK
                        Dim strFileName As String
                        strFileName = objSFD.FileName
                        ' Forces the .ezq extension. "C:\Q\job.txt" becomes "C:\Q\job.ezq", and
                        ' "C:\Q\job" (empty extension) also becomes "C:\Q\job.ezq". "job.EZQ" is
                        ' kept as typed.
                        If Path.GetExtension(strFileName).ToLower = ".ezq" Then
                            QuoteFileName = strFileName
                        Else
                            QuoteFileName = Path.GetDirectoryName(strFileName) & "\" & Path.GetFileNameWithoutExtension(strFileName) & ".ezq"
                        End If

                        'This block of code added, copied from within btnQuote_Save_Click event.
                        Dim strSelectedNodeName As String = strPreviouslySelectedNodeName
                        Try
                            'changed following from rule file to masterbin file:
                            SaveMasterBinaryFile(m_QuoteFileName, strSelectedNodeName)

                            ' Updated only after a successful save, so Open Last Used then points
                            ' at this file.
                            LastLoadedEZPCBQuoteFileName = m_QuoteFileName

                            ' The saved file's folder becomes the default quote folder and is
                            ' persisted right away, so Open starts there next time.
                            strMyQuoteFilesDirectory = Path.GetDirectoryName(m_QuoteFileName)
                            SaveConfigFile(strSavedSettingsFileName, False)

                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                            Return
                        End Try

                    Case DialogResult.Cancel
                        Return
                End Select

            Case "tsmiQuote_StartOver"
                ' The quote is reset before DoDFM is told about the new quote.
                InitializeQuote()
                DoDFM("NewQuote")

            Case "tsmiQuote_Start"
                StartQuote()

            Case "tsmiQuote_Print"

            Case "tsmiQuote_PrintPreview"


            Case "tsmiQuote_WorkOffline"
                Dim strCurrentVendor As String = SelectedPCBVendor.Name
                ' While the item is unchecked, Initialize runs with
                ' blnIgnoreSavedWorkOfflineSetting set, so it skips the stored work-offline value.
                ' The flag is cleared again straight after, so later Initialize calls use the
                ' saved setting again.
                If tsmiQuote_WorkOffline.Checked = False Then
                    blnIgnoreSavedWorkOfflineSetting = True
                    Initialize("")
                    blnIgnoreSavedWorkOfflineSetting = False
                Else
                End If

            Case "tsmiQuote_Exit"
                DoDFM("DFMCancel")

            Case Else
                MessageBox.Show("Additional cases need to be handled in EZPCBQuote; tsmiQuote_Click;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select

    End Sub

    ''' <summary>
    ''' Handles the Setup menu items. Only the colour, split-screen and restore items have logic of
    ''' their own here.
    ''' </summary>
    Private Sub tsmiSetup_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        Dim tsmi As ToolStripMenuItem
        tsmi = CType(sender, ToolStripMenuItem)

        Select Case tsmi.Name
            Case "tsmiSetup_Options"
                PerformSetup_Options()

            Case "tsmiSetup_ColorPreferences"
                Dim fColorPreferences As New ColorPreferences
                ' The colour dialog gets the current m_ColorPreferences. It reports changes back
                ' through SetEZPCBQuoteProperty_Event.
                fColorPreferences.g_ColorPreferences = m_ColorPreferences
                AddHandler fColorPreferences.SetEZPCBQuoteProperty_Event, AddressOf Me.SetEZPCBQuoteProperty_EventRaised_From_ColorPreferences
                fColorPreferences.ShowDialog()
                ' The handler is attached only while the modal dialog is open, so a closed dialog
                ' instance cannot keep calling back into this control.
                RemoveHandler fColorPreferences.SetEZPCBQuoteProperty_Event, AddressOf Me.SetEZPCBQuoteProperty_EventRaised_From_ColorPreferences

            Case "tsmiSetup_SplitScreenView"
                ' Tiling is requested only when the item ends up checked. Unchecking it sends
                ' nothing.
                If tsmi.Checked = True Then
                    Try
                        DoDFM("TileEZPCBQuote, 716")
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                End If

            Case "tsmiSetup_RestoreFactoryDefaults"
                Select Case MessageBox.Show("If you select ""Yes"", this operation will restore all Smart DFM settings to their default value." & vbCrLf & vbCrLf & _
                                            "Warning - Save your data file before performing this operation!" & vbCrLf & vbCrLf & _
                                            "Are you sure you want to restore factory defaults?", "Restore Factory Defaults", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)

                    ' Only an explicit Yes restores the defaults. No and closing the box both
                    ' leave the settings unchanged.
                    Case DialogResult.Yes
                        RestoreFactoryDefaults()

                    Case DialogResult.No

                End Select

            Case Else
                MessageBox.Show("Additional cases need to be handled in EZPCBQuote; tsmiSetup_Click;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub

    ''' <summary>
    ''' Handles the Show menu items for rule navigation, the quote window and the diagnostic file.
    ''' </summary>
    Private Sub tsmiShow_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        Dim tsmi As ToolStripMenuItem
        tsmi = CType(sender, ToolStripMenuItem)

        Select Case tsmi.Name
            Case "tsmiShow_DFMParameters"
                Show_DFMParameters()

            Case "tsmiShow_NextRule"
                ' When the summary data comes from "AnalyzeMyDesign", Next Rule reruns the
                ' analyzer with True rather than stepping through the rule list. The Tools menu
                ' runs it with False.
                If DFMSummaryDataSource = "AnalyzeMyDesign" Then
                    RunDFMAnalyzer(True)
                Else
                    ShowNextRule(1)
                End If

            Case "tsmiShow_PrevioiusRule"
                ShowPreviousRule(1)

            Case "tsmiShow_QuoteWindow"
                ' JobNumber is cleared before connecting, so the quote service starts without the
                ' previous job number. Refresh then repaints the control.
                JobNumber = ""
                ConnectToQuoteService()
                Me.Refresh()

            Case "tsmiShow_DiagnosticFile"
                ShowDiagnosticFile()

            Case Else
                MessageBox.Show("Additional cases need to be handled in EZPCBQuote; tsmiShow_Click;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub

    ''' <summary>
    ''' Handles the Tools menu items. The report viewer and password items build their own dialogs
    ''' here.
    ''' </summary>
    Private Sub tsmiTools_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        Dim tsmi As ToolStripMenuItem
        tsmi = CType(sender, ToolStripMenuItem)

        Select Case tsmi.Name
            Case "tsmiTools_RunDFMAnalyzer"
                RunDFMAnalyzer(False)

            Case "tsmiTools_LayerReview"
                LaunchLayerReviewForm()
            Case "tsmiTools_ActivateTestRules"

            Case "tsmiTools_LoadDFMRuleSet"
                LoadDFMRuleSet()

            Case "tsmiTools_DFMReportViewer"
                ' A new viewer is created on each click and kept in the
                ' DFMDFMReportViewerAndPrinter field. Its temp directory, data source and print
                ' style are set before it is shown.
                DFMDFMReportViewerAndPrinter = New TeldeVan.DFMControls.DFMReportViewerAndPrinter
                DFMDFMReportViewerAndPrinter.TempDirectory = TempDirectory
                DFMDFMReportViewerAndPrinter.DataSource = "DFMReportFile"
                DFMDFMReportViewerAndPrinter.PrintedReportStyle = strPrintedReportStyle
                ' As with the colour dialog, the property-change handler is attached only for the
                ' duration of the modal ShowDialog call.
                AddHandler DFMDFMReportViewerAndPrinter.SetEZPCBQuoteProperty_Event, AddressOf Me.SetEZPCBQuoteProperty_EventRaised_From_DFMReportViewerAndPrinter
                DFMDFMReportViewerAndPrinter.ShowDialog()
                RemoveHandler DFMDFMReportViewerAndPrinter.SetEZPCBQuoteProperty_Event, AddressOf Me.SetEZPCBQuoteProperty_EventRaised_From_DFMReportViewerAndPrinter


            Case "tsmiTools_CreatePassword"
                Dim strMessage As String = "Please enter Password to Hash"
                Dim strPassword As String = InputBox(Prompt:=strMessage)
                ' An empty entry writes nothing. InputBox also returns an empty string when the
                ' user cancels.
                If strPassword.Length = 0 Then

                Else
                    ' Only the hash is kept, and it is written as a single line. The plain-text
                    ' password is not saved.
                    strPassword = ComputeHashCode(strPassword)
                    Dim objSaveFileDialog As New SaveFileDialog
                    objSaveFileDialog.InitialDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop)
                    objSaveFileDialog.Filter = "Text Files (*.txt)|*.txt|All Files (*.*)|*.*"
                    objSaveFileDialog.FileName = "PW.txt"
                    Dim SaveFileResults As System.Windows.Forms.DialogResult = objSaveFileDialog.ShowDialog()
                    Select Case SaveFileResults
                        ' Any result other than OK returns before a file is opened.
                        Case Windows.Forms.DialogResult.OK
                            'continue...
                        Case Else
                            Return
                    End Select
                    '*** output hashed password to file ****
                    Dim outFile As StreamWriter = Nothing

                    Try
                        ' The False argument overwrites an existing file instead of appending to
                        ' it.
                        outFile = New StreamWriter(objSaveFileDialog.FileName, False)
                        outFile.WriteLine(strPassword)
                        If outFile IsNot Nothing Then
                            outFile.Close()
                        End If

                    Catch ex As Exception
                        MessageBox.Show(ex.Message)

                    Finally
                        If outFile IsNot Nothing Then
                            outFile.Close()
                        End If
                    End Try
                End If

            Case Else
                MessageBox.Show("Additional cases need to be handled in EZPCBQuote; tsmiTools_Click;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub

    ''' <summary>
    ''' Handles the Help menu. It has no Case Else, so unknown item names are ignored silently.
    ''' </summary>
    Private Sub tsmiHelp_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        Dim tsmi As ToolStripMenuItem
        tsmi = CType(sender, ToolStripMenuItem)

        Select Case tsmi.Name
            Case "tsmiHelp_About"
                Dim ezAboutBox As New EZPCBQuoteAboutBox
                Dim thisExe As System.Reflection.Assembly
                thisExe = System.Reflection.Assembly.GetExecutingAssembly()

                ezAboutBox.FullAssemblyName = thisExe.ToString()

                ezAboutBox.EditorName = strEditorName
                ' strVMEZVersionNumber is read only after DoDFM("GetExeVersion") has run, so this
                ' call must stay ahead of the assignment below.
                DoDFM("GetExeVersion")
                ezAboutBox.VMEZVersionNumber = strVMEZVersionNumber
                ' Vendor and rule-set details are filled in only when they are selected. Otherwise
                ' those about-box fields stay unset.
                If SelectedPCBVendor IsNot Nothing Then
                    ezAboutBox.SelectedPCBVendorName = SelectedPCBVendor.Name
                End If
                If SelectedDFMRuleSet IsNot Nothing Then

                    ezAboutBox.SelectedDFMRuleSetName = SelectedDFMRuleSet.RuleSetName
                    ezAboutBox.SelectedDFMRuleSetID = SelectedDFMRuleSet.RuleSetID.ToString

                End If

                ezAboutBox.ShowDialog()

            Case "tsmiHelp_WithDFMRules"
                DisplayHelp()
        End Select
    End Sub

    ''' <summary>
    ''' The toolbar Setup buttons reuse the same routines as the Setup and Show menu items.
    ''' </summary>
    Private Sub tsbSetup_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        Dim tsb As ToolStripButton
        tsb = CType(sender, ToolStripButton)

        Select Case tsb.Name
            Case "tsbSetup_DFMParameters"
                Show_DFMParameters()
            Case "tsbSetup_Options"
                PerformSetup_Options()
            Case Else
                MessageBox.Show("Additional cases need to be handled in EZPCBQuote; tsbSetup_Click;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub

    Private Sub tsbShow_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        Dim tsb As ToolStripButton
        tsb = CType(sender, ToolStripButton)

        Select Case tsb.Name
            Case "tsbShow_DFMParameters"
                Show_DFMParameters()
            Case Else
                MessageBox.Show("Additional cases need to be handled in EZPCBQuote; tsbShow_Click;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub

    ''' <summary>
    ''' The help button has an empty Case, so its click is recognised but does nothing.
    ''' </summary>
    Private Sub tsbHelp_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        Dim tsb As ToolStripButton
        tsb = CType(sender, ToolStripButton)

        Select Case tsb.Name
            Case "tsbHelp_WithDFMRules"

            Case Else
                MessageBox.Show("Additional cases need to be handled in EZPCBQuote; tsbHelp_Click;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub

    Private Sub btnFloat_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        ' Opens the floating error dialog, passing False.
        ShowFloatingErrorDialog(False)
    End Sub


#End Region

#Region " TreeView Click Handlers "

    ''' <summary>
    ''' After a node expands, its icon becomes the open-folder icon that matches the largest
    ''' ImageIndex among its children. Which severity that is depends on the order of the DFM_Item
    ''' values.
    ''' </summary>
    Private Sub tvDFM_AfterExpand(ByVal sender As Object, ByVal tvea As System.Windows.Forms.TreeViewEventArgs)
        Dim iMaxSeverity As Integer = 0

        ' BeginUpdate and EndUpdate hold off repainting while the icon may change several times in
        ' the loop.
        tvDFM.BeginUpdate()
        For Each tn As TreeNode In tvea.Node.Nodes
            If tn.ImageIndex > iMaxSeverity Then
                iMaxSeverity = tn.ImageIndex
            End If
            ' The Select runs after each child, so the icon set after the last child reflects the
            ' running maximum over all children. A node with no children, or a maximum matching
            ' none of the four Cases, keeps its current icon.
            Select Case iMaxSeverity
                Case DFM_Item.Check_OK
                    tvea.Node.ImageIndex = DFM_Item.OpenFolder_OK
                Case DFM_Item.Question
                    tvea.Node.ImageIndex = DFM_Item.OpenFolder_Question
                Case DFM_Item.Warning
                    tvea.Node.ImageIndex = DFM_Item.OpenFolder_Warning
                Case DFM_Item.Cross_Error
                    tvea.Node.ImageIndex = DFM_Item.OpenFolder_Error
            End Select
        Next
        tvDFM.EndUpdate()
    End Sub

    ''' <summary>
    ''' Mirrors the expand handler, but sets the closed-folder icon for the same largest child
    ''' ImageIndex.
    ''' </summary>
    Private Sub tvDFM_AfterCollapse(ByVal sender As Object, ByVal tvea As System.Windows.Forms.TreeViewEventArgs)
        Dim iMaxSeverity As Integer = 0

        tvDFM.BeginUpdate()
        For Each tn As TreeNode In tvea.Node.Nodes
            If tn.ImageIndex > iMaxSeverity Then
                iMaxSeverity = tn.ImageIndex
            End If
            ' Each check uses the running maximum, so the last pass decides the icon. If no Case
            ' matches, the node's image is left unchanged.
            Select Case iMaxSeverity
                Case DFM_Item.Check_OK
                    tvea.Node.ImageIndex = DFM_Item.ClosedFolder_OK
                Case DFM_Item.Question
                    tvea.Node.ImageIndex = DFM_Item.ClosedFolder_Question
                Case DFM_Item.Warning
                    tvea.Node.ImageIndex = DFM_Item.ClosedFolder_Warning
                Case DFM_Item.Cross_Error
                    tvea.Node.ImageIndex = DFM_Item.ClosedFolder_Error
            End Select
        Next
        tvDFM.EndUpdate()
    End Sub

#End Region


End Class
