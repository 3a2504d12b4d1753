Imports System.Collections.ObjectModel
Imports System.IO
Imports TeldeVan.DFMControls
Imports System.Security.Cryptography
Imports System.Text
Imports Ionic.Zip

Partial Public Class EZPCBQuote
    Inherits UserControl

#Region "Macro Routines"

#Region "Utility Macros"

#Region "Macro: OpenAnalyzeMyDesignFromCheckMyDesign"
    ''' <summary>
    ''' This macro will open the AnalyzeMyDesign Form.
    ''' </summary>
    ''' <remarks>
    ''' Last revision
    ''' 01/11/2016 
    ''' </remarks>
    Private Sub OpenAnalyzeMyDesignFromCheckMyDesign()
        Const cstrThisProcedureName As String = "OpenAnalyzeMyDesignFromCheckMyDesign"
        Dim colRuleSetNamesForImportedRules As Collection(Of String)

        ' The flag is cleared first, so only a change made while the analyzer is open can make the
        ' end of this sub call ConnectToQuoteService.
        blnGetAQuoteAfterAnalyzeMyDesignCloses = False

        Dim AnalyzeMyDesign As New AnalyzeMyDesign()
        'Pass those properties we want to set.
        If cstrRunDFMReviewNames.Count <> 0 Then
            AnalyzeMyDesign.DFMRulesToAnalyze = cstrRunDFMReviewNames
        Else
            MessageBox.Show("No DFM Rules To Analyze", "Please Call TeldeVan Technical Support", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        AnalyzeMyDesign.DontShowBugetaryQuoteOnly = strDontShowBudgetaryQuoteOnly
        AnalyzeMyDesign.AutoStart = False
        AnalyzeMyDesign.VMEZ_VersionNumber = strVMEZVersionNumber
        AnalyzeMyDesign.DataDirectory = strDataDirectory
        AnalyzeMyDesign.QuoteDirectory = strMyQuoteFilesDirectory
        AnalyzeMyDesign.EZQMFG_ID = EZQMFG_ID
        AnalyzeMyDesign.EZPCBQuoteUserID = strMyUserID
        AnalyzeMyDesign.QuoteMode = m_QuoteMode
        AnalyzeMyDesign.XMZFormName = strXMZFormFileName
        AnalyzeMyDesign.ExcelXMLParametersFilename = strExcelQuoteParametersFileName
        'We need to tell the user the name of the Active DFM Rule.
        AnalyzeMyDesign.ActiveDFMRuleName = strPreviouslySelectedNodeName
        'We want to put the Quote Name on the Screen and also, we need the name to save the Quote when we are done
        'with the Analysis.
        AnalyzeMyDesign.EZPCBQuoteFileName = QuoteFileName
        AnalyzeMyDesign.TempDirectory = m_TempDirectory
        AnalyzeMyDesign.DFMRulesDirectory = strDFMRulesDirectory
        AnalyzeMyDesign.SelectedPCBVendorName = SelectedPCBVendor.Name
        AnalyzeMyDesign.SelectedDFMRuleSetName = m_SelectedDFMRuleSetName
        AnalyzeMyDesign.GetMTWResultsFromXMZFile = blnGetMTWResultsFromXMZFile
        '02/03/2016
        AnalyzeMyDesign.QuoteName = m_QuoteName
        '02/20/2016
        AnalyzeMyDesign.FavoritePCBManufacturerIDs = m_FavoritePCBManufacturerIDs
        '07/13/2015
        AnalyzeMyDesign.MyQuoteReturnEmailAddresses = m_MyQuoteReturnEmailAddresses
        '09/28/2013
        AnalyzeMyDesign.RFQDefaultBoardQty_0 = m_RFQDefaultBoardQty_0
        AnalyzeMyDesign.RFQDefaultBoardQty_1 = m_RFQDefaultBoardQty_1
        AnalyzeMyDesign.RFQDefaultDelivery_0 = m_RFQDefaultDelivery_0
        AnalyzeMyDesign.RFQDefaultDelivery_1 = m_RFQDefaultDelivery_1
        '01/23/2014
        AnalyzeMyDesign.ReturnQuoteVia = m_ReturnQuoteVia
        '04/18/2014
        AnalyzeMyDesign.RuleSetID = m_RuleSetID
        '02/20/2015
        AnalyzeMyDesign.PrintedReportStyle = strPrintedReportStyle
        'We want to pass the size and location of QuoteBrowser to the AnalyzeMyDesign form.
        '05/26/2015
        AnalyzeMyDesign.QuoteBrowser_Location = strQuoteBrowserLocation
        AnalyzeMyDesign.QuoteBrowser_Size = strQuoteBrowserSize
        AnalyzeMyDesign.EZQOpenMode = m_EZQOpenMode

        ' Units are checked before the handlers are attached, so exiting here leaves nothing
        ' registered and the form is never shown.
        If UC Is Nothing = False Then
            'Pass the DFMRuleSetCultureName's value, not its object.
            AnalyzeMyDesign.DFMRuleSetCultureName = m_DFMRuleSetCultureName
            AnalyzeMyDesign.DFMRuleSetUnits_Size = UC.DFMRuleSetUnits_Size
            AnalyzeMyDesign.DFMRuleSetUnits_Geometry = UC.DFMRuleSetUnits_Geometry
            AnalyzeMyDesign.DFMRuleSetUnits_Drill = UC.DFMRuleSetUnits_Drill
            AnalyzeMyDesign.DFMRuleSetUnits_Rout = UC.DFMRuleSetUnits_Rout
        Else
            MessageBox.Show("Need to establish units before launching DFM Rule Analyzer.", "Alert to programmer", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        'We need the users's selected PCBVendor, his RuleSetCultureName, and the Names of the RuleSets with 
        'the same culture name.  
        colRuleSetNamesForImportedRules = New Collection(Of String)
        Dim strRuleSetCultureName As String
        Dim ruleSet As DFMRuleSet

        ' Only rule sets of the selected vendor with the same culture name as the selected rule
        ' set are kept. With no rule set or no vendor selected, the list stays empty.
        If SelectedDFMRuleSet Is Nothing = False Then
            strRuleSetCultureName = SelectedDFMRuleSet.DFMRuleSetCultureName
            If SelectedPCBVendor Is Nothing = False Then
                If SelectedPCBVendor.RuleSetCollection.Count <> 0 Then
                    For Each ruleSet In SelectedPCBVendor.RuleSetCollection
                        If ruleSet.DFMRuleSetCultureName = strRuleSetCultureName Then
                            colRuleSetNamesForImportedRules.Add(ruleSet.RuleSetName)
                        End If
                    Next
                End If
            End If
        End If

        'We will repopulate the version names with those that have the same
        'culture name as the selected rule set.
        Dim colRuleSetsForSelectedPCBVendor As Collection(Of String) = New Collection(Of String)
        ' Names keep m_SelectedPCBVendor's collection order. A name repeated in the collection is
        ' added once for each occurrence.
        For Each ruleSet In Me.m_SelectedPCBVendor.RuleSetCollection
            If colRuleSetNamesForImportedRules.IndexOf(ruleSet.RuleSetName) <> -1 Then
                colRuleSetsForSelectedPCBVendor.Add(ruleSet.RuleSetName)
            End If
        Next
        AnalyzeMyDesign.DFMRuleSetNames = colRuleSetsForSelectedPCBVendor

        'We pass the name of the selected DFMRuleSet to the form via properties.
        AnalyzeMyDesign.DFMRulesTitle = m_SelectedDFMRuleSetName

        ' Handlers are attached after every early exit and removed once ShowDialog returns, so the
        ' analyzer can call back only while it is open.
        AddHandler AnalyzeMyDesign.SetEZPCBQuoteProperty_Event, AddressOf Me.SetEZPCBQuoteProperty_EventRaised_From_AnalyzeMyDesign
        AddHandler AnalyzeMyDesign.WF_DFMResults_Event, AddressOf Me.WF_DFMResults_EventRaised_FromAnalyzeMyDesign

        ' Both values are set before the dialog opens, so callbacks raised during it see them.
        Me.DFMAnalyzeMyDesign = AnalyzeMyDesign
        Me.DFMSummaryDataSource = "AnalyzeMyDesign"
        btnRunDFM.Enabled = True

        ' ShowDialog blocks until the analyzer closes. OK and other results leave btnRunDFM
        ' enabled; only Abort turns the controls off and hands the summary back to "EZPCBQuote".
        Select Case AnalyzeMyDesign.ShowDialog()
            Case Windows.Forms.DialogResult.OK

            Case Windows.Forms.DialogResult.Abort
                ShowNextRule(-1)
                btnRunDFM.Enabled = False
                tsmiTools_RunDFMAnalyzer.Enabled = False
                '02/06/2016
                Me.DFMSummaryDataSource = "EZPCBQuote"
            Case Else
        End Select

        RemoveHandler AnalyzeMyDesign.SetEZPCBQuoteProperty_Event, AddressOf Me.SetEZPCBQuoteProperty_EventRaised_From_AnalyzeMyDesign
        RemoveHandler AnalyzeMyDesign.WF_DFMResults_Event, AddressOf Me.WF_DFMResults_EventRaised_FromAnalyzeMyDesign

        ' Whatever the result, the open mode passed in for this session reverts to "Normal".
        Me.EZQOpenMode = "Normal"

        '07/31/2015
        Me.Visible = True
        Me.Enabled = True

        ' DoDFM takes one comma-joined string made of a command name and its arguments.
        Me.DoDFM("ShowVMEZScreen, True")
        Me.Cursor = Cursors.Default

        If Me.blnGetAQuoteAfterAnalyzeMyDesignCloses Then
            ConnectToQuoteService()
        End If

    End Sub


#End Region

#Region "Macro: UnlockSmartDFMJob"
    ''' <summary>
    ''' Is called when the user selects 'Unlock Smart DFM Job" from the File Dropdown menu.
    ''' </summary>
    ''' <history>Last revision
    '''<para>07/01/2016</para>   
    ''' </history>
    Private Function UnlockSmartDFMJob() As String

        Const cstrThisProcedureName As String = "UnlockSmartDFMJob"
        ' Cancelling the file dialog also returns "OK", with nothing read or changed.
        Dim strReturnValue As String = "OK"
        Dim strUnlockFileName As String = ""
        Dim OFS As OpenFileDialog = New OpenFileDialog
        OFS.InitialDirectory = strMyQuoteFilesDirectory
        OFS.Multiselect = False
        ' Zip is listed first, so the dialog opens filtered to zip files.
        OFS.Filter = "Zip Files (*.zip)|*.zip|Smart DFM Files (*.ezq)|*.ezq|All Files (*.*)|*.*"
        Dim DR As DialogResult
        DR = OFS.ShowDialog()

        Dim strExtension As String
        Dim strCalculatedHashCode As String
        Dim strJobHashCode As String
        Dim strJobNumber As String
        Dim strFusedJobNumber As String

        If DR = Windows.Forms.DialogResult.OK Then
            strUnlockFileName = OFS.FileName()
            strExtension = Path.GetExtension(strUnlockFileName)
            ' The extension is compared in lower case, so ".ZIP" and ".Ezq" are accepted. Any
            ' other extension, or none, returns "Invalid Extension".
            Select Case strExtension.ToLower
                Case ".zip"
                    'This is where the customer sends his files to be opened.

                    Try
                        Using zip As ZipFile = ZipFile.Read(strUnlockFileName)
                            ' Files already in the quote folder with the same names are replaced
                            ' without asking.
                            zip.ExtractExistingFile = ExtractExistingFileAction.OverwriteSilently
                            ' This is the quote folder as an absolute path, or the working
                            ' directory when no folder is set. The trailing separator is trimmed
                            ' so the prefix below carries exactly one.
                            Dim strExtractBase As String = Path.GetFullPath(If(String.IsNullOrEmpty(Me.strMyQuoteFilesDirectory), ".", Me.strMyQuoteFilesDirectory)).TrimEnd(Path.DirectorySeparatorChar)
                            ' The prefix ends in a separator, so a sibling folder whose name only
                            ' starts with the quote folder's name fails the check. For example,
                            ' "C:\Quotes2\a.ezq" does not start with "C:\Quotes\".
                            Dim strExtractPrefix As String = strExtractBase & Path.DirectorySeparatorChar
                            For Each zipEntry As ZipEntry In zip.Entries
                                ' Each entry name is combined with the prefix and passed through
                                ' GetFullPath, so ".." segments are resolved before the check.
                                ' "..\a.ezq" resolves to the quote folder's parent and is
                                ' rejected.
                                Dim strEntryPath As String = Path.GetFullPath(Path.Combine(strExtractPrefix, zipEntry.FileName)).TrimEnd(Path.DirectorySeparatorChar)
                                ' An entry must resolve to the quote folder itself or to a path
                                ' inside it, compared without regard to case as Windows paths are.
                                ' A single failing entry throws before ExtractAll, so nothing from
                                ' the zip is written.
                                If Not String.Equals(strEntryPath, strExtractBase, StringComparison.OrdinalIgnoreCase) AndAlso _
                                   Not strEntryPath.StartsWith(strExtractPrefix, StringComparison.OrdinalIgnoreCase) Then
                                    Throw New IOException("The zip file contains an entry outside the quote files folder: " & zipEntry.FileName)
                                End If
                            Next
                            zip.ExtractAll(Me.strMyQuoteFilesDirectory)
                            'Now get the unlock file name and continue
                            strUnlockFileName = Me.strMyQuoteFilesDirectory & "\" & System.IO.Path.GetFileNameWithoutExtension(strUnlockFileName) & ".ezq"
                        End Using
                    Catch ex As Exception
                        ' Any read failure, rejected entry or extraction failure ends up here, and
                        ' the user sees only the exception text.
                        MessageBox.Show(ex.Message)
                        Return "Error extracting zip file"
                    End Try

                Case ".ezq"
                    'We are ok

                Case Else
                    MessageBox.Show("Cannot unlock a file with an extension of " & strExtension, "Invalid Extension", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return "Invalid Extension"
            End Select

            ' The text is the Base64 form of the file's SHA-512 digest: 64 bytes, which is 88
            ' characters. It is compared with the stored value by exact, case-sensitive equality.
            strCalculatedHashCode = ComputeHashCodeForFile(strUnlockFileName)
            strJobHashCode = ""
            ' The job number is the file's base name, so renaming the file changes which NewJobs
            ' row is looked up.
            strJobNumber = System.IO.Path.GetFileNameWithoutExtension(strUnlockFileName)
            strFusedJobNumber = ""

            Dim sqlCNN As New SqlClient.SqlConnection
            sqlCNN = GetSmartDFMConnection()
            Dim sqlCMD As New SqlClient.SqlCommand
            sqlCMD.Connection = sqlCNN
            sqlCMD.CommandText = "SELECT [JobNumber], [JobHashCode] FROM dbo.NewJobs"
            sqlCMD.CommandText &= " WHERE JobNumber = @JobNumber"
            ' Parameters keep the file name out of the SQL text. If() turns Nothing into an empty
            ' string.
            sqlCMD.Parameters.AddWithValue("@JobNumber", If(strJobNumber, ""))

            Dim sqlDR As SqlClient.SqlDataReader = Nothing
            Try
                sqlCNN.Open()
                sqlDR = sqlCMD.ExecuteReader

                ' A missing job returns its status text without a message box, so the caller
                ' decides what the user sees.
                If sqlDR.HasRows = False Then
                    'We did not find it.
                    If sqlDR IsNot Nothing Then sqlDR.Close()
                    If sqlCNN IsNot Nothing Then sqlCNN.Close()
                    Return "Job Number Not Found"

                End If

                Dim intColumnOrdinal As Integer = -1
                ' If several rows share the job number, every row's hash must match.
                ' strFusedJobNumber ends up holding the last row's JobNumber.
                While sqlDR.Read
                    'If the ordinal value returned from the Getordinal method = -1, then we know the Jobnumber wasn't found.
                    intColumnOrdinal = sqlDR.GetOrdinal("JobNumber")
                    If intColumnOrdinal <> -1 Then
                        strFusedJobNumber = sqlDR.GetValue(intColumnOrdinal).ToString
                    Else
                        MessageBox.Show("Could not read JobNumber from server.")
                        If sqlDR IsNot Nothing Then sqlDR.Close()
                        If sqlCNN IsNot Nothing Then sqlCNN.Close()
                    End If

                    intColumnOrdinal = sqlDR.GetOrdinal("JobHashCode")
                    If intColumnOrdinal <> -1 Then
                        strJobHashCode = sqlDR.GetValue(intColumnOrdinal).ToString
                        If strJobHashCode <> strCalculatedHashCode Then
                            'The file has been changed.
                            If sqlDR IsNot Nothing Then sqlDR.Close()
                            If sqlCNN IsNot Nothing Then sqlCNN.Close()
                            Return "Invalid Hash Code"
                        End If

                    Else
                        'We did not find it.
                    End If
                End While
                ' The first reader must be closed before the same connection runs the second
                ' query, because SqlClient allows only one open reader per connection unless MARS
                ' is on.
                If sqlDR IsNot Nothing Then sqlDR.Close()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
                Return "Exeption During SQL Connection"
            End Try

            'Now check for the user permission.
            DoDFM("GetDongleLockingCode")
            ' This reuses the open connection and command. The @JobNumber parameter stays in the
            ' collection but the new text does not use it.
            sqlCMD.CommandText = "SELECT [LockingCode] FROM dbo.LogInRights"
            sqlCMD.CommandText &= " WHERE LockingCode = @LockingCode"
            sqlCMD.Parameters.AddWithValue("@LockingCode", If(strCAMMasterID, ""))

            Try
                sqlDR = sqlCMD.ExecuteReader

                ' Only whether a matching row exists matters; no column is read.
                If sqlDR.HasRows = False Then
                    'We found nothing
                    If sqlDR IsNot Nothing Then sqlDR.Close()
                    If sqlCNN IsNot Nothing Then sqlCNN.Close()
                    Return "Invalid Locking Code"

                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
                Return "Exeption During SQL Connection"
            End Try
            '<<<<<<<<<<<<<<<<<<<<<<<< WE ARE NOW READY TO ALTER THE CONTENTS OF THE FILE >>>>>>>>>>>>>>>>>>>>>>>>>

            Dim strMasterBinFile As String = ""

            Try
                strMasterBinFile = Me.ReadMasterBinFile(strUnlockFileName)
                ' Anything other than "OK" stops before the decrypted file is saved or the unlock
                ' is recorded.
                If strMasterBinFile <> "OK" Then
                    'Let the user know that something went wrong.
                    MessageBox.Show("Smart DFM could not open the file called:" _
                                    & vbCrLf _
                                    & vbCrLf _
                                    & m_QuoteFileName _
                                    & vbCrLf _
                                    & vbCrLf _
                                    & "The format of the file was not recognized.", _
                                    "Invalid File Format", _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Error)

                    'We will not try to save it.
                    Return "Could Not Open " & strUnlockFileName

                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

            'The file's sha512 code matched the database, so we save the decrypted file.
            Me.SaveDecryptedBinFile(strUnlockFileName)

            'Record the job number, user ID, locking code, date and time in the 'Unlocked Jobs' table 
            'located in the 'Smart DFM' database.
            UpdateUnlockedJobStatus(strUnlockFileName)
        End If

        Return strReturnValue

    End Function

    ''' <summary>
    ''' Adds one row to dbo.UnlockedJobs and returns "OK", or "Exception" after showing the message.
    ''' The connection is closed in Finally on both paths.
    ''' </summary>
    Private Function UpdateUnlockedJobStatus(strUnlockedFileName As String) As String
        Const cstrThisProcedureName As String = "UpdateUnlockedJobStatus"
        Dim strReturnValue As String = "OK"
        Dim strDateAndTimeUnlocked As String = ""
        Dim ndtDateAndTime As DateTime = Now()
        ' Local time is used, and month and day are not zero-padded. TimeOfDay.ToString gives
        ' "hh:mm:ss", plus seven fractional digits when the second is not whole.
        strDateAndTimeUnlocked = ndtDateAndTime.Year & "-" & ndtDateAndTime.Month & "-" & ndtDateAndTime.Day & " " & ndtDateAndTime.TimeOfDay.ToString

        Dim sqlCNN As New SqlClient.SqlConnection
        sqlCNN = GetSmartDFMConnection()
        Dim sqlCMD As New SqlClient.SqlCommand
        sqlCMD.Connection = sqlCNN
        sqlCMD.CommandText = "INSERT dbo.UnlockedJobs (JobNumber, UnlockedByUserID, UnlockedByLockingCode, DateAndTimeUnlocked)"

        Dim strData As String = "@JobNumber, @UnlockedByUserID, @UnlockedByLockingCode, @DateAndTimeUnlocked"

        sqlCMD.CommandText &= " VALUES (" & strData & ")"
        ' The job number is taken from the base name by the same rule used for the NewJobs lookup,
        ' so both tables hold the same key.
        sqlCMD.Parameters.AddWithValue("@JobNumber", If(System.IO.Path.GetFileNameWithoutExtension(strUnlockedFileName), ""))
        sqlCMD.Parameters.AddWithValue("@UnlockedByUserID", If(strMyUserID, ""))
        sqlCMD.Parameters.AddWithValue("@UnlockedByLockingCode", If(strCAMMasterID, ""))
        sqlCMD.Parameters.AddWithValue("@DateAndTimeUnlocked", strDateAndTimeUnlocked)

        Try
            sqlCNN.Open()
            sqlCMD.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            strReturnValue = "Exception"
        Finally
            If sqlCNN IsNot Nothing Then sqlCNN.Close()
        End Try


        Return strReturnValue

    End Function

    ''' <summary>
    ''' Each call returns a new connection that is not yet open; the caller opens and closes it.
    ''' </summary>
    Private Function GetSmartDFMConnection() As SqlClient.SqlConnection
        Const cstrThisProcedureName As String = "GetSmartDFMConnection"

        Dim sqlCNSB As New SqlClient.SqlConnectionStringBuilder
        sqlCNSB.DataSource = "sql.example"
        sqlCNSB.UserID = "YOUR_SQL_USER_ID"
        sqlCNSB.Password = "YOUR_SQL_PASSWORD"
        sqlCNSB.InitialCatalog = "SmartDFM"
        ' With integrated security off, the login uses the UserID and Password set above.
        sqlCNSB.IntegratedSecurity = False
        Dim sqlCNN As New SqlClient.SqlConnection(sqlCNSB.ConnectionString)
        Return sqlCNN
    End Function

    ''' <summary>
    ''' This overload uses the same server and catalog, but logs in as strUserID.
    ''' </summary>
    Private Function GetSmartDFMConnection(strUserID As String) As SqlClient.SqlConnection
        Const cstrThisProcedureName As String = "GetSmartDFMConnection"

        Dim sqlCNSB As New SqlClient.SqlConnectionStringBuilder
        sqlCNSB.DataSource = "sql.example"
        sqlCNSB.UserID = strUserID
        sqlCNSB.Password = "YOUR_SQL_USER_PASSWORD"
        sqlCNSB.InitialCatalog = "SmartDFM"
        sqlCNSB.IntegratedSecurity = False
        Dim sqlCNN As New SqlClient.SqlConnection(sqlCNSB.ConnectionString)
        Return sqlCNN
    End Function
#End Region

#Region "Macro: InformUserOfIncorrectVersionNumber"
    ''' <summary>
    ''' Informs the user of an incorrect version number, then tells him how to proceed.
    ''' </summary>
    ''' <history>Last revision
    '''<para>04/13/2015</para>   
    ''' </history>
    Private Sub InformUserOfIncorrectVersionNumber(strEZPCBQuoteVersionNumber As String, strSelectedDFMRuleSetVersionNumber As String)
        Const cstrThisProcedureName As String = "InformUserOfIncorrectVersionNumber"
        Dim strMessage As String = ""

        strMessage = "You are currently running version " & strEZPCBQuoteVersionNumber & " of Smart DFM." _
                    & vbCrLf _
                    & "This version is not compatible with the DFM Rule Set you have selected." _
                    & vbNewLine _
                    & vbNewLine _
                    & "The minimum version of Smart DFM required is " & strSelectedDFMRuleSetVersionNumber _
                    & "." _
                    & vbNewLine _
                    & vbNewLine _
                    & "Please upgrade your version of Smart DFM to the latest version available."

        MessageBox.Show(strMessage, "Smart DFM Upgrade Required", MessageBoxButtons.OK, MessageBoxIcon.Information)

        ' InitializeQuote reads this flag and skips InitializeXMLFormFile while it is set.
        Me.blnIncorrectEZPCBQuoteVersionNumber = True
    End Sub
#End Region

#Region "Macro: LoadLastLoadedEZPCBQuoteFile"
    ''' <summary>
    ''' Tries to load the last file.
    ''' </summary>
    ''' <history>Last revision
    '''<para>02/08/2013</para>
    ''' </history>
    ''' 
    Private Function LoadLastLoadedEZPCBQuoteFile() As String
        Const cstrThisProcedureName As String = "LoadLastLoadedEZPCBQuoteFile"

        ' A missing file returns "No File Loaded" with no message. QuoteFileName changes only when
        ' the read returns "OK".
        If System.IO.File.Exists(Me.LastLoadedEZPCBQuoteFileName) = True Then
            Try
                Dim strFileStatus As String = ""
                strFileStatus = Me.ReadMasterBinFile(Me.LastLoadedEZPCBQuoteFileName)
                If strFileStatus = "OK" Then
                    Me.QuoteFileName = Me.LastLoadedEZPCBQuoteFileName
                    Return "OK"
                Else
                    Return "Error"

                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
                Return "Error"
            End Try
        Else
            Return "No File Loaded"
        End If
    End Function
