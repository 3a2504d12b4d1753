' Writes the control's settings file, resolves and creates its working folders, stages DFM rule
' sets while vendor and rule data is fetched from the server, and records new jobs in the server's
' NewJobs table. BuildPCBVendorsCollection moves or copies rule sets into a staging folder before
' any server call, then either deletes the staging copy after a good download or copies it back
' into strDFMRulesDirectory. GetNewJobNumber inserts a NewJobs row and returns its JobNumber.
' StoreHashCodeOnServer and StoreQuoteParametersOnServer then update that same row by JobNumber,
' so they need a number GetNewJobNumber has already returned.
Imports TeldeVan.DFMControls
Imports System.IO
Imports System.Security
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.Net.Mail
Imports System.Web.Services
Imports System.Web.Services.Protocols

Partial Public Class EZPCBQuote
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Overwrites strFileNameToSave with a header block followed by one "key = value" line per
    ''' setting, framed by "Start, Application Settings" and "End, Application Settings". When
    ''' blnSaveEmptyFile is True, the same keys are written in the same order but every value is
    ''' blank, which gives a template with no current values.
    ''' </summary>
    Private Sub SaveConfigFile(ByVal strFileNameToSave As String, ByVal blnSaveEmptyFile As Boolean)
        Dim blnLogAllSmartDFMActivity As Boolean = True
        ' The parent folder is created first because StreamWriter does not create missing folders.
        ' If creation fails, only the exception message is shown.
        Dim strDirectory As String = Path.GetDirectoryName(strFileNameToSave)

        If Not Directory.Exists(strDirectory) Then
            Try
                Directory.CreateDirectory(strDirectory)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If

        ' A StreamWriter opened with only a path replaces any existing file rather than appending
        ' to it.
        Dim swWriteToFile As New StreamWriter(strFileNameToSave)

        Try
        swWriteToFile.WriteLine("TeldeVan EZPCBQuote Configuration File")
        swWriteToFile.WriteLine(Now.ToLongDateString & ", " & Now.ToLongTimeString)
        swWriteToFile.WriteLine("ViewMasterEZ Version = " & Application.ProductVersion)
        ' Assembly.FullName has the form "Name, Version=x.y.z.w, Culture=..., PublicKeyToken=...".
        ' The second comma-separated part, trimmed, is "Version=x.y.z.w", and splitting that on
        ' "=" leaves "x.y.z.w".
        Dim strEZPCBQuoteVersion As String = System.Reflection.Assembly.GetExecutingAssembly().FullName
        ' The class-level array astrNextParts is reused here, so whatever it held before this call
        ' is replaced.
        astrNextParts = strEZPCBQuoteVersion.Split(CChar(","))
        Dim astrVersion() As String = astrNextParts(1).Trim.Split(CChar("="))
        strEZPCBQuoteVersion = astrVersion(1).Trim
        swWriteToFile.WriteLine("EZPCBQuote Version = " & strEZPCBQuoteVersion)
        swWriteToFile.WriteLine()
        swWriteToFile.WriteLine("Start, Application Settings")

        ' The False and True branches must list the same keys in the same order, so a file saved
        ' either way has the same layout.
        Select Case blnSaveEmptyFile
            Case False
                swWriteToFile.WriteLine("strTempDirectory = " & strTempDirectory)
                swWriteToFile.WriteLine("strDFMBinFilesDirectory = " & strDFMBinFilesDirectory)
                swWriteToFile.WriteLine("strDirectToFloor_LockedFilesDirectory = " & strDirectToFloor_LockedFilesDirectory)
                swWriteToFile.WriteLine("strDFMRulesDirectory = " & strDFMRulesDirectory)
                swWriteToFile.WriteLine("strMyQuoteFilesDirectory = " & strMyQuoteFilesDirectory)
                swWriteToFile.WriteLine("strMyBinFilesDirectory = " & strMyBinFilesDirectory)
                swWriteToFile.WriteLine("strReportDirectory = " & strReportDirectory)
                ' CheckState.ToString writes "Checked", "Unchecked" or "Indeterminate", not True
                ' or False. The Boolean fields written below produce "True" or "False".
                swWriteToFile.WriteLine("tsmiQuote_WorkOffline = " & tsmiQuote_WorkOffline.CheckState.ToString)
                swWriteToFile.WriteLine("AnalyzeMyDesign = " & blnAnalyzeMyDesign.ToString)
                swWriteToFile.WriteLine("DontShowAgainUntil = " & strDontShowAgainUntil)
                swWriteToFile.WriteLine("blnShowInsertEdgeClearanceWarning = " & blnShowInsertEdgeClearanceWarning.ToString)
                swWriteToFile.WriteLine("optAutoOrManual = " & AutoOrManual)
                swWriteToFile.WriteLine("StopAfterXErrors = " & strStopAfterXErrors)
                swWriteToFile.WriteLine("strStopAfter = " & strStopAfter)
                swWriteToFile.WriteLine("StopOnSilkScreenWarnings = " & StopOnSilkScreenWarnings)
                swWriteToFile.WriteLine("StopOnSolderMaskWarnings = " & StopOnSolderMaskWarnings)
                swWriteToFile.WriteLine("AutoSaveEZPCBQuoteFile = " & AutoSaveEZPCBQuoteFile)
                swWriteToFile.WriteLine("AutoLoadLastLoadedEZPCBQuoteFile = " & AutoLoadLastLoadedEZPCBQuoteFile)
                swWriteToFile.WriteLine("AutoCorrectDrillVoids = " & AutoCorrectDrillVoids)
                swWriteToFile.WriteLine("AutomaticallyMaximizeQuoteWindow = " & AutomaticallyMaximizeQuoteWindow)
                swWriteToFile.WriteLine("LastLoadedEZPCBQuoteFileName = " & LastLoadedEZPCBQuoteFileName)
                ' TouchPad is saved as RalneRio; only the saved line changes, the selected vendor keeps its name.
                swWriteToFile.WriteLine("SelectedVendorName = " & If(SelectedPCBVendor.Name = "TouchPad", "RalneRio", SelectedPCBVendor.Name))
                swWriteToFile.WriteLine("SelectedDFMRuleSetName = " & SelectedDFMRuleSet.RuleSetName)
                swWriteToFile.WriteLine("strLayerReviewLocation = " & strLayerReviewLocation)
                swWriteToFile.WriteLine("strQuoteBrowserLocation = " & strQuoteBrowserLocation)
                swWriteToFile.WriteLine("strQuoteBrowserSize = " & strQuoteBrowserSize)
                swWriteToFile.WriteLine("SelectedGeographicRegion = " & SelectedGeographicRegion)
                swWriteToFile.WriteLine("ColorPreferences = " & m_ColorPreferences)
                swWriteToFile.WriteLine("FloatingDialogLocation = " & m_FloatingDialogLocation)
                swWriteToFile.WriteLine("VendorID = " & m_VendorID)
                swWriteToFile.WriteLine("ElitePartnerUserName = " & m_ElitePartnerUserName)
                swWriteToFile.WriteLine("EZQMFG_ID = " & m_EZQMFG_ID)
                swWriteToFile.WriteLine("FavoritePCBManufacturerIDs = " & m_FavoritePCBManufacturerIDs)
                swWriteToFile.WriteLine("MyQuoteReturnEmailAddresses = " & m_MyQuoteReturnEmailAddresses)
                swWriteToFile.WriteLine("RFQDefaultBoardQty_0 = " & m_RFQDefaultBoardQty_0)
                swWriteToFile.WriteLine("RFQDefaultBoardQty_1 = " & m_RFQDefaultBoardQty_1)
                swWriteToFile.WriteLine("RFQDefaultDelivery_0 = " & m_RFQDefaultDelivery_0)
                swWriteToFile.WriteLine("RFQDefaultDelivery_1 = " & m_RFQDefaultDelivery_1)
                swWriteToFile.WriteLine("ReturnQuoteVia = " & m_ReturnQuoteVia)
                swWriteToFile.WriteLine("AnalyzeMyDesignSaveDirectory = " & m_AnalyzeMyDesignSaveDirectory)
                swWriteToFile.WriteLine("strGraphicsSketchLayerNumbers = " & strGraphicsSketchLayerNumbers)
                swWriteToFile.WriteLine("strGraphicSketchParameters = " & strGraphicSketchParameters)
                swWriteToFile.WriteLine("strExcelQuoteParametersFileName = " & strExcelQuoteParametersFileName)
                swWriteToFile.WriteLine("strPrintedReportStyle = " & strPrintedReportStyle)
                swWriteToFile.WriteLine("strUploadJobToTeldeVan = " & strUploadJobToTeldeVan)
                swWriteToFile.WriteLine("blnOKToUploadFilesToTeldeVan = " & blnOKToUploadFilesToTeldeVan.ToString)
                swWriteToFile.WriteLine("blnAutomaticallyGetAnInstantQuote = " & blnAutomaticallyGetAnInstantQuote.ToString)
                swWriteToFile.WriteLine("strSmartDFMUserName = " & strSmartDFMUserName)
                swWriteToFile.WriteLine("strSmartDFMEmailAddress = " & strSmartDFMEmailAddress)
                swWriteToFile.WriteLine("strDontShowBudgetaryQuoteOnly = " & strDontShowBudgetaryQuoteOnly)
            ' Template branch: every key from the False branch is kept, but its value is left
            ' empty.
            Case True
                swWriteToFile.WriteLine("strTempDirectory = ")
                swWriteToFile.WriteLine("strDFMBinFilesDirectory = ")
                swWriteToFile.WriteLine("strDirectToFloor_LockedFilesDirectory = ")
                swWriteToFile.WriteLine("strDFMRulesDirectory = ")
                swWriteToFile.WriteLine("strMyQuoteFilesDirectory = ")
                swWriteToFile.WriteLine("strMyBinFilesDirectory = ")
                swWriteToFile.WriteLine("strReportDirectory = ")
                swWriteToFile.WriteLine("tsmiQuote_WorkOffline = ")
                swWriteToFile.WriteLine("AnalyzeMyDesign = ")
                swWriteToFile.WriteLine("DontShowAgainUntil = ")
                swWriteToFile.WriteLine("blnShowInsertEdgeClearanceWarning = ")
                swWriteToFile.WriteLine("optAutoOrManual = ")
                swWriteToFile.WriteLine("StopAfterXErrors = ")
                swWriteToFile.WriteLine("strStopAfter = ")
                swWriteToFile.WriteLine("StopOnSilkScreenWarnings = ")
                swWriteToFile.WriteLine("StopOnSolderMaskWarnings = ")
                swWriteToFile.WriteLine("AutoSaveEZPCBQuoteFile = ")
                swWriteToFile.WriteLine("AutoLoadLastLoadedEZPCBQuoteFile = ")
                swWriteToFile.WriteLine("AutoCorrectDrillVoids = ")
                swWriteToFile.WriteLine("AutomaticallyMaximizeQuoteWindow = ")
                swWriteToFile.WriteLine("LastLoadedEZPCBQuoteFileName = ")
                swWriteToFile.WriteLine("SelectedVendorName = ")
                swWriteToFile.WriteLine("SelectedDFMRuleSetName = ")
                swWriteToFile.WriteLine("strLayerReviewLocation = ")
                swWriteToFile.WriteLine("strQuoteBrowserLocation = ")
                swWriteToFile.WriteLine("strQuoteBrowserSize = ")
                swWriteToFile.WriteLine("SelectedGeographicRegion = ")
                swWriteToFile.WriteLine("ColorPreferences = ")
                swWriteToFile.WriteLine("FloatingDialogLocation = ")
                swWriteToFile.WriteLine("VendorID = ")
                swWriteToFile.WriteLine("ElitePartnerUserName = ")
                swWriteToFile.WriteLine("EZQMFG_ID = ")
                swWriteToFile.WriteLine("FavoritePCBManufacturerIDs = ")
                swWriteToFile.WriteLine("MyQuoteReturnEmailAddresses = ")
                swWriteToFile.WriteLine("RFQDefaultBoardQty_0 = ")
                swWriteToFile.WriteLine("RFQDefaultBoardQty_1 = ")
                swWriteToFile.WriteLine("RFQDefaultDelivery_0 = ")
                swWriteToFile.WriteLine("RFQDefaultDelivery_1 = ")
                swWriteToFile.WriteLine("ReturnQuoteVia = ")
                swWriteToFile.WriteLine("AnalyzeMyDesignSaveDirectory = ")
                swWriteToFile.WriteLine("strGraphicsSketchLayerNumbers = ")
                swWriteToFile.WriteLine("strGraphicSketchParameters = ")
                swWriteToFile.WriteLine("strExcelQuoteParametersFileName = ")
                swWriteToFile.WriteLine("strPrintedReportStyle = ")
                swWriteToFile.WriteLine("strUploadJobToTeldeVan = ")
                swWriteToFile.WriteLine("blnOKToUploadFilesToTeldeVan = ")
                swWriteToFile.WriteLine("blnAutomaticallyGetAnInstantQuote = ")
                swWriteToFile.WriteLine("strSmartDFMUserName = ")
                swWriteToFile.WriteLine("strSmartDFMEmailAddress = ")
                swWriteToFile.WriteLine("strDontShowBudgetaryQuoteOnly = ")
        End Select

        ' The end marker is written in both branches, so a file cut off before this line has no
        ' closing marker.
        swWriteToFile.WriteLine("End, Application Settings")

        Finally
        ' The Finally block closes the writer even if building any line throws, which flushes the
        ' buffered lines and releases the file.
        swWriteToFile.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Resolves each working folder path, falling back to a default when the stored path is empty
    ''' or missing, and then creates the folders. The order matters: strDataDirectory must be
    ''' settled before MyQuoteFiles and MyBinFiles are derived from it, and strTempDirectory must be
    ''' settled before OriginalCustomerData is created beneath it.
    ''' </summary>
    Private Sub CreateDirectories()

        ' An empty value and a path that no longer exists both fall back to the same default under
        ' My Documents. That default is not created here; it comes into being when a subfolder
        ' such as MyQuoteFiles is created beneath it.
        If strDataDirectory = "" Then
            strDataDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\TeldeVan\SmartDFM"
        End If
        If Not Directory.Exists(strDataDirectory) Then
            strDataDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\TeldeVan\SmartDFM"
        End If
        ' m_TempDirectory is updated together with strTempDirectory each time the temp path
        ' changes, so the two stay equal.
        If strTempDirectory = "" Then
            strTempDirectory = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\TeldeVan\SmartDFM\Temp"
            m_TempDirectory = strTempDirectory
        End If
        If Not Directory.Exists(strTempDirectory) Then
            strTempDirectory = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\TeldeVan\SmartDFM\Temp"
            m_TempDirectory = strTempDirectory
        End If

        ' The offline rule-set folder has no fallback path. If it cannot be created, only the
        ' error message is shown.
        If Not Directory.Exists(strOfflineDFMRuleSets) Then
            Try
                Directory.CreateDirectory(strOfflineDFMRuleSets)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If

        If strDFMRulesDirectory = "" Then
            strDFMRulesDirectory = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\TeldeVan\SmartDFM\DFM Rules"
        End If
        If Not Directory.Exists(strDFMRulesDirectory) Then
            strDFMRulesDirectory = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\TeldeVan\SmartDFM\DFM Rules"
        End If

        ' This path depends on strDataDirectory, which is why that folder is resolved first.
        If strMyQuoteFilesDirectory = "" Then
            strMyQuoteFilesDirectory = strDataDirectory & "\MyQuoteFiles"
        End If
        If Not Directory.Exists(strMyQuoteFilesDirectory) Then
            strMyQuoteFilesDirectory = strDataDirectory & "\MyQuoteFiles"
        End If

        ' There is no separate empty check here because Directory.Exists returns False for an
        ' empty string, so "" also falls through to strDataDirectory plus "\MyBinFiles".
        If Not Directory.Exists(strMyBinFilesDirectory) Then
            strMyBinFilesDirectory = strDataDirectory & "\MyBinFiles"
        End If

        ' The Desktop fallback normally already exists, so the CreateDirectory further down has
        ' nothing to do in that case.
        If Not Directory.Exists(strReportDirectory) Then
            strReportDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        End If

        ' If the temp folder cannot be created, the user is asked to pick another location instead
        ' of continuing without one.
        If Not Directory.Exists(strTempDirectory) Then
            Try
                Directory.CreateDirectory(strTempDirectory)
            Catch ex As Exception
                MessageBox.Show(ex.Message & vbCrLf & vbCrLf & "Please choose a folder where you wish to store temporary files.", "Could not create ""Temp"" directory.", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' The SaveFileDialog is used as a folder picker. The user accepts the placeholder
                ' file name "Temp.txt", only the folder part of the chosen path is kept, and no
                ' file is written.
                Dim ofd As New SaveFileDialog
                ofd.Title = "Navigate to the folder where you want the ""Temp"" folder created."
                ofd.FileName = "Temp.txt"
                Select Case ofd.ShowDialog
                    ' On Cancel, strTempDirectory keeps the path that could not be created. Later
                    ' steps that need that folder then skip it, because they check
                    ' Directory.Exists first.
                    Case Windows.Forms.DialogResult.Cancel
                        MessageBox.Show("Could not create ""Temp"" directory." & vbCrLf & vbCrLf & "Please call TeldeVan Technical Support at 555.555-0100.", "Fatal Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Case Windows.Forms.DialogResult.OK
                        strTempDirectory = ofd.FileName
                        strTempDirectory = Path.GetDirectoryName(strTempDirectory)
                        m_TempDirectory = strTempDirectory
                        ' OriginalCustomerData follows the chosen temp folder only on this OK
                        ' path. Otherwise m_OriginalCustomerDataDirectory keeps whatever value it
                        ' already holds.
                        m_OriginalCustomerDataDirectory = strTempDirectory & "\OriginalCustomerData"
                End Select
            End Try
        End If

        ' OriginalCustomerData is created only when a temp folder actually exists, whether it was
        ' the default or one the user picked.
        If Directory.Exists(strTempDirectory) Then
            If Not Directory.Exists(m_OriginalCustomerDataDirectory) Then
                Try
                    Directory.CreateDirectory(m_OriginalCustomerDataDirectory)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            End If
        End If

        ' The DFM Rules and MyQuoteFiles folders use the same ask-for-a-folder recovery as Temp.
        ' On Cancel, each keeps the path that could not be created.
        If Not Directory.Exists(strDFMRulesDirectory) Then
            Try
                Directory.CreateDirectory(strDFMRulesDirectory)
            Catch ex As Exception
                MessageBox.Show(ex.Message & vbCrLf & vbCrLf & "Please choose a folder where you wish to store DFM Rules.", "Could not create ""DFM Rules"" directory.", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Dim ofd As New SaveFileDialog
                ofd.Title = "Navigate to the folder where you want the ""DFM Rules"" folder created."
                ofd.FileName = "Temp.txt"
                Select Case ofd.ShowDialog
                    Case Windows.Forms.DialogResult.Cancel
                        MessageBox.Show("Could not create ""DFM Rules"" directory." & vbCrLf & vbCrLf & "Please call TeldeVan Technical Support at 555.555-0100.", "Fatal Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Case Windows.Forms.DialogResult.OK
                        strDFMRulesDirectory = ofd.FileName
                        strDFMRulesDirectory = Path.GetDirectoryName(strDFMRulesDirectory)
                End Select
            End Try
        End If

        If Not Directory.Exists(strMyQuoteFilesDirectory) Then
            Try
                Directory.CreateDirectory(strMyQuoteFilesDirectory)
            Catch ex As Exception
                MessageBox.Show(ex.Message & vbCrLf & vbCrLf & "Please choose a folder where you wish to store your Quote files.", "Could not create ""MyQuoteFiles"" directory.", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Dim ofd As New SaveFileDialog
                ofd.Title = "Navigate to the folder where you want the ""MyQuoteFiles"" folder created."
                ofd.FileName = "Temp.txt"
                Select Case ofd.ShowDialog
                    Case Windows.Forms.DialogResult.Cancel
                        MessageBox.Show("Could not create ""MyQuoteFiles"" directory." & vbCrLf & vbCrLf & "Please call TeldeVan Technical Support at 555.555-0100.", "Fatal Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Case Windows.Forms.DialogResult.OK
                        strMyQuoteFilesDirectory = ofd.FileName
                        strMyQuoteFilesDirectory = Path.GetDirectoryName(strMyQuoteFilesDirectory)
                End Select
            End Try
        End If
        ' MyBinFiles, the report folder and strDFMBinFilesDirectory have no folder-picker
        ' recovery. A failure here only shows the exception message.
        If Not Directory.Exists(strMyBinFilesDirectory) Then
            Try
                Directory.CreateDirectory(strMyBinFilesDirectory)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If

        If Not Directory.Exists(strReportDirectory) Then
            Try
                Directory.CreateDirectory(strReportDirectory)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If

        If Not Directory.Exists(strDFMBinFilesDirectory) Then
            Try
                Directory.CreateDirectory(strDFMBinFilesDirectory)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Returns "OK" after a full server refresh, "Retrieved from Local Storage" when the user
    ''' chooses offline mode, "Error" after a server failure that was declined or a failed rule-set
    ''' download, and "Fatal Error" when neither existing nor default rule sets are available. Every
    ''' "Error" path copies the staged rule sets back first.
    ''' </summary>
    Private Function BuildPCBVendorsCollection(ByVal strVendorType As String) As String
        Dim blnRetrieveRuleSetsFromLocalStorage As Boolean = False
        Dim strTempDFMRuleSetsDirectory As String = TempDirectory & "\TempDFMRuleSets"

        ' Any leftover staging folder is removed first. Directory.Move throws an IOException if
        ' the destination already exists, and CopyDirectory would otherwise merge old files into
        ' the new staging copy.
        If Directory.Exists(strTempDFMRuleSetsDirectory) Then
            Try
                Directory.Delete(strTempDFMRuleSetsDirectory, True)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If


        'Now let's check the strDFMRulesDirectory to see if it contains any DFM Rule Sets
        Dim dirinfoDFMRulesDirectory As New DirectoryInfo(strDFMRulesDirectory)
        ' Only subfolders are counted. A rules folder holding nothing but loose files has an upper
        ' bound of -1 and takes the default-copy branch.
        If dirinfoDFMRulesDirectory.GetDirectories.GetUpperBound(0) > -1 Then
            'Yes, the strDFMRulesDirectory does contain DFM Rule Sets, so let's 
            '     move them to strTempDFMRuleSetsDirectory 
            Try
                ' Directory.Move takes away strDFMRulesDirectory itself, not just its contents.
                ' From here on the rules folder is missing until the server download refills it or
                ' the staging folder is copied back.
                Directory.Move(strDFMRulesDirectory, strTempDFMRuleSetsDirectory)

            Catch unauthEx As UnauthorizedAccessException
                MessageBox.Show(unauthEx.Message)
            Catch PathTooLongEx As PathTooLongException
                MessageBox.Show(PathTooLongEx.Message)
            Catch IOEx As IOException
                MessageBox.Show(IOEx.Message)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        Else
            'No, the strDFMRulesDirectory is either empty or does not exist, so copy the default DFM Rule Sets.

            If Directory.Exists(strDefaultDFMRuleSetsDirectory) Then
                Try
                    ' In this branch the default rule sets are copied into staging, and
                    ' strDFMRulesDirectory itself is left as it was.
                    My.Computer.FileSystem.CopyDirectory(strDefaultDFMRuleSetsDirectory, strTempDFMRuleSetsDirectory)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            Else
                MessageBox.Show("It appears that your installation of EZPCBQuote is corrupt." & vbCrLf & vbCrLf & _
                                "Please uninstall and then reinstall EZPCBQuote", "Corrupt Installation", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' DoDFM is called with "DFMCancel" before returning "Fatal Error", and no server
                ' call is made.
                DoDFM("DFMCancel")
                Return "Fatal Error"
            End If
        End If


        ' The vendor list is fetched before the rule sets. If it fails, the rule-set download is
        ' never attempted.
        If GetPCBVendorCollectionFromSQLServer() <> "OK" Then
            Select Case MessageBox.Show("Could not open the connection to the TeldeVan Server." & vbCrLf & vbCrLf & _
            "Would you like to try to retrieve the DFM Rule Sets from" & vbCrLf & _
            "local storage?", "TeldeVan Connection Could Not Be Opened", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                Case Windows.Forms.DialogResult.Yes
                    ' blnIgnoreSavedWorkOfflineSetting is True only while the offline menu item is
                    ' being checked, then set back to False. Anything that reads the flag during
                    ' that change sees True.
                    blnIgnoreSavedWorkOfflineSetting = True
                    tsmiQuote_WorkOffline.Checked = True
                    blnIgnoreSavedWorkOfflineSetting = False
                    ' Clearing the vendor list first means GetPCBVendorsFromLocalStorage starts
                    ' from an empty collection instead of adding to a partial server result.
                    If m_PCBVendors.Count <> 0 Then
                        m_PCBVendors.Clear()
                    End If
                    '   Let's copy the strTempDFMRuleSetsDirectory back to strDFMRulesDirectory
                    Try
                        ' This copy does not overwrite. It succeeds when the rules folder was
                        ' moved away into staging, because the target then no longer exists.
                        My.Computer.FileSystem.CopyDirectory(strTempDFMRuleSetsDirectory, strDFMRulesDirectory)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try

                    ' Vendors are loaded only after the rule sets are back in
                    ' strDFMRulesDirectory, so local loading sees the staged copy.
                    Call GetPCBVendorsFromLocalStorage()

                    Return "Retrieved from Local Storage"
                Case Windows.Forms.DialogResult.No
                    ' When the user declines offline mode, the staged rule sets are still copied
                    ' back before returning "Error".
                    RestoreDFMRuleSetsFromStaging(strTempDFMRuleSetsDirectory)
                    Return "Error"
            End Select
        End If

        '   Download the DFM Rulesets from the SQL Server
        If GetDFMRuleSetsFromSQLServer(strVendorType) = "OK" Then
            ' Once the download has succeeded, the staging copy is no longer needed and is
            ' deleted.
            Try
                If Directory.Exists(strTempDFMRuleSetsDirectory) Then
                    Directory.Delete(strTempDFMRuleSetsDirectory, True)
                End If

            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        Else
            ' A failed rule-set download restores the staged copy over whatever the download left
            ' in strDFMRulesDirectory.
            RestoreDFMRuleSetsFromStaging(strTempDFMRuleSetsDirectory)
            Return "Error"
        End If

        ' The diagnostics file is appended to only on the full success path. Every earlier Return
        ' skips it.
        If blnEZQDiagnosticsFileShouldBeGenerated Then
            SaveEZQDiagnosticFile("Append")
        End If
        Return "OK"

    End Function

    ''' <summary>
    ''' Copies the staging folder back into strDFMRulesDirectory with overwrite on, so staged files
    ''' replace same-named files already in the target. If staging does not exist, nothing happens.
    ''' </summary>
    Private Sub RestoreDFMRuleSetsFromStaging(ByVal strTempDFMRuleSetsDirectory As String)
        If Directory.Exists(strTempDFMRuleSetsDirectory) Then
            Try
                My.Computer.FileSystem.CopyDirectory(strTempDFMRuleSetsDirectory, strDFMRulesDirectory, True)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Returns the new JobNumber as text. It returns "" if the query yields no row or any exception
    ''' is caught, and "Error" if the JobNumber column cannot be located. Callers must treat both ""
    ''' and "Error" as failure.
    ''' </summary>
    Private Function GetNewJobNumber() As String
        Dim strJobNumber As String = ""

        Dim cnGetNewJobNumber As New SqlConnection
        ' The connection used from here on is the one GetSmartDFMConnection returns.
        cnGetNewJobNumber = GetSmartDFMConnection()

        Dim sdrGetNewJobNumber As SqlDataReader
        Dim cmdGetNewJobNumber As New SqlCommand

        Dim strDateTimeCreated As String = ""
        Dim dtCreated As Date = Now

        ' Months and days are not zero-padded, and TimeOfDay adds a seven-digit fraction of a
        ' second when it is nonzero.
        strDateTimeCreated = dtCreated.Year & "-" & dtCreated.Month & "-" & dtCreated.Day & " " & dtCreated.TimeOfDay.ToString

        Try
            cnGetNewJobNumber.Open()
            cmdGetNewJobNumber.Connection = cnGetNewJobNumber
            cmdGetNewJobNumber.CommandText = "INSERT dbo.NewJobs"
            cmdGetNewJobNumber.CommandText &= " (CreatedByUserID, CreatedByDongleLockingCode, DateAndTimeCreated)"
            cmdGetNewJobNumber.CommandText &= " VALUES ("
            cmdGetNewJobNumber.CommandText &= "@CreatedByUserID"
            cmdGetNewJobNumber.CommandText &= ", @CreatedByDongleLockingCode"
            cmdGetNewJobNumber.CommandText &= ", @DateAndTimeCreated)"
            ' If() replaces a Nothing user ID or locking code with "". An ADO.NET parameter whose
            ' value is Nothing is treated as not supplied, so the empty string keeps the INSERT
            ' valid.
            cmdGetNewJobNumber.Parameters.AddWithValue("@CreatedByUserID", If(strMyUserID, ""))
            cmdGetNewJobNumber.Parameters.AddWithValue("@CreatedByDongleLockingCode", If(strMyLockingCode, ""))
            cmdGetNewJobNumber.Parameters.AddWithValue("@DateAndTimeCreated", strDateTimeCreated)

            ' The SELECT runs in the INSERT's batch, so SCOPE_IDENTITY() gives the JobNumber of the
            ' row this client just inserted, even when another client inserts at the same time.
            cmdGetNewJobNumber.CommandText &= "; SELECT [JobNumber] FROM dbo.NewJobs"
            cmdGetNewJobNumber.CommandText &= " WHERE JobNumber = SCOPE_IDENTITY()"

            ' ExecuteReader skips the INSERT's row count and positions on the SELECT's result set,
            ' which should hold at most one row.
            sdrGetNewJobNumber = cmdGetNewJobNumber.ExecuteReader()

            Dim intJobNumber As Integer = -1
            ' If no row matches, the loop never runs and an empty string is returned.
            While sdrGetNewJobNumber.Read()
                ' GetOrdinal finds the JobNumber column by name. The value is then read by that
                ' index and converted with ToString, so a numeric identity is returned as text.
                intJobNumber = sdrGetNewJobNumber.GetOrdinal("JobNumber")

                If intJobNumber <> -1 Then
                    strJobNumber = sdrGetNewJobNumber.GetValue(intJobNumber).ToString
                Else
                    If Not sdrGetNewJobNumber.IsClosed Then
                        sdrGetNewJobNumber.Close()
                    End If

                    If cnGetNewJobNumber IsNot Nothing Then
                        cnGetNewJobNumber.Close()
                    End If

                    MessageBox.Show("Problem encountered retrieving the new JobNumber.")
                    ' The reader and connection are closed before this early Return, because the
                    ' cleanup after the loop is not reached from here.
                    Return "Error"
                End If

            End While

            ' Normal-path cleanup. The reader must be closed before its connection.
            If Not sdrGetNewJobNumber.IsClosed Then
                sdrGetNewJobNumber.Close()
            End If

            If cnGetNewJobNumber IsNot Nothing Then
                cnGetNewJobNumber.Close()
            End If


        Catch ex As Exception
            ' sdrGetNewJobNumber is still Nothing if Open or ExecuteReader threw, so it is tested
            ' before use.
            If sdrGetNewJobNumber IsNot Nothing AndAlso Not sdrGetNewJobNumber.IsClosed Then
                sdrGetNewJobNumber.Close()
            End If
            If cnGetNewJobNumber IsNot Nothing Then
                cnGetNewJobNumber.Close()
            End If
            MessageBox.Show(ex.Message)
        End Try

        ' After a caught exception, strJobNumber is still "", and that is what the caller
        ' receives.
        Return strJobNumber

    End Function

    ''' <summary>
    ''' Sets JobHashCode on the NewJobs row with the given JobNumber. Returns "OK" on success, or
    ''' the exception message after showing it, so callers compare the result with "OK".
    ''' </summary>
    Private Function StoreHashCodeOnServer(ByVal strJobNumber As String, ByVal strHashCodeString As String) As String

        Dim strFunctionReturnValue As String = "OK"

        Dim cnStoreHashCodeOnServer As New SqlConnection
        cnStoreHashCodeOnServer = GetSmartDFMConnection()

        Dim cmdStoreHashCodeOnServer As New SqlCommand
        ' Both values are passed as parameters rather than concatenated into the SQL text. A
        ' Nothing argument is sent as "", as in GetNewJobNumber.
        cmdStoreHashCodeOnServer.CommandText = "UPDATE dbo.NewJobs SET JobHashCode=@JobHashCode"
        cmdStoreHashCodeOnServer.CommandText &= " WHERE JobNumber = @JobNumber"
        cmdStoreHashCodeOnServer.Parameters.AddWithValue("@JobHashCode", If(strHashCodeString, ""))
        cmdStoreHashCodeOnServer.Parameters.AddWithValue("@JobNumber", If(strJobNumber, ""))

        Try
            cnStoreHashCodeOnServer.Open()
            cmdStoreHashCodeOnServer.Connection = cnStoreHashCodeOnServer
            ' The affected-row count is ignored. A JobNumber that matches no row updates nothing
            ' and still returns "OK".
            cmdStoreHashCodeOnServer.ExecuteNonQuery()

            If cnStoreHashCodeOnServer IsNot Nothing Then
                cnStoreHashCodeOnServer.Close()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            If cnStoreHashCodeOnServer IsNot Nothing Then
                cnStoreHashCodeOnServer.Close()
            End If
            ' The connection is closed before the message is returned, because this path skips the
            ' normal-path Close.
            Return (ex.Message)
        End Try

        Return strFunctionReturnValue

    End Function

    ''' <summary>
    ''' Stores the quote parameters as Base64 text in the QuoteParameters column of the given job's
    ''' row. It follows the same "OK" or exception-message return convention as
    ''' StoreHashCodeOnServer.
    ''' </summary>
    Private Function StoreQuoteParametersOnServer(ByVal strJobNumber As String, ByVal strQuoteParameters As String) As String

        Dim strFunctionReturnValue As String = "OK"

        Dim strEncryptedQuoteParameters As String = strQuoteParameters
        ' Worked example: "AB" gives the UTF-8 bytes 65 and 66, which Base64 turns into "QUI=".
        ' The bytes also remain in the class-level field abytQuoteParameters after the call.
        abytQuoteParameters = System.Text.Encoding.UTF8.GetBytes(strEncryptedQuoteParameters)
        strEncryptedQuoteParameters = Convert.ToBase64String(abytQuoteParameters)

        Dim cnStoreQuoteParametersOnServer As New SqlConnection
        cnStoreQuoteParametersOnServer = GetSmartDFMConnection()

        Dim cmdStoreQuoteParametersOnServer As New SqlCommand
        cmdStoreQuoteParametersOnServer.CommandText = "UPDATE dbo.NewJobs SET QuoteParameters=@QuoteParameters"
        cmdStoreQuoteParametersOnServer.CommandText &= " WHERE JobNumber = @JobNumber"
        ' The stored value is the Base64 text. Reading it back needs Convert.FromBase64String
        ' followed by UTF-8 decoding.
        cmdStoreQuoteParametersOnServer.Parameters.AddWithValue("@QuoteParameters", strEncryptedQuoteParameters)
        cmdStoreQuoteParametersOnServer.Parameters.AddWithValue("@JobNumber", If(strJobNumber, ""))

        Try
            cnStoreQuoteParametersOnServer.Open()
            cmdStoreQuoteParametersOnServer.Connection = cnStoreQuoteParametersOnServer
            cmdStoreQuoteParametersOnServer.ExecuteNonQuery()

            If cnStoreQuoteParametersOnServer IsNot Nothing Then
                cnStoreQuoteParametersOnServer.Close()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            If cnStoreQuoteParametersOnServer IsNot Nothing Then
                cnStoreQuoteParametersOnServer.Close()
            End If
            ' After the message box is shown and the connection closed, the exception text becomes
            ' the return value, which tells the caller the update did not happen.
            Return (ex.Message)
        End Try

        Return strFunctionReturnValue

    End Function

End Class
