' Part of the SQL Server stand-in (see Program.vb): the catalogs, kept as SQLite files, and the few changes
' that the T-SQL the plug-in sends needs before SQLite runs it.

Module Catalogs

    ''' <summary>
    ''' Makes &lt;dir&gt;/&lt;Catalog&gt;.db from each &lt;Catalog&gt;.sql beside the program, where the
    ''' file is not there yet, then loads the rule sets of strRuleSetsDirectory, if one is given.
    ''' </summary>
    Friend Sub Create(ByVal strDataDirectory As String, ByVal strScriptDirectory As String, ByVal strRuleSetsDirectory As String)
        Directory.CreateDirectory(strDataDirectory)
        For Each strScript As String In Directory.GetFiles(strScriptDirectory, "*.sql")
            Dim strCatalog As String = Path.GetFileNameWithoutExtension(strScript)
            Dim strDatabase As String = DatabaseFile(strDataDirectory, strCatalog)
            If File.Exists(strDatabase) Then Continue For
            Using connection As SqliteConnection = Open(strDatabase)
                Using command As New SqliteCommand(File.ReadAllText(strScript), connection)
                    command.ExecuteNonQuery()
                End Using
            End Using
            Log("Created catalog " & strCatalog & " from " & strScript)
        Next
        If strRuleSetsDirectory <> "" Then LoadRuleSets(DatabaseFile(strDataDirectory, "MyPCBQuote"), strRuleSetsDirectory)
    End Sub

    Friend Function DatabaseFile(ByVal strDataDirectory As String, ByVal strCatalog As String) As String
        Return Path.Combine(strDataDirectory, strCatalog & ".db")
    End Function

    Friend Function Open(ByVal strDatabase As String) As SqliteConnection
        Dim connection As New SqliteConnection("Data Source=" & strDatabase & ";Version=3")
        connection.Open()
        Return connection
    End Function

    ''' <summary>
    ''' Puts each &lt;Vendor name&gt;/&lt;Rule set name&gt;.xml of the folder into dbo.VendorRuleSets as the
    ''' plain XML that the plug-in encrypts into its .xmz files, in use, for the vendor of that name.
    ''' </summary>
    Private Sub LoadRuleSets(ByVal strDatabase As String, ByVal strRuleSetsDirectory As String)
        Using connection As SqliteConnection = Open(strDatabase)
            For Each strVendorDirectory As String In Directory.GetDirectories(strRuleSetsDirectory)
                Dim strVendorName As String = Path.GetFileName(strVendorDirectory)
                Dim objVendorID As Object
                Using command As New SqliteCommand("SELECT ID FROM Vendors WHERE Name = @Name", connection)
                    command.Parameters.AddWithValue("@Name", strVendorName)
                    objVendorID = command.ExecuteScalar()
                End Using
                If objVendorID Is Nothing Then
                    Log("Rule sets of " & strVendorName & " skipped: no such vendor in dbo.Vendors")
                    Continue For
                End If
                For Each strFile As String In Directory.GetFiles(strVendorDirectory, "*.xml")
                    Using command As New SqliteCommand("INSERT OR REPLACE INTO VendorRuleSets (VendorID, RuleSetName, strXML, IsEZQMFG, InUse) " &
                                                       "SELECT ID, @RuleSetName, @strXML, IsEZPCBQuoteManufacturer, 1 FROM Vendors WHERE ID = @ID", connection)
                        command.Parameters.AddWithValue("@RuleSetName", Path.GetFileNameWithoutExtension(strFile))
                        command.Parameters.AddWithValue("@strXML", File.ReadAllText(strFile))
                        command.Parameters.AddWithValue("@ID", objVendorID)
                        command.ExecuteNonQuery()
                    End Using
                    Log("Rule set loaded: " & strVendorName & " / " & Path.GetFileNameWithoutExtension(strFile))
                Next
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Turns the T-SQL the plug-in sends into SQLite: no dbo. schema, INSERT without INTO, the
    ''' literals 'True' and 'False' that SQL Server converts for bit columns, and SCOPE_IDENTITY() (the
    ''' key the batch's INSERT made; triggers' inserts are not counted). [Brackets] and @parameters are
    ''' SQLite's too.
    ''' </summary>
    Friend Function Translate(ByVal strSql As String) As String
        strSql = Regex.Replace(strSql, "(\[dbo\]|\bdbo)\s*\.\s*", "", RegexOptions.IgnoreCase)
        strSql = Regex.Replace(strSql, "(^|;)(\s*)INSERT\s+(?!INTO\b)", "$1$2INSERT INTO ", RegexOptions.IgnoreCase)
        strSql = Regex.Replace(strSql, "'True'", "1", RegexOptions.IgnoreCase)
        strSql = Regex.Replace(strSql, "'False'", "0", RegexOptions.IgnoreCase)
        strSql = Regex.Replace(strSql, "\bSCOPE_IDENTITY\s*\(\s*\)", "last_insert_rowid()", RegexOptions.IgnoreCase)
        Return strSql
    End Function

End Module