#End Region

#Region "Macro: ComputeHashCode"
    ''' <summary>
    ''' Computes the hash code for the input data.
    ''' see http://msdn.microsoft.com/en-us/library/system.security.cryptography.sha512managed.aspx
    ''' </summary>
    ''' <param name="abytDataToHash">The data to hash</param>
    ''' <returns>the sha512 hash code of the passed in data as an array of bytes</returns>
    ''' <history>Last revision
    '''<para>05/01/2013</para>
    ''' </history>
    ''' 
    Private Function ComputeHashCode(abytDataToHash As Byte()) As Byte()
        Const cstrThisProcedureName As String = "ComputeHashCode"
        Dim byteReturnValue As Byte() = Nothing
        Dim cSHA512Managed As SHA512Managed

        Try
            ' SHA512Managed always produces a 64-byte digest. On an exception the message is shown
            ' and Nothing is returned.
            cSHA512Managed = New SHA512Managed
            byteReturnValue = cSHA512Managed.ComputeHash(abytDataToHash)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try


        Return byteReturnValue

    End Function

    Private Function ComputeHashCode(strDataToHash As String) As String
        Const cstrThisProcedureName As String = "ComputeHashCode"
        Dim strReturnValue As String = ""
        Dim abytDataToHash As Byte() = Nothing

        ' The string is hashed as UTF-8 bytes and returned as Base64, matching the output form of
        ' ComputeHashCodeForFile. On failure the result is an empty string.
        abytDataToHash = System.Text.Encoding.UTF8.GetBytes(strDataToHash)
        Try
            Dim cSHA512Managed As New SHA512Managed
            Dim byteReturnValue As Byte() = Nothing
            byteReturnValue = cSHA512Managed.ComputeHash(abytDataToHash)
            strReturnValue = Convert.ToBase64String(byteReturnValue)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        Return strReturnValue

    End Function

