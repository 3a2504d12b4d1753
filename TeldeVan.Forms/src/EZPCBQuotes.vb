' Routes the results of an external DFM call back to the control that started it, and keeps values
' parsed from returned results files in this control's fields. DFMDone reports any status other
' than "Yes", then reads m_DFMSourceControl to choose whose ProcessDFMResults gets the result. For
' the "EZPCBQuote" source it takes a request name from the event argument and reads the returned
' file through ReadDFMResultsFile into the matching collection or field. AddEventHandlers wires
' menus, toolbar buttons, the tree view, the lower buttons and a timer to handlers shared by each
' group. The remaining members are small handlers and a hashing pass-through.
Option Explicit On
Option Strict Off
Imports System.IO
Imports System.IO.Directory
Imports System.Security.Cryptography
Imports TeldeVan.DFMControls
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Collections.ObjectModel
Imports System.Configuration.ConfigurationSettings

Partial Public Class EZPCBQuote
    Inherits System.Windows.Forms.UserControl

    Public Sub DFMDone(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)
        ' A status other than "Yes" only raises a message box; the dispatch below still runs, so
        ' every ProcessDFMResults receives failing statuses too and has to handle them itself.
        Select Case Status
            Case "Yes"
                'Proceed with DFM
            Case Else
                Dim strMsg As String
                strMsg = "VMEZ returned " & Status & vbCrLf & vbCrLf & _
                "DoDFM_EventArgument = " & DoDFM_EventArgument
                MessageBox.Show(strMsg, "Unexpected return from DFMDone", MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)
        End Select
        ' m_DFMSourceControl must already name the control that started the DFM call; an unlisted
        ' value reaches the programmer alert at the end, and the result is then dropped.
        Select Case m_DFMSourceControl
            Case "AnalyzeMyDesign"
                DFMAnalyzeMyDesign.ProcessDFMResults(Status, DoDFM_EventArgument, strReturnedFromVMEZQ)
            Case "GenerateReports"
                DFMGenerateReports.ProcessDFMResults(Status, DoDFM_EventArgument, strReturnedFromVMEZQ)
            Case "DFMReportViewerAndPrinter"
                DFMDFMReportViewerAndPrinter.ProcessDFMResults(Status, DoDFM_EventArgument, strReturnedFromVMEZQ)
            Case "DFMSummary"
                DFMDFMSummary.ProcessDFMResults(Status, DoDFM_EventArgument, strReturnedFromVMEZQ)
            Case "DFMUserControl"
                ' The length test keeps Substring(0, 16) from throwing on short arguments; an
                ' argument of exactly 16 characters is not checked and goes on to
                ' ProcessDFMResults.
                If DoDFM_EventArgument.ToString.Length > 16 Then
                    If DoDFM_EventArgument.ToString.Substring(0, 16) = "StopAfterXErrors" Then
                        ' Leaving here skips the cursor reset and Focus call at the end of
                        ' DFMDone.
                        Exit Sub
                    End If
                End If
                DFMUserControlThatRaisedDoDFM_Event.ProcessDFMResults(Status, DoDFM_EventArgument, strReturnedFromVMEZQ)
            Case "ShowNextError"
                DFMErrors.ProcessDFMResults(Status, DoDFM_EventArgument, strReturnedFromVMEZQ)
            Case "LayerReview"
                DFMLayerReview.ProcessDFMResults(Status, DoDFM_EventArgument, strReturnedFromVMEZQ)
            ' "AlignmentWizard" is matched so it avoids the alert, but nothing is done with its
            ' result.
            Case "AlignmentWizard"
            Case "EZPCBQuote" 'refers to VMEZ old header based DFM call to VMEZQ
                Dim strGenericVMEZQRequest As String = ""
                Dim strVMEZQRequest() As String
                ' The request name is the trimmed text before the first comma, so "GetUserID, 3"
                ' gives "GetUserID"; an argument with no comma is used whole and untrimmed.
                If Not DoDFM_EventArgument.IndexOf(","c) = -1 Then
                    strVMEZQRequest = DoDFM_EventArgument.Split(",")
                    strGenericVMEZQRequest = strVMEZQRequest(0).Trim
                Else
                    strGenericVMEZQRequest = DoDFM_EventArgument
                End If
                Select Case strGenericVMEZQRequest
                    Case "GetExeVersion"
                        ' The old collection is emptied before the field is pointed at whatever
                        ' ReadDFMResultsFile returns, so anything still holding the old collection
                        ' sees it empty.
                        If Not cstrDFMResults.Count = 0 Then cstrDFMResults.Clear()
                        cstrDFMResults = ReadDFMResultsFile(strReturnedFromVMEZQ)
                        Dim VMEZVersionInfo() As String
                        ' The first line is read as "version, editor name", e.g. "7.1, Name" gives
                        ' "7.1" and "Name"; with no comma neither field changes and earlier values
                        ' stay.
                        If cstrDFMResults.Count <> 0 Then
                            If cstrDFMResults(0).Contains(",") Then
                                VMEZVersionInfo = cstrDFMResults(0).Split(",")
                                strVMEZVersionNumber = VMEZVersionInfo(0).Trim
                                If VMEZVersionInfo.GetUpperBound(0) > 0 Then
                                    strEditorName = VMEZVersionInfo(1).Trim
                                End If
                            End If
                        End If

                        ' Each known editor name loads a matching image embedded in the assembly
                        ' beside this type; an unknown name shows the alert but keeps the previous
                        ' image, which is still zoomed and brought to front.
                        Select Case strEditorName
                            Case "ViewMate"
                                pboxEditorName.Image = New Bitmap(Me.GetType, "viewmate_logo.gif")
                            Case "ViewMate Deluxe"
                                pboxEditorName.Image = New Bitmap(Me.GetType, "viewmate_deluxe_logo.gif")
                            Case "ViewMate Essentials"
                                pboxEditorName.Image = New Bitmap(Me.GetType, "viewmate_essentials_logo.gif")
                            Case "ViewMate Pro"
                                pboxEditorName.Image = New Bitmap(Me.GetType, "viewmate_professional_logo.gif")
                            Case "CAMMaster Designer"
                                pboxEditorName.Image = New Bitmap(Me.GetType, "cammasterdesigner.jpg")
                            Case Else
                                MessageBox.Show("Additional cases need to be handled in EZPCBQuote; DFMDone.", _
                                                "Alert to programmer", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Select
                        pboxEditorName.SizeMode = PictureBoxSizeMode.Zoom
                        pboxEditorName.BringToFront()
                    Case "GetUserID"
                        If Not cstrDFMResults.Count = 0 Then cstrDFMResults.Clear()
                        cstrDFMResults = ReadDFMResultsFile(strReturnedFromVMEZQ)
                        ' Line 0 is the DFM version info and line 1 the user ID, as the rule controls read it.
                        If cstrDFMResults.Count > 1 Then
                            ' With fewer than two lines strMyUserID keeps its earlier value.
                            strMyUserID = cstrDFMResults(1).Trim
                        End If
                    Case "GetDongleLockingCode"
                        If Not cstrDFMResults.Count = 0 Then cstrDFMResults.Clear()
                        cstrDFMResults = ReadDFMResultsFile(strReturnedFromVMEZQ)

                        If Not cstrDFMResults.Count = 0 Then
                            Dim strMySplitDongleData() As String
                            ' The first line is split on "-"; e.g. "100-5" sets both the ID and
                            ' the locking code to "100-5", "100-0" clears the ID but keeps "100-0"
                            ' as the locking code, and an empty first part clears both.
                            strMySplitDongleData = cstrDFMResults(0).Split("-")
                            If strMySplitDongleData.GetUpperBound(0) > -1 Then
                                Dim strCAMMasterExists As String
                                strCAMMasterExists = strMySplitDongleData(0).Trim
                                ' Any first part other than "" or "100", or "100" with no second
                                ' part, leaves both fields unchanged.
                                Select Case strCAMMasterExists
                                    Case ""
                                        strCAMMasterID = ""
                                        strMyLockingCode = ""
                                    Case "100"
                                        If strMySplitDongleData.GetUpperBound(0) > 0 Then
                                            If strMySplitDongleData(1).Trim <> "0" Then
                                                strCAMMasterID = cstrDFMResults(0).Trim
                                                strMyLockingCode = cstrDFMResults(0).Trim
                                            Else
                                                strCAMMasterID = ""
                                                strMyLockingCode = cstrDFMResults(0).Trim
                                            End If
                                        End If
                                End Select
                            Else
                                strCAMMasterID = ""
                                strMyLockingCode = ""
                            End If
                        End If
                    Case "GetElementCounts"
                        If Not cstrDFMResults.Count = 0 Then cstrDFMResults.Clear()
                        ' The element counts are only stored in cstrDFMResults; nothing here
                        ' parses them.
                        cstrDFMResults = ReadDFMResultsFile(strReturnedFromVMEZQ)
                    Case "GetRGBColorPalette"
                        If Not cstrColorPaletteToRestore.Count = 0 Then cstrColorPaletteToRestore.Clear()
                        ' Palette, layer colors and layer names each get their own collection, so
                        ' later requests that reuse cstrDFMResults do not overwrite them.
                        cstrColorPaletteToRestore = ReadDFMResultsFile(strReturnedFromVMEZQ)
                    Case "GetLayerColors"
                        If Not cstrLayerColors.Count = 0 Then cstrLayerColors.Clear()
                        cstrLayerColors = ReadDFMResultsFile(strReturnedFromVMEZQ)
                    Case "GetF10LayerNames"
                        If Not cstrLayerNames.Count = 0 Then cstrLayerNames.Clear()
                        cstrLayerNames = ReadDFMResultsFile(strReturnedFromVMEZQ)
                End Select
            Case Else
                MessageBox.Show("Additional cases need to be handled in EZPCBQuote; DFMDone;", _
                        "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
        ' Every path except the early StopAfterXErrors exit ends by restoring the arrow cursor and
        ' focusing this control.
        Me.Cursor = Cursors.Arrow
        Me.Focus()
    End Sub
    Public Sub CursorPosition(ByVal strCursorPosition As String)
        ' Shows the received position text as is in a message box.
        MessageBox.Show(strCursorPosition)
    End Sub

    Public Function ComputeHC(ByVal abytDataToHash As Byte()) As Byte()
        Dim abytHash As Byte()
        ' The bytes go straight to ComputeHashCode and its result is returned unchanged, giving
        ' public access to that hash.
        abytHash = ComputeHashCode(abytDataToHash)
        Return abytHash
    End Function

    ''' <summary>
    ''' Must run only once per instance: AddHandler attaches again on each call, so a second call
    ''' would make every click fire its handler twice. Items in one group share a handler, which
    ''' must tell senders apart by Name.
    ''' </summary>
    Private Sub AddEventHandlers()
        '// Set to Report Progess and Support Cancellation
        bwPostEvent.WorkerReportsProgress = True
        bwPostEvent.WorkerSupportsCancellation = True

        AddHandler tmrPostEvent.Elapsed, AddressOf tmrPE_Elapsed

        AddHandler Me.MouseEnter, AddressOf Me_MouseEnter

        '// Menu items
        '//File
        AddHandler tsmiQuote_New.Click, AddressOf tsmiQuote_Click
        AddHandler tsmiQuote_Open.Click, AddressOf tsmiQuote_Click
        AddHandler tsmiQuote_OpenLastUsed.Click, AddressOf tsmiQuote_Click
        AddHandler tsmiQuote_RetrieveFromServer.Click, AddressOf tsmiQuote_Click
        AddHandler tsmiQuote_UnlockJob.Click, AddressOf tsmiQuote_Click
        AddHandler tsmiQuote_Save.Click, AddressOf tsmiQuote_Click
        AddHandler tsmiQuote_SaveAs.Click, AddressOf tsmiQuote_Click
        AddHandler tsmiQuote_Start.Click, AddressOf tsmiQuote_Click
        AddHandler tsmiQuote_StartOver.Click, AddressOf tsmiQuote_Click
        AddHandler tsmiQuote_Print.Click, AddressOf tsmiQuote_Click
        AddHandler tsmiQuote_PrintPreview.Click, AddressOf tsmiQuote_Click
        AddHandler tsmiQuote_WorkOffline.Click, AddressOf tsmiQuote_Click
        AddHandler tsmiQuote_Exit.Click, AddressOf tsmiQuote_Click

        '//Setup
        AddHandler tsmiSetup_Options.Click, AddressOf tsmiSetup_Click
        AddHandler tsmiSetup_ColorPreferences.Click, AddressOf tsmiSetup_Click
        AddHandler tsmiSetup_SplitScreenView.Click, AddressOf tsmiSetup_Click
        AddHandler tsmiSetup_RestoreFactoryDefaults.Click, AddressOf tsmiSetup_Click

        '// Show
        AddHandler tsmiShow_DFMParameters.Click, AddressOf tsmiShow_Click
        AddHandler tsmiShow_NextRule.Click, AddressOf tsmiShow_Click
        AddHandler tsmiShow_PrevioiusRule.Click, AddressOf tsmiShow_Click
        AddHandler tsmiShow_QuoteWindow.Click, AddressOf tsmiShow_Click
        AddHandler tsmiShow_DiagnosticFile.Click, AddressOf tsmiShow_Click

        '// Tools
        AddHandler tsmiTools_RunDFMAnalyzer.Click, AddressOf tsmiTools_Click
        AddHandler tsmiTools_LayerReview.Click, AddressOf tsmiTools_Click
        AddHandler tsmiTools_ActivateTestRules.Click, AddressOf tsmiTools_Click
        AddHandler tsmiTools_LoadDFMRuleSet.Click, AddressOf tsmiTools_Click
        AddHandler tsmiTools_DFMReportViewer.Click, AddressOf tsmiTools_Click
        AddHandler tsmiTools_CreatePassword.Click, AddressOf tsmiTools_Click

        '// Help
        AddHandler tsmiHelp_WithDFMRules.Click, AddressOf tsmiHelp_Click
        AddHandler tsmiHelp_About.Click, AddressOf tsmiHelp_Click

        'Progress Log
        AddHandler tsmiSaveLog.Click, AddressOf tsmiProgressLog_Click

        '// Toolstrip Buttons 
        AddHandler tsbDFMCheckList_ExpandAll.Click, AddressOf tsbDFMCheckList_Click
        AddHandler tsbDFMCheckList_CollapseAll.Click, AddressOf tsbDFMCheckList_Click
        AddHandler tsbDFMCheckList_IgnoreDFMErrors.Click, AddressOf tsbDFMCheckList_Click
        AddHandler tsbDFMCheckList_SendMyFileToTeldeVan.Click, AddressOf tsbDFMCheckList_Click
        '//Treeview
        AddHandler tvDFM.AfterExpand, AddressOf tvDFM_AfterExpand
        AddHandler tvDFM.AfterCollapse, AddressOf tvDFM_AfterCollapse
        AddHandler tvDFM.BeforeSelect, AddressOf tvDFM_BeforeSelect
        AddHandler tvDFM.AfterSelect, AddressOf tvDFM_AfterSelect

        '// Lower buttons
        AddHandler btnNext.Click, AddressOf btnButton_Click
        AddHandler btnBack.Click, AddressOf btnButton_Click
        AddHandler btnStart.Click, AddressOf btnButton_Click
        AddHandler btnStartOver.Click, AddressOf btnButton_Click
        AddHandler btnExit.Click, AddressOf btnButton_Click
        AddHandler btnRunDFM.Click, AddressOf btnButton_Click
        AddHandler btnSendToTeldeVan.Click, AddressOf btnButton_Click
        AddHandler btnIgnoreErrors.Click, AddressOf btnButton_Click

        AddHandler btnFloat.Click, AddressOf btnFloat_Click

        AddHandler ctxmsLogIn.ItemClicked, AddressOf ctsmiLogIn_ItemClick


    End Sub
    Private Sub Me_MouseEnter(ByVal sender As Object, ByVal ea As EventArgs)
        ' Each time the pointer enters, the control repaints and takes focus.
        Me.Refresh()
        Me.Focus()
    End Sub

    Private Sub lblDFMTitle_TextChanged(ByVal sender As Object, ByVal ea As EventArgs)
        ' Shows the label's new text in a message box on each change.
        MessageBox.Show("lblDFMTitle.Text = " & lblDFMTitle.Text)
    End Sub

    Private Sub tsmiProgressLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim tsmi As ToolStripMenuItem
        ' CType throws InvalidCastException if the sender is not a ToolStripMenuItem; of the
        ' names, only "tsmiSaveLog" does anything.
        tsmi = CType(sender, ToolStripMenuItem)
        Select Case tsmi.Name
            Case "tsmiSaveLog"
                SaveProgressLogFile()
        End Select
    End Sub

    Private Sub tsbQuote_Click(ByVal sender As Object, ByVal ea As EventArgs)
        Dim tsbtn As ToolStripButton
        ' With Option Strict Off this assignment converts at run time and throws if the sender is
        ' not a ToolStripButton; names not listed below are ignored.
        tsbtn = sender
        Select Case tsbtn.Name
            Case "tsbInitializeQuote"
                ' The quote is initialized before DoDFM is asked for "NewQuote", so that request
                ' runs against fresh quote state.
                InitializeQuote()
                DoDFM("NewQuote")
            Case "tsbStartQuote"
                StartQuote()
            Case "tsbPauseQuote"
                PauseQuote()
            Case "tsbStopQuote"
                StopQuote()
        End Select
    End Sub

    Private Sub tsbRunDFMAnalyzer_Click(ByVal sender As System.Object, ByVal ea As EventArgs)
        ' This handler always runs the analyzer with AutoStart off.
        RunDFMAnalyzer(False)
    End Sub

End Class
