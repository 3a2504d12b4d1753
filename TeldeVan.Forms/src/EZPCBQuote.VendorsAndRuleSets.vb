Option Strict Off

Imports System.Collections.ObjectModel
Imports System.Data.SqlClient
Imports System.IO
Imports System.Net
Imports Ionic.Zip
Imports TeldeVan.DFMControls
Imports WebComm
Imports WebFileTransfer


Partial Public Class EZPCBQuote
    Inherits UserControl

    ''' <summary>
    ''' Zips the source file into the quote files folder, uploads the zip as strDestinationFileName,
    ''' and deletes the source file. Returns "OK" or a short error text, and errors are also shown
    ''' in message boxes.
    ''' </summary>
    Private Function SendDataToSmartDFMViaFTP(ByVal strSourceFileName As String, ByVal strDestinationFileName As String) As String
        Dim strResult As String = "OK"

        ' Zip the SILK file because it takes forever to upload.
        If File.Exists(strSourceFileName) = False Then Return "Source File Not Found"

        ' For a source C:\q\board.slk this gives <quote files dir>\board.zip. A second source with
        ' the same base name reuses that zip name.
        Dim strZIPFileName As String = strMyQuoteFilesDirectory & "\" & Path.GetFileNameWithoutExtension(strSourceFileName) & ".zip"
        Try
            Using zip As ZipFile = New ZipFile()
                ' The empty directory path stores the file at the root of the archive, without its
                ' folders.
                zip.AddFile(strSourceFileName, "")
                zip.Save(strZIPFileName)
            End Using
        Catch ex16 As Exception
            MessageBox.Show(ex16.Message)
            strResult = "Error Creating Zip"
            Return strResult
        End Try

        ' Get the object used to communicate with the server.
        Dim FTPRequest As FtpWebRequest = WebRequest.Create("ftp://ftp.quotes.example/" & strDestinationFileName)

        ' FTP Credentials
        Dim objCredentials As New NetworkCredential("FTP_USER", "FTP_PASSWORD")
        FTPRequest.Credentials = objCredentials

        ' FTP Command
        FTPRequest.Method = "STOR"

        ' FTP Configuration
        FTPRequest.UseBinary = True
        ' Active mode, in which the server opens the data connection back to this machine.
        FTPRequest.UsePassive = False
        ' 15 seconds, given in milliseconds; it covers GetRequestStream below.
        FTPRequest.Timeout = 15000

        Me.Cursor = Cursors.WaitCursor
        Dim FTPStream As Stream = Nothing
        Try
            ' Login and STOR happen here. A failure deletes the source file and returns before the
            ' zip is read.
            FTPStream = FTPRequest.GetRequestStream
        Catch ex As Exception
            Dim strMessage As String = ""
            Dim e1 As IDictionaryEnumerator = ex.Data.GetEnumerator
            While e1.MoveNext
                Dim de As DictionaryEntry = CType(e1.Current, DictionaryEntry)
                strMessage = strMessage & de.Key.ToString & "     " & de.Value.ToString & vbCrLf
            End While
            If strMessage <> "" Then
                MessageBox.Show(strMessage)
            End If
            If FTPStream IsNot Nothing Then
                FTPStream.Close()
            End If
            ' The source file is deleted on this failure path too, while the zip stays in the
            ' quote files folder.
            If File.Exists(strSourceFileName) Then
                Try
                    File.Delete(strSourceFileName)
                Catch ex18 As Exception
                    MessageBox.Show(ex18.Message)
                End Try
            End If
            If FTPStream IsNot Nothing Then
                FTPStream.Close()
                FTPStream.Dispose()
            End If
            Return "Exception During FTP Upload"
        Finally
            ' Restores the cursor whether or not the stream opened; it is set again before the
            ' upload loop.
            Me.Cursor = Cursors.Default
        End Try
        ' The whole zip is held in memory for the chunked writes.
        Dim buf() As Byte = System.IO.File.ReadAllBytes(strZIPFileName)

        Dim intBytesTransferred As Integer = 0
        Dim intFileLength As Integer = buf.Length
        Dim position As Integer = 0
        Dim remaining As Integer = buf.Length
        Dim curQty As Integer = 4096 ' 4K
        Dim intPctComplete As Integer = 0
        Dim ftp_progress As New FTPProgress
        ftp_progress.FileName = Path.GetFileName(strZIPFileName)

        Try
            Me.Cursor = Cursors.WaitCursor
            ftp_progress.Show()
            ' Writes whole 4096-byte chunks while at least one full chunk remains, and the tail is
            ' written after the loop. For a 10000-byte zip this writes chunks at 0 and 4096
            ' (position 8192), then the last 1808 bytes. The literal 4096 here must change
            ' together with curQty.
            While remaining >= 4096
                FTPStream.Write(buf, intBytesTransferred, curQty)
                position = position + curQty
                intBytesTransferred = position
                remaining = intFileLength - position
                ' Integer division rounds progress down: 4096 of 10000 bytes shows 40 and 8192
                ' shows 81. The bar reaches 100 only when the length is an exact multiple of 4096.
                intPctComplete = (position * 100) \ intFileLength
                ftp_progress.PercentComplete = intPctComplete
                ftp_progress.Refresh()
            End While
            ' With Option Strict Off the Integer converts to Boolean, so any nonzero remainder is
            ' written and zero skips the call.
            If remaining Then
                FTPStream.Write(buf, intBytesTransferred, remaining)
            End If
        Catch ex5 As Exception
            Return "Exception During FTP Upload"
        Finally
            ' Runs on success and on failure, including after the Return in the catch. The source
            ' file is removed here if present; the zip is kept.
            If File.Exists(strSourceFileName) Then
                Try
                    File.Delete(strSourceFileName)
                Catch ex16 As Exception
                    MessageBox.Show(ex16.Message)
                End Try
            End If
            If FTPStream IsNot Nothing Then
                FTPStream.Close()
                FTPStream.Dispose()
            Else
                strResult = "FTP Stream Doesn't Exist"
            End If
            ftp_progress.Close()
            ftp_progress.Dispose()
            Me.Cursor = Cursors.Default
        End Try
        Return strResult
    End Function

    ''' <summary>
    ''' Rebuilds m_PCBVendors from the active rows of Vendors, keeping IDs 300, 790, 820 and 850,
    ''' plus Beta vendors in beta mode. Returns "OK" or "Error".
    ''' </summary>
    Private Function GetPCBVendorCollectionFromSQLServer() As String
        ' For each active PCB Vendor that is Elite or IsEZQMFG (including those in Beta),
        ' update or insert into the PCBVendor collection.

        ' The list is emptied before connecting, so a failed query leaves it empty or holding only
        ' the vendors read before the failure.
        If m_PCBVendors.Count <> 0 Then
            m_PCBVendors.Clear()
        End If

        ' Create the results string
        Dim strResult As String = "OK"

        ' Create a connection to SQL Server on TeldeVan servers
        Dim builder As New SqlConnectionStringBuilder
        builder.DataSource = "sql.quotes.example"
        builder.UserID = "DB_USER"
        builder.Password = "DB_PASSWORD"
        builder.InitialCatalog = "MyPCBQuote"
        builder.IntegratedSecurity = False
        Dim connection As New SqlConnection(builder.ConnectionString)

        ' Create a SqlDataReader
        Dim reader As SqlDataReader

        ' Create a SqlCommand
        Dim command As New SqlCommand

        ' Declare a Message String
        Dim strMessage As String = ""

        ' Declare a Column Index
        Dim intCol As Integer = -1

        ' Declare the PCB Vendor ID
        Dim strID As String = ""

        ' Declare the PCB Vendor Name
        Dim strName As String = ""

        ' Declare the IsElite Boolean
        Dim blnIsElite As Boolean = False

        ' Declare the IsReleased Boolean
        Dim blnIsReleased As Boolean = False

        Try

        Catch ex As Exception
            Dim strError As String = ""
            Dim e1 As IDictionaryEnumerator = ex.Data.GetEnumerator
            While e1.MoveNext
                Dim de As DictionaryEntry = CType(e1.Current, DictionaryEntry)
                strError = strError & de.Key.ToString & "     " & de.Value.ToString & vbCrLf
            End While
            ' 20100717  Allow to through.  We'll see how this turns out.
        End Try

        Try
            ' Open the connection to the SQL Server
            connection.Open()

            ' Construct a SQL command 
            command.Connection = connection

            ' Select the PCB Vendors
            command.CommandText = "SELECT [ID], [Name], [IsElite], [IsEZPCBQuoteManufacturer], [IsReleased], [IsBeta] " & _
                    "FROM [dbo].[Vendors] "
            command.CommandText += "WHERE IsActive = 'True'"

            ' Get the SqlDataReader
            reader = command.ExecuteReader()

            ' Read the SqlDataReader
            Dim aPCBVendor As PCBVendor
            While reader.Read

                ' Create a PCBVendor object.
                aPCBVendor = New PCBVendor

                ' Set the PCB Vendor ID
                intCol = reader.GetOrdinal("ID")
                If intCol <> -1 Then
                    ' IDs are kept as decimal strings, so 300 becomes "300", and every later ID
                    ' comparison is a string comparison.
                    aPCBVendor.ID = reader.GetInt32(intCol).ToString
                Else
                    If reader.IsClosed = False Then reader.Close()
                    If connection IsNot Nothing Then connection.Close()
                    MessageBox.Show("Problem encountered retrieving the PCB Vendor ID.")
                    Return "Error"
                End If

                ' Set the PCB Vendor Name
                intCol = reader.GetOrdinal("Name")
                If intCol <> -1 Then
                    aPCBVendor.Name = reader.GetString(intCol)
                Else
                    If reader.IsClosed = False Then reader.Close()
                    If connection IsNot Nothing Then connection.Close()
                    MessageBox.Show("Problem encountered retrieving PCB Vendor Name.")
                    Return "Error"
                End If

                ' Set the IsElite Status
                intCol = reader.GetOrdinal("IsElite")
                If intCol <> -1 Then
                    aPCBVendor.IsElite = reader.GetBoolean(intCol)
                Else
                    If reader.IsClosed = False Then reader.Close()
                    If connection IsNot Nothing Then connection.Close()
                    MessageBox.Show("Problem encountered retrieving the IsElite status.")
                    Return "Error"
                End If

                ' Set the IsEZPCBQuoteManufacturer Status
                intCol = reader.GetOrdinal("IsEZPCBQuoteManufacturer")
                If intCol <> -1 Then
                    aPCBVendor.IsEZQMFG = reader.GetBoolean(intCol)
                Else
                    If reader.IsClosed = False Then reader.Close()
                    If connection IsNot Nothing Then connection.Close()
                    MessageBox.Show("Problem encountered retrieving the IsEZPCBQuoteManufacturer status.")
                    Return "Error"
                End If

                ' Set the IsReleased Status
                intCol = reader.GetOrdinal("IsReleased")
                If intCol <> -1 Then
                    aPCBVendor.IsReleased = reader.GetBoolean(intCol)
                Else
                    If reader.IsClosed = False Then reader.Close()
                    If connection IsNot Nothing Then connection.Close()
                    MessageBox.Show("Problem encountered retrieving the IsReleased status.")
                    Return "Error"
                End If

                ' Set the IsBeta Status
                intCol = reader.GetOrdinal("IsBeta")
                If intCol <> -1 Then
                    aPCBVendor.IsBeta = reader.GetBoolean(intCol)
                Else
                    If reader.IsClosed = False Then reader.Close()
                    If connection IsNot Nothing Then connection.Close()
                    MessageBox.Show("Problem encountered retrieving the IsBeta status.")
                    Return "Error"
                End If

                ' Only add the EZQ MFG's until the other Vendors have been added.

                ' In EZQL, add the EZQL MFG's.
                If aPCBVendor.ID = "300" Then
                    m_PCBVendors.Add(aPCBVendor)
                End If

                ' In EZQH, add the EZQH MFG's.
                If aPCBVendor.ID = "790" Then
                    m_PCBVendors.Add(aPCBVendor)
                End If
                If aPCBVendor.ID = "820" Then
                    m_PCBVendors.Add(aPCBVendor)
                End If
                If aPCBVendor.ID = "850" Then
                    m_PCBVendors.Add(aPCBVendor)
                End If

                ' In Beta Mode, also add the vendors that are in Beta.
                Select Case blnBetaMode
                    Case True
                        If aPCBVendor.IsBeta AndAlso Not m_PCBVendors.Contains(aPCBVendor) Then
                            ' A Beta vendor whose ID is also in the fixed list above was already
                            ' added there and is not added again.
                            m_PCBVendors.Add(aPCBVendor)
                        End If
                End Select

            End While

            ' Close the reader.
            reader.Close()

        Catch ex5 As Exception
            If connection IsNot Nothing Then connection.Close()
            Dim strError As String = ""
            Dim e1 As IDictionaryEnumerator = ex5.Data.GetEnumerator
            While e1.MoveNext
                Dim de As DictionaryEntry = CType(e1.Current, DictionaryEntry)
                strError = strError & de.Key.ToString & "     " & de.Value.ToString & vbCrLf
            End While
            ' strError holds only the ex.Data entries, not ex.Message, so the box may start with a
            ' blank line.
            MessageBox.Show(strError & vbCrLf & "While trying to retrieve the PCB Vendor information," & vbCrLf & _
                            "EZPCBQuote was unable to connect to the TeldeVan Servers." & vbCrLf & vbCrLf & _
                            "Most likely this is because you do not have an" & vbCrLf & ("internet connection".Trim) & vbCrLf & _
                            vbCrLf & "You may work offline to prepare your quote." & vbCrLf & "However, you should be aware that:" & _
                            vbCrLf & vbCrLf & "   1. You may be preparing a quote from an obsolete" & vbCrLf & _
                            "      DFM Rule Set." & vbCrLf & _
                            vbCrLf & "   2. You will need to establish an internet connection" & vbCrLf & _
                            "      before you can retrieve your quote.", "Could Not Connect To Internet", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            strResult = "Error"
        End Try

        ' Close the Connection
        If connection IsNot Nothing Then
            ' Close is harmless on a connection that is already closed, so it can follow the close
            ' in the catch.
            connection.Close()
        End If

        ' This also runs after a failure and logs whatever vendors were read.
        If blnEZQDiagnosticsFileShouldBeGenerated Then
            cstrEZQDiagnosticContents.Add("")
            cstrEZQDiagnosticContents.Add("PCB Vendors retrieved from TeldeVan Servers:")
            cstrEZQDiagnosticContents.Add("   " & Now.ToLongDateString & "; " & Now.ToLongTimeString)
            For Each aPCBVendor As PCBVendor In m_PCBVendors
                cstrEZQDiagnosticContents.Add(aPCBVendor.Name & "; " & aPCBVendor.ID & _
                                "  IsEZQMFG = " & aPCBVendor.IsEZQMFG.ToString)
            Next
            SaveEZQDiagnosticFile("Append")
        End If

        Return strResult

    End Function

    ''' <summary>
    ''' Writes each in-use rule set of a loaded vendor to &lt;rules
    ''' dir&gt;\VendorName\RuleSetName.xmz and adds it to that vendor's RuleSetCollection. Returns
    ''' "OK" or "Error"; rule sets added before a failure are kept.
    ''' </summary>
    Private Function GetDFMRuleSetsFromSQLServer(ByVal strVendorType As String) As String
        ' For each DFM Rule Set which pertains to each active PCB Vendor,
        ' update or insert into the DFMRuleSet collection.

        ' Create the results string
        Dim strResult As String = "OK"

        ' Create a connection to SQL Server on TeldeVan servers
        Dim builder As New SqlConnectionStringBuilder
        builder.DataSource = "sql.quotes.example"
        builder.UserID = "DB_USER"
        builder.Password = "DB_PASSWORD"
        builder.InitialCatalog = "MyPCBQuote"
        builder.IntegratedSecurity = False
        Dim connection As New SqlConnection(builder.ConnectionString)

        ' Create a SqlDataReader
        Dim reader As SqlDataReader

        ' Create a SqlCommand
        Dim command As New SqlCommand

        ' Declare a Message String
        Dim strMessage As String = ""

        ' Declare a Column Index
        Dim intCol As Integer = -1

        ' Declare the raw DFM Rule Content String
        Dim strRawDFMRuleContent As String = ""

        ' Declare the Vendor ID String
        Dim strVendorID As String = ""

        ' Declare the RuleSet Name String
        Dim strRuleSetName As String = ""

        ' Declare the Is EZQMFG Boolean
        Dim booIsEZQMFG As Boolean = False

        ' Declare the UseLocks Boolean
        Dim booUseLocks As Boolean = False

        ' Create the DFM Rule Sets's directory, if necessary
        Try
            If Directory.Exists(strDFMRulesDirectory) = False Then
                Directory.CreateDirectory(strDFMRulesDirectory)
            End If
        Catch ex14 As Exception
            MessageBox.Show(ex14.Message)
            Return "Could not create DFM Rules Directory"
        End Try

        ' Create a collection of DFM Rule Sets
        Dim DFMRuleSetCollection As New Collection(Of String)

        ' Create the DFM Rule Set's file name
        Dim strRuleSetFileName As String = ""

        Try
            ' Open the connection to the SQL Server
            connection.Open()

            ' Construct a SQL command 
            command.Connection = connection

            ' SELECT the VendorID, RuleSetName, and strXML
            command.CommandText = "SELECT [VendorID]"

            ' Add the RuleSetName column to the command
            command.CommandText += ", [RuleSetName]"

            ' Add the strXML column to the command
            command.CommandText += ", [strXML]"

            ' Add the IsEZQMFG status to the command
            command.CommandText += ", [IsEZQMFG]"

            ' Add the rest of the command
            command.CommandText += " FROM [dbo].[VendorRuleSets] "
            command.CommandText += "WHERE InUse = 'True'"

            ' Get the SqlDataReader
            reader = command.ExecuteReader()

            ' Read the SqlDataReader
            While reader.Read

                ' Get the Is EZQMFG
                intCol = reader.GetOrdinal("IsEZQMFG")
                If intCol <> -1 Then
                    booIsEZQMFG = reader.GetBoolean(intCol)
                Else
                    If reader.IsClosed = False Then reader.Close()
                    If connection IsNot Nothing Then connection.Close()
                    MessageBox.Show("Problem encountered retrieving ""IsEZQMFG"" from VendorDFMRuleSet")
                    Return "Error"
                End If

                ' Get the RuleSetName Data.
                intCol = reader.GetOrdinal("RuleSetName")
                If intCol <> -1 Then
                    strRuleSetName = reader.GetString(intCol)
                Else
                    If reader.IsClosed = False Then reader.Close()
                    If connection IsNot Nothing Then connection.Close()
                    MessageBox.Show("Problem encountered retrieving ""RuleSetName"" from VendorDFMRuleSet")
                    Return "Error"
                End If

                ' Get the VendorID Data.
                intCol = reader.GetOrdinal("VendorID")
                If intCol <> -1 Then
                    strVendorID = reader.GetInt32(intCol).ToString
                Else
                    If reader.IsClosed = False Then reader.Close()
                    If connection IsNot Nothing Then connection.Close()
                    MessageBox.Show("Problem encountered retrieving ""VendorID"" from VendorDFMRuleSet")
                    Return "Error"
                End If

                ' Get the strXML Data.
                intCol = reader.GetOrdinal("strXML")
                If intCol <> -1 Then
                    strRawDFMRuleContent = reader.GetString(intCol)
                Else
                    If reader.IsClosed = False Then reader.Close()
                    If connection IsNot Nothing Then connection.Close()
                    MessageBox.Show("Problem encountered retrieving ""strXML"" from VendorDFMRuleSet")
                    Return "Error"
                End If

                ' Get the VendorID Data.
                intCol = reader.GetOrdinal("VendorID")
                If intCol <> -1 Then
                    strVendorID = reader.GetInt32(intCol).ToString
                Else
                    If reader.IsClosed = False Then reader.Close()
                    If connection IsNot Nothing Then connection.Close()
                    MessageBox.Show("Problem encountered retrieving ""VendorID"" from VendorDFMRuleSet")
                    Return "Error"
                End If

                ' Write the DFM Rule File for each Vendor.
                For Each aPCBVendor As PCBVendor In m_PCBVendors
                    If aPCBVendor.ID.ToString = strVendorID Then

                        ' This snippet should be temporary or controlled by a setting.
                        ' Only pay attention to PCB Vendors matching the vendor type.
                        Select Case strVendorType
                            Case "NotEZQ"
                                MessageBox.Show("Unexpected Vendor encountered in GetDFMRuleSetFromSQLServer")
                                Continue For
                            Case "NewMode", "300", "790", "820", "850"

                            Case Else
                                Continue For
                        End Select

                        Dim blnDownload As Boolean = False
                        Select Case aPCBVendor.ID
                            Case "300", "790", "820", "850"
                                blnDownload = True
                        End Select
                        Select Case blnBetaMode
                            Case True
                                If aPCBVendor.IsBeta Then blnDownload = True
                            Case False

                        End Select

                        If blnDownload Then

                            ' Build the path and file name
                            strRuleSetFileName = strDFMRulesDirectory & "\" & aPCBVendor.Name & "\" & strRuleSetName & ".xmz"

                            ' Make sure the subdirectory exists.
                            If Directory.Exists(System.IO.Path.GetDirectoryName(strRuleSetFileName)) = False Then
                                System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(strRuleSetFileName))
                            End If

                            ' Save the DFM Rule Set.
                            EncryptXMLString(strRawDFMRuleContent, strRuleSetFileName)

                            ' Create the DFM Rule Set
                            Dim tRuleSet As New DFMRuleSet

                            ' Get the full string of data for this result.
                            tRuleSet = GetDFMRuleSet(strRuleSetFileName)

                            ' Assign the IsEZQMFG Data
                            tRuleSet.IsEZQMFG = booIsEZQMFG

                            ' Add the DFM Rule Set to this PCB Vendor object's RuleSetCollection
                            aPCBVendor.RuleSetCollection.Add(tRuleSet)
                            ' Only the first vendor with a matching ID receives the rule set.
                            Exit For
                        End If
                    End If
                Next
            End While

            ' Close the reader.
            reader.Close()

        Catch ex As Exception
            ' Shows one box for ex.Message, then one warning box per ex.Data entry. With no
            ' entries, only the first box appears.
            MessageBox.Show(ex.Message)

            ' On error, close the connection.

            If connection IsNot Nothing Then connection.Close()

            Dim e1 As IDictionaryEnumerator = ex.Data.GetEnumerator
            While e1.MoveNext
                Dim de As DictionaryEntry = CType(e1.Current, DictionaryEntry)
                MessageBox.Show(de.Key.ToString & "     " & de.Value.ToString & _
                                vbCrLf & vbCrLf & "While trying to retrieve the DFM Rule Sets," & vbCrLf & _
                                "EZPCBQuote was unable to connect to the TeldeVan Servers." & vbCrLf & vbCrLf & _
                                "Most likely this is because you don't have a" & vbCrLf & _
                                "connection to the internet" & vbCrLf & vbCrLf & _
                                "You may work offline to prepare your quote." & vbCrLf & _
                                "However, you should be aware that:" & vbCrLf & vbCrLf & _
                                "   1. You may be preparing a quote from an obsolete" & vbCrLf & _
                                "      DFM Rule Set." & vbCrLf & vbCrLf & _
                                "   2. You will need to establish an internet connection" & vbCrLf & _
                                "      before you can retrieve your quote.", _
                                "Could Not Connect To Internet", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End While

            strResult = "Error"
        End Try

        Me.Cursor = Cursors.WaitCursor
        If connection IsNot Nothing Then connection.Close()
        Return strResult
    End Function

    ''' <summary>
    ''' Rebuilds m_PCBVendors from the local rules folder. Each subfolder is a vendor named after
    ''' the folder, and each .xmz file in it is a rule set. strDFMRulesDirectory must exist, because
    ''' GetDirectories throws otherwise.
    ''' </summary>
    Private Sub GetPCBVendorsFromLocalStorage()
        ' For each PCB Vendor and DFM Rule Set directory found 
        ' in the DFM Rule Set path, create a PCB Vendor object with the
        ' pertinent information.
        If m_PCBVendors.Count <> 0 Then
            m_PCBVendors.Clear()
        End If

        ' Working Variables
        Dim intLocation As Integer = 0

        ' Open the DFMRules Directory
        Dim rootDirectory As DirectoryInfo = New DirectoryInfo(strDFMRulesDirectory)

        ' Get the PCB Vendor directories found in the DFM Rules Directory.
        Dim arrDirectories As DirectoryInfo() = rootDirectory.GetDirectories()

        If blnEZQDiagnosticsFileShouldBeGenerated Then
            cstrEZQDiagnosticContents.Add("GetPCBVendorsFromLocalStorage; strDFMRulesDirectory = " & strDFMRulesDirectory)
            cstrEZQDiagnosticContents.Add("  Directory contains the following files and directories:")
        End If

        ' Check to see if the desired number of PCB Vendors were retrieved.
        If arrDirectories.GetUpperBound(0) <> -1 Then
            ' Good; do nothing at this screen location.

            ' Make sure all DFM Rule Sets in the NetworkOfflineDFMRuleSets folder 
            ' are copied over to the MyPCBQuote user folder (copied only if not already present).    
            CopyFilesFromOfflineToDFMRulesDirectory()

            ' For each directory found (PCB Vendor) get the files in the folder.
            For Each di As DirectoryInfo In arrDirectories
                ' Log for diagnostics
                If blnEZQDiagnosticsFileShouldBeGenerated Then
                    cstrEZQDiagnosticContents.Add("    " & di.Name)
                End If

                ' Make a new PCB Vendor
                Dim aPCBVendor As New PCBVendor

                ' Set the PCB Vendor's name
                aPCBVendor.Name = di.Name

                ' Get the strXML.xmz files found in the PCB Vendor's directory.
                Dim arrFiles As FileInfo() = di.GetFiles()

                ' Check to see if the desired number of DFM Rule sets were retrieved.
                If arrFiles.GetUpperBound(0) <> -1 Then
                    ' Good; do nothing at this screen location.

                    ' For each DFM Rule Set, create a RuleInfoCollection.
                    For Each fi As FileInfo In arrFiles

                        ' Declare the strXML variable.
                        Dim strXML As String = ""

                        ' Store the full path and file name of the DFM Rule set.
                        strXML = fi.FullName

                        ' Make sure the file is a strXML.xmz file.
                        Dim strFileExt As String = System.IO.Path.GetExtension(strXML)
                        ' The extension test ignores case, so .xmz and .XMZ both count and other
                        ' files are skipped.
                        If strFileExt.ToUpper = ".XMZ" Then

                            ' Make a DFM Rule Set object
                            Dim aRuleSet As DFMRuleSet = GetDFMRuleSet(strXML)

                            ' Set the Vendor ID
                            aPCBVendor.ID = aRuleSet.PCBVendorID

                            ' Set the rule set name.
                            intLocation = fi.Name.IndexOf("."c)
                            If intLocation <> -1 Then
                                aRuleSet.RuleSetName = fi.Name.Substring(0, intLocation)
                            Else
                                ' Should never see this error.
                                aRuleSet.RuleSetName = fi.Name
                            End If

                            ' Add this DFM Rule Set to the PCB Vendor's 
                            ' DFMRuleSet collection
                            aPCBVendor.RuleSetCollection.Add(aRuleSet)
                        End If
                    Next
                Else
                    ' Do nothing.
                End If
                m_PCBVendors.Add(aPCBVendor)
            Next
        Else
            ' There are no vendor folders, so the local rules folder is replaced with the default
            ' set and then rescanned.
            If Directory.Exists(strDefaultDFMRuleSetsDirectory) Then
                Try
                    If Directory.Exists(strDFMRulesDirectory) Then
                        ' Without the recursive flag, Directory.Delete only removes an empty
                        ' folder. Here the folder has no subfolders, but any loose files make it
                        ' throw; the catch shows the message and the error box below follows.
                        Directory.Delete(strDFMRulesDirectory)
                        My.Computer.FileSystem.CopyDirectory(strDefaultDFMRuleSetsDirectory, strDFMRulesDirectory)
                        CopyFilesFromOfflineToDFMRulesDirectory()
                        ' Rescans the freshly copied folder. This relies on the default folder
                        ' holding at least one vendor subfolder.
                        GetPCBVendorsFromLocalStorage()
                        If blnEZQDiagnosticsFileShouldBeGenerated Then
                            SaveEZQDiagnosticFile("Append")
                        End If
                        ' Returning here skips the error box and the second diagnostic save below.
                        Return
                    End If
                Catch ex2 As Exception
                    MessageBox.Show(ex2.Message)
                End Try
            End If
            MessageBox.Show("There was an error while trying to read the DFM Rule sets.  Please contact TeldeVan tech support.", _
                            "DFM Rule Set Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        If blnEZQDiagnosticsFileShouldBeGenerated Then
            SaveEZQDiagnosticFile("Append")
        End If

    End Sub

    ''' <summary>
    ''' Merges the offline rule sets into the local rules folder, matching first by vendor folder
    ''' name and then by file name. Existing local files are never overwritten, so a changed offline
    ''' file with the same name is not copied. strOfflineDFMRuleSets must exist, because
    ''' GetDirectories throws otherwise.
    ''' </summary>
    Private Sub CopyFilesFromOfflineToDFMRulesDirectory()
        Dim rootDirectory As DirectoryInfo = New DirectoryInfo(strDFMRulesDirectory)
        Dim dirInfoArrayDFMRulesDirectory As DirectoryInfo() = rootDirectory.GetDirectories()

        Dim dirInfNetworkOfflineDFMRulesDirectory As DirectoryInfo = New DirectoryInfo(strOfflineDFMRuleSets)
        Dim dirInfoArrayNetworkOfflineDFMRulesDirectory As DirectoryInfo() = dirInfNetworkOfflineDFMRulesDirectory.GetDirectories()

        Dim strPath As String = ""
        Dim strDestination As String = ""
        Dim dirInfoDFMRulesDirectory As DirectoryInfo = Nothing
        Dim dirInfoNetworkOfflineDFMRulesDirectory As DirectoryInfo = Nothing
        Dim blnFound As Boolean = False

        For Each dirInfoNetworkOfflineDFMRulesDirectory In dirInfoArrayNetworkOfflineDFMRulesDirectory
            strDestination = dirInfoNetworkOfflineDFMRulesDirectory.Name
            blnFound = False
            For Each dirInfoDFMRulesDirectory In dirInfoArrayDFMRulesDirectory
                strPath = dirInfoDFMRulesDirectory.Name
                If strPath = strDestination Then
                    Dim fileInfoDFMRulesDirectory As FileInfo() = dirInfoDFMRulesDirectory.GetFiles()
                    Dim fileInfoNetworkOfflineDFMRuleSetsDirectory As FileInfo() = dirInfoNetworkOfflineDFMRulesDirectory.GetFiles()
                    Dim blnFound2 As Boolean = False
                    Dim fiDFMDir As FileInfo = Nothing
                    Dim fiNOffDir As FileInfo = Nothing
                    For Each fiNOffDir In fileInfoNetworkOfflineDFMRuleSetsDirectory
                        blnFound2 = False
                        For Each fiDFMDir In fileInfoDFMRulesDirectory
                            If fiDFMDir.Name = fiNOffDir.Name Then
                                blnFound2 = True
                                Exit For
                            End If
                        Next
                        If blnFound2 = False Then
                            Try
                                Dim strPathName As String = strDFMRulesDirectory & "\" & strDestination & "\" & fiNOffDir.Name
                                ' File.Copy is called without overwrite. A failure is shown and
                                ' the remaining files are still tried.
                                File.Copy(fiNOffDir.FullName, strPathName)
                            Catch ex4 As Exception
                                MessageBox.Show(ex4.Message)
                            End Try
                        End If
                    Next
                    blnFound = True
                    Exit For
                End If
            Next
            If blnFound = False Then
                Dim strPathName As String = strDFMRulesDirectory & "\" & strDestination
                Try
                    ' The whole vendor folder is copied when no local folder has its name.
                    My.Computer.FileSystem.CopyDirectory(dirInfoNetworkOfflineDFMRulesDirectory.FullName, strPathName)
                Catch ex4 As Exception
                    MessageBox.Show(ex4.Message)
                End Try
            End If
        Next
    End Sub

    ''' <summary>
    ''' The decrypted text holds entries separated by "?", and the first "|" field of each entry is
    ''' its code. For example, "A1|x?B2|y" gives the codes "A1" and "B2". Returns "OK" when a code
    ''' equals strCAMMasterID or strMyUserID, and an error text otherwise.
    ''' </summary>
    Private Function CheckVLC(ByVal strVendorLockingCodes As String) As String
        ' Check Vendor Locking Code.
        Dim vendorLockingCodesCollection As New Collection(Of String)
        Dim strError As String = ""
        Dim strDecryptedVLC As String = DecryptVLC(strVendorLockingCodes)
        Dim arrVLCCollection As String() = strDecryptedVLC.Split("?")

        If arrVLCCollection.GetUpperBound(0) > -1 Then
            ' The class field intLoop is the counter here, as strNext is the element in the loop
            ' below.
            For intLoop = 0 To arrVLCCollection.GetUpperBound(0)
                ' Create a list of vendor/IDs from the string array.
                vendorLockingCodesCollection.Add(arrVLCCollection(intLoop))
            Next
        Else
            Return "No Vendor Locking Codes in VLC."
        End If

        ' Search for vendor locking code match
        ' Once a match is found, exit the search.
        Dim strVLC As String = ""
        Dim blnMatchFound As Boolean = False
        For Each strNext In vendorLockingCodesCollection
            Dim arrTemp As String() = strNext.Split("|")
            ' Only the first field counts, after trimming; the rest of the entry is ignored.
            strVLC = arrTemp(0).Trim
            If strVLC = strCAMMasterID Then
                blnMatchFound = True
                Return "OK"
            ElseIf strVLC = strMyUserID Then
                blnMatchFound = True
                Return "OK"
            End If
        Next

        If blnMatchFound = False Then
            Return "No VLC match found."
        End If

        Return strError
    End Function

    Private Sub SelectInitialPCBVendor()
        ' Select a PCB Vendor. The setter falls back to RalneRio when the saved vendor is not
        ' offered, and leaves the name "Error" when that fails too, which Initialize checks.
        If m_SelectedPCBVendorName <> "Error" Then
            SetSelectedVendorName = m_SelectedPCBVendorName
        End If
    End Sub

    ''' <summary>
    ''' Selects the rule set named m_SelectedDFMRuleSetName in the selected vendor, and otherwise
    ''' falls back to that vendor's first rule set.
    ''' </summary>
    Private Sub SelectInitialDFMRuleSet()
        ' Select the default DFM Rule Set.
        Dim blnMatchFound As Boolean = False

        If m_SelectedDFMRuleSetName <> "" Then
            If m_SelectedPCBVendor Is Nothing = False Then
                If SelectedPCBVendor.RuleSetCollection.Count <> 0 Then
                    For Each aRuleSet As DFMRuleSet In SelectedPCBVendor.RuleSetCollection
                        If aRuleSet.RuleSetName = m_SelectedDFMRuleSetName Then
                            SelectedDFMRuleSet = aRuleSet
                            blnMatchFound = True
                            Exit For
                        End If
                    Next
                Else
                    MessageBox.Show("No DFM Rule Sets found for " & _
                            SelectedPCBVendor.Name & "." & vbCrLf & vbCrLf & _
                            "This is a fatal error." & vbCrLf & vbCrLf & _
                            "This could be a general failure or could be caused if you do not have the rights to access this DFM Rule Set." & vbCrLf & vbCrLf & _
                            "Please call TeldeVan Technical Support.", _
                            "No DFM Rule Set Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' The DFM is cancelled before the control closes, and nothing below runs.
                    DoDFM("DFMCancel")
                    Me.Close()
                    Return
                End If
            End If
        End If

        ' Also reached when the name is empty. Skipped when no vendor is selected or the vendor
        ' has no rule set for Item(0).
        If blnMatchFound = False AndAlso m_SelectedPCBVendor IsNot Nothing AndAlso SelectedPCBVendor.RuleSetCollection.Count <> 0 Then
            MessageBox.Show("The DFM Rule Set called """ & m_SelectedDFMRuleSetName & _
                    """ was not found." & vbCrLf & vbCrLf & _
                    "The default DFM Rule Set for " & SelectedPCBVendor.Name & " has been selected.", _
                    "Desired Rule Set Not Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
            SelectedDFMRuleSet = SelectedPCBVendor.RuleSetCollection.Item(0)
        End If
    End Sub

End Class