#End Region

#Region "Macro: ComputeHashCodeForFile"

    ''' <summary>
    ''' Computes the hash code for the input data.
    ''' see http://msdn.microsoft.com/en-us/library/system.security.cryptography.sha512managed.aspx
    ''' </summary>
    ''' <param name="strFileNameToHash">The name of the file to hash</param>
    ''' <returns>the sha512 hash code of the passed in file name as a string</returns>
    ''' <history>Last revision
    '''<para>01/01/2013</para>
    ''' </history>
    ''' 
    Private Function ComputeHashCodeForFile(strFileNameToHash As String) As String
        Const cstrThisProcedureName As String = "ComputeHashCode"
        Dim strReturnValue As String = ""
        Dim mcSHA512Managed As HashAlgorithm = Nothing

        mcSHA512Managed = New SHA512Managed

        Try
            Me.Cursor = Cursors.WaitCursor
            ' FileMode.Open requires an existing file, and the whole stream is hashed from its
            ' start.
            Dim inFile As New FileStream(strFileNameToHash, FileMode.Open)
            Dim aByteHash As Byte() = mcSHA512Managed.ComputeHash(inFile)
            inFile.Close()
            strReturnValue = Convert.ToBase64String(aByteHash)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            ' Finally still restores the cursor when this return is taken.
            Return "Error"
        Finally
            Me.Cursor = Cursors.Default
        End Try

        Return strReturnValue
    End Function
