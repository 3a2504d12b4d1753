' Stand-in for the Microsoft SQL Server that the plug-in reaches as sql.example (catalog SmartDFM) and as
' sql.quotes.example, sql.quoteserver.example, sql.dbhost.example and dbserver1.example (catalog MyPCBQuote).
' No such server runs here: this console program listens on 127.0.0.1:1433, speaks the part of TDS that Mono's
' managed System.Data.SqlClient sends (TdsSession.vb) and runs each statement on SQLite (Catalogs.vb), one
' database file per catalog, made on first start from <Catalog>.sql beside the program.
'
'   mono SqlServer.exe [--data DIR] [--rulesets DIR]
'
' --data     folder of the database files (default: <temp>/teldevan-sql)
' --rulesets folder of plain rule-set XML, <Vendor name>/<Rule set name>.xml, loaded into dbo.VendorRuleSets
' Any login and password are accepted. Each statement is logged to standard output.

Module Program

    Function Main(ByVal args() As String) As Integer
        Dim strDataDirectory As String = Path.Combine(Path.GetTempPath(), "teldevan-sql")
        Dim strRuleSetsDirectory As String = ""
        For i As Integer = 0 To args.Length - 2 Step 2
            Select Case args(i)
                Case "--data" : strDataDirectory = args(i + 1)
                Case "--rulesets" : strRuleSetsDirectory = args(i + 1)
            End Select
        Next

        Catalogs.Create(strDataDirectory, AppDomain.CurrentDomain.BaseDirectory, strRuleSetsDirectory)

        Dim listener As New TcpListener(IPAddress.Loopback, 1433)
        listener.Start()
        Log("SQL Server stand-in listening on 127.0.0.1:1433; databases in " & strDataDirectory)
        Dim intSessionID As Integer = 50
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            intSessionID += 1
            Dim session As New TdsSession(client, strDataDirectory, intSessionID)
            Dim thread As New Thread(AddressOf session.Run)
            thread.IsBackground = True
            thread.Start()
        Loop
    End Function

    Private ReadOnly LogLock As New Object

    ''' <summary>
    ''' Writes one line to standard output; sessions log from their own threads.
    ''' </summary>
    Friend Sub Log(ByVal strLine As String)
        SyncLock LogLock
            Console.WriteLine(strLine)
            Console.Out.Flush()
        End SyncLock
    End Sub

End Module