#End Region

#Region "Macro: AddDFMWelcomeControl"
    ''' <summary>
    ''' Adds the DFMWelcomeControl
    ''' </summary>
    ''' <history>Last revision
    '''<para>11/6/2014</para>
    ''' </history>
    '''
    Private Sub AddDFMWelcomeControl()

        'If the DFMWelcomeControl exists, destroy it so we can allocate new memory.
        '12/31/2012
        If Me.blnInitilizeInProgress = False Then
            ' While initialisation is in progress, controls already in the panel are kept.
            ' Controls.Clear removes controls but does not dispose them.
            If Me.pnlDFMDetailsBottom.Controls.Count <> 0 Then
                Me.pnlDFMDetailsBottom.Controls.Clear()
            End If
        End If
        ' Every call makes a new control and attaches the handler to it.
        Me.DFMWelcomeControl = New Welcome
        Me.DFMWelcomeControl.SuspendLayout()

        AddHandler DFMWelcomeControl.SetEZPCBQuoteProperty_Event, AddressOf Me.SetEZPCBQuoteProperty_EventRaised_From_Welcome

        Me.DFMWelcomeControl.AutoOrManual = Me.m_AutoOrManual
        Me.DFMWelcomeControl.AnalyzeMyDesign = Me.blnAnalyzeMyDesign
        Dim colVendorNames As Collection(Of String)
        Dim colSelectedRuleSetNames As Collection(Of String)

        ' With no vendors, PCBVendorNames is left at the control's default.
        If m_PCBVendors.Count <> 0 Then
            colVendorNames = New Collection(Of String)
            For Each PCBVendor As PCBVendor In m_PCBVendors
                colVendorNames.Add(PCBVendor.Name)
            Next
            Me.DFMWelcomeControl.PCBVendorNames = colVendorNames
        End If

        'We only want to show those DFM Rules that have a value.
        'The Assignment Rules have the blank value.
        colSelectedRuleSetNames = New Collection(Of String)

        ' SelectedDFMRuleSet must be set before this runs.
        For Each DFMRule As DFMRule In Me.SelectedDFMRuleSet.DFMRules
            If DFMRule.Rule <> "" Then
                colSelectedRuleSetNames.Add(DFMRule.Rule)
            End If
        Next
        Me.DFMWelcomeControl.DFMRules = colSelectedRuleSetNames

        'We will use this name when the Maximize/Unmaximize button is clicked.
        Me.DFMWelcomeControl.DFMTitle = Me.lblDFMTitle.Text
        'The QuotePlayerStatus determines which runs, 'Start', 'Pause', 'Stop'
        Me.DFMWelcomeControl.QuotePlayerStatus = m_QuotePlayerStatus
        'This is where you stop in the Quote List.
        Me.DFMWelcomeControl.StopAfter = strStopAfter
        Me.DFMWelcomeControl.Parent = pnlDFMDetailsBottom
        'In order to resize the control properly, you need to add these two lines immediately after adding the control to the panel.
        Me.DFMWelcomeControl.Dock = System.Windows.Forms.DockStyle.Fill
        ' Layout resumes only after Parent and Dock are set, so it runs once with the final
        ' settings.
        Me.DFMWelcomeControl.ResumeLayout()


    End Sub
#End Region

#Region "Macro: AddBetaDFMWelcomeControl"
    ''' <summary>
    ''' Adds the DFMWelcomeControl
    ''' </summary>
    Private Sub AddBetaDFMWelcomeControl()


        'If the DFMWelcomeControl exists, destroy it so we can allocate new memory.
        '12/31/2012
        If Me.blnInitilizeInProgress = False Then
            If Me.pnlDFMDetailsBottom.Controls.Count <> 0 Then
                Me.pnlDFMDetailsBottom.Controls.Clear()
            End If
        End If
        Me.DFMWelcomeControl_Beta = New Welcome_Beta
        Me.DFMWelcomeControl_Beta.SuspendLayout()

        AddHandler DFMWelcomeControl_Beta.SetEZPCBQuoteProperty_Event, AddressOf Me.SetEZPCBQuoteProperty_EventRaised_From_Welcome_Beta

        Me.DFMWelcomeControl_Beta.AutoOrManual = Me.m_AutoOrManual
        Me.DFMWelcomeControl_Beta.AnalyzeMyDesign = Me.blnAnalyzeMyDesign
        Dim colVendorNames As Collection(Of String)
        Dim colSelectedRuleSetNames As Collection(Of String)
        If m_PCBVendors.Count <> 0 Then
            colVendorNames = New Collection(Of String)
            For Each PCBVendor As PCBVendor In m_PCBVendors
                colVendorNames.Add(PCBVendor.Name)
            Next
            Me.DFMWelcomeControl_Beta.PCBVendorNames = colVendorNames
        End If
        ' Unlike the non-beta control, this one needs SelectedPCBVendor to be set.
        Me.DFMWelcomeControl_Beta.SelectedPCBVendorName = Me.SelectedPCBVendor.Name

        'We only want to show those DFM Rules that have a value.
        'The Assignment Rules have the blank value.
        colSelectedRuleSetNames = New Collection(Of String)

        For Each DFMRule As DFMRule In Me.SelectedDFMRuleSet.DFMRules
            If DFMRule.Rule <> "" Then
                colSelectedRuleSetNames.Add(DFMRule.Rule)
            End If
        Next
        Me.DFMWelcomeControl_Beta.DFMRules = colSelectedRuleSetNames

        'We will use this name when the Maximize/Unmaximize button is clicked.
        Me.DFMWelcomeControl_Beta.DFMTitle = Me.lblDFMTitle.Text
        'The QuotePlayerStatus determines which runs, 'Start', 'Pause', 'Stop'
        Me.DFMWelcomeControl_Beta.QuotePlayerStatus = m_QuotePlayerStatus
        'This is where you stop in the Quote List.
        Me.DFMWelcomeControl_Beta.StopAfter = strStopAfter
        Me.DFMWelcomeControl_Beta.Parent = pnlDFMDetailsBottom
        'In order to resize the control properly, you need to add these two lines immediately after adding the control to the panel.
        Me.DFMWelcomeControl_Beta.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DFMWelcomeControl_Beta.ResumeLayout()


    End Sub
#End Region

#Region "Macro: AddItemToQuoteLog"
    ''' <summary>
    ''' Adds a time stamped line to the Progress Log.
    ''' </summary>
    ''' <param name="strItemToAdd">The text to add in front of the date and time</param>
    ''' <remarks>
    ''' For DFM Development
    ''' </remarks>
    'Added on 12/23/2013 - 8:39 PM
    Private Sub AddItemToQuoteLog(ByVal strItemToAdd As String)
        Const cstrThisProcedureName As String = "AddItemToQuoteLog"
        ' The caller's text goes in front of the stamp, so callers end it with "on " or a space.
        ' For example: "Quote started on " followed by the long date and time.
        Me.lstProgressLog.Items.Add(strItemToAdd & Now.ToLongDateString & " " & Now.ToLongTimeString)
        If Me.lstProgressLog.Items.Count <> 0 Then
            ' Setting TopIndex to the last item scrolls the newest entry into view.
            Me.lstProgressLog.TopIndex = Me.lstProgressLog.Items.Count - 1
        End If
    End Sub
#End Region

#Region "Macro: SaveProgressLogFile"
    ''' <summary>
    ''' Saves the progress log file as a text file in the temp directory.
    ''' </summary>
    ''' <history>Last revision
    '''<para>04/25/2014</para>   
    ''' </history>
    ''' 
    Private Sub SaveProgressLogFile()
        Const cstrThisProcedureName As String = "SaveProgressLogFile"
        Dim strDateAsFileName As String
        Dim strTimeAsFileName As String
        Dim strFullFileName As String

        strDateAsFileName = Now.Date.ToShortDateString
        strDateAsFileName = strDateAsFileName.Replace("/"c, "_"c)
        strTimeAsFileName = Now.ToShortTimeString
        strTimeAsFileName = strTimeAsFileName.Replace(":", "")

        '07/13/2015
        strFullFileName = Me.TempDirectory & "\ProgressLog"

        Try
            ' The path has no date or time in it, so each save overwrites the previous log.
            ' DeleteUnneededFiles also removes it when a new quote starts.
            Dim objWrite As New System.IO.StreamWriter(strFullFileName)
            objWrite.WriteLine("TeldeVan EZPCBQuote Progress Log")
            'Get the current Date and time.
            objWrite.WriteLine("Created " & Now.ToLongDateString & ", " & Now.ToLongTimeString)
            objWrite.WriteLine()

            'Update the Screen
            Me.AddItemToQuoteLog("Progress Log saved ")
            'Save the Screen.
            For Each strListItem As String In Me.lstProgressLog.Items
                ' The "Progress Log saved" entry was added before this loop, so it is the last
                ' line in the file.
                objWrite.WriteLine(strListItem)
            Next
            objWrite.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Progress Log File Error")
        End Try
    End Sub

#End Region

#Region "Macro: InitializeQuote"
    ''' <summary>
    ''' Initialize all the variables so a 'New Quote' can be loaded and ready to be analyzed.
    ''' </summary>
    ''' <history>Last revision
    '''<para>07/15/2014</para>
    ''' </history>
    Private Sub InitializeQuote()
        Const cstrThisProcedureName As String = "InitializeQuote"

        'quote status
        blnRunningDFMReview = False
        blnGetMTWResultsFromXMZFile = False

        ' The log is cleared first, so the "initialized" entry below starts the new log.
        If Me.lstProgressLog.Items.Count <> 0 Then
            Me.lstProgressLog.Items.Clear()
        End If
        Me.btnRunDFM.Enabled = False
        Me.tsmiTools_RunDFMAnalyzer.Enabled = False
        Me.tsmiTools_LayerReview.Enabled = False

        'start with defaults then quote will change them
        Me.QuoteFileName = Me.strMyQuoteFilesDirectory & "\" & "New Quote.ezq"
        If Me.blnViewMasterEZHasInitializedMe Then
            Me.AddItemToQuoteLog("Quote named """ & Me.m_QuoteName & """ initialized on ")
        End If

        'First empty the directories of any files from the last session.
        Me.DeleteUnneededFiles()

        Me.DFMSummaryDataSource = "EZPCBQuote"

        ' This is skipped once InformUserOfIncorrectVersionNumber has set the flag.
        If Me.blnIncorrectEZPCBQuoteVersionNumber = False Then
            Me.InitializeXMLFormFile()
        End If

        ' "Initialize" is the status StartQuote checks to select the first rule node.
        Me.m_QuotePlayerStatus = "Initialize"
        Me.DetermineQuotePlayerButtonStatus(Me.m_QuotePlayerStatus)
        Me.DetermineUserInterfaceStatus("Disable")

        Me.tsDFMCheckList.Enabled = True
        Me.tsmiQuote_Save.Enabled = False
        'Stop a person from renaming their quotes.
        Me.tsmiQuote_SaveAs.Enabled = False
        Me.tsbDFMCheckList_SendMyFileToTeldeVan.Enabled = False
        Me.btnSendToTeldeVan.Enabled = False

        If Me.pnlDFMDetailsBottom.Controls.Count <> 0 Then
            Me.pnlDFMDetailsBottom.Controls.Clear()
        End If

        ' Clear removed the welcome control, so it is added back here. The control matching
        ' blnBetaMode must already have been made by its Add routine.
        If Me.blnBetaMode = False Then
            Me.DFMWelcomeControl.Parent = pnlDFMDetailsBottom
            Me.DFMWelcomeControl.BringToFront()

        Else
            Me.DFMWelcomeControl_Beta.Parent = Me.pnlDFMDetailsBottom
            Me.DFMWelcomeControl_Beta.BringToFront()
        End If

        Me.strPreviouslySelectedNodeName = "Getting Started"
        Me.lblDFMTitle.Text = Me.strPreviouslySelectedNodeName
        Me.lblErrors.Text = "0 Errors"
        Me.tsbDFMCheckList_IgnoreDFMErrors.Enabled = False
        '08/23/2016
        Me.btnIgnoreErrors.Enabled = False
        'set zero defects color for error summary labels
        Me.lblErrors.BackColor = Me.m_clrZeroErrorsOrWarnings
        Me.lblWarnings.Text = "0 Warnings"
        Me.lblWarnings.BackColor = Me.m_clrZeroErrorsOrWarnings

    End Sub
#End Region

#Region "Macro: DeleteUnneededFiles"
    ''' <summary>
    ''' Delete the Raw Files The Customer Has Sent, the DFM bin files and those in the temp directory as well.
    ''' </summary>
    ''' <history>Last revision
    '''<para>1</para>
    '''<para>07/15/2014</para>
    ''' </history>
    ''' 
    Private Sub DeleteUnneededFiles()
        Try
            ' Only files are deleted, not subfolders. The first failure stops the rest, including
            ' the folders after it.
            Dim dirInfo As New DirectoryInfo(Me.m_OriginalCustomerDataDirectory)
            For Each fileInfo As FileInfo In dirInfo.GetFiles
                fileInfo.Delete()
            Next
            Dim dirInfoDFMBin As New DirectoryInfo(Me.strDFMBinFilesDirectory)
            For Each fileInfo As FileInfo In dirInfoDFMBin.GetFiles
                fileInfo.Delete()
            Next
            Dim dirInfoTemp As New DirectoryInfo(Me.TempDirectory)
            For Each fileInfo As FileInfo In dirInfoTemp.GetFiles
                fileInfo.Delete()
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error During Initialization", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region


#End Region


#Region "Action Macros"
#Region "Macro: StartQuote"
    ''' <summary>
    ''' This sub is responsible for starting the Quote.
    ''' </summary>
    ''' <history>Last revision
    '''<para>5</para>   
    '''<para>01/02/2014</para>   
    ''' </history>
    '''
    Private Sub StartQuote()
        ' Only the "Initialize" status does the setup. Any other status just moves to "Start".
        Select Case Me.QuotePlayerStatus
            Case "Initialize"
                'Before I start the Quote, execution must go to the first DFM item
                'on the TreeView.
                Me.tvDFM.SelectedNode = Me.tvDFM.Nodes.Item(0).Nodes.Item(0)
                'And display them.
                Me.DetermineUserInterfaceStatus("Enable")

                Me.AddItemToQuoteLog("Quote started on ")
                ' DoDFM gets the command name, the error limit and False as one comma-joined
                ' string.
                Me.DoDFM("StopAfterXErrors, " & Me.strStopAfterXErrors & ", False")

                'Update the Quote Progress Log to show the Selected Vendor
                Me.AddItemToQuoteLog("PCBVendor " & Me.SelectedPCBVendor.Name & " selected on ")
                Me.AddItemToQuoteLog("Rule Set " & Me.SelectedDFMRuleSet.RuleSetName & " selected on ")

        End Select

        Me.m_QuotePlayerStatus = "Start"
        Me.DetermineQuotePlayerButtonStatus(Me.m_QuotePlayerStatus)

        Me.btnStartOver.Enabled = True
    End Sub
#End Region

#End Region

#End Region

End Class
