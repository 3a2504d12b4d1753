' Part of the SQL Server stand-in (see Program.vb): one client connection in TDS 7.4, as Mono's managed
' System.Data.SqlClient speaks it: PRELOGIN (answered "encryption not supported", so nothing is encrypted),
' LOGIN7, SQL batches and sp_executesql RPCs. Results go back as COLMETADATA, ROW and DONE tokens, failures
' as ERROR tokens.

Friend Class TdsSession

    ' Packet types
    Private Const SqlBatch As Byte = &H1
    Private Const Rpc As Byte = &H3
    Private Const TabularResult As Byte = &H4
    Private Const Attention As Byte = &H6
    Private Const Login7 As Byte = &H10
    Private Const PreLogin As Byte = &H12

    ' DONE status bits
    Private Const DoneMore As UShort = &H1
    Private Const DoneError As UShort = &H2
    Private Const DoneCount As UShort = &H10
    Private Const DoneAttention As UShort = &H20

    ' The collation sent with the login and with text columns: Latin1_General, code page 1252.
    Private Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}

    ' Column kinds sent in COLMETADATA.
    Private Enum ColumnKind
        Int
        Bit
        DateTime
        Binary
        Text
    End Enum

    Private ReadOnly m_Client As TcpClient
    Private ReadOnly m_Stream As NetworkStream
    Private ReadOnly m_DataDirectory As String
    Private ReadOnly m_SessionID As Integer
    Private m_Database As SqliteConnection
    Private m_Catalog As String = ""

    ' The reply being built, and its last DONE token, held back until it is known whether more follows.
    Private m_Reply As New MemoryStream
    Private m_Writer As New BinaryWriter(m_Reply, Encoding.Unicode)
    Private m_PendingDone As Byte = 0
    Private m_PendingStatus As UShort
    Private m_PendingCount As Long

    Friend Sub New(ByVal client As TcpClient, ByVal strDataDirectory As String, ByVal intSessionID As Integer)
        m_Client = client
        m_Stream = client.GetStream()
        m_DataDirectory = strDataDirectory
        m_SessionID = intSessionID
    End Sub

    Friend Sub Run()
        Try
            Do
                Dim bytType As Byte
                Dim abytMessage As Byte() = ReadMessage(bytType)
                If abytMessage Is Nothing Then Exit Do
                Select Case bytType
                    Case PreLogin
                        SendPreLoginResponse()
                    Case Login7
                        Login(abytMessage)
                    Case SqlBatch
                        Dim intHeaders As Integer = BitConverter.ToInt32(abytMessage, 0)
                        Execute(Encoding.Unicode.GetString(abytMessage, intHeaders, abytMessage.Length - intHeaders), New List(Of KeyValuePair(Of String, Object)), False)
                        SendReply()
                    Case Rpc
                        ExecuteRpc(New PayloadReader(abytMessage))
                        SendReply()
                    Case Attention
                        ' The attention is acknowledged at once. Each batch has already run to its
                        ' end before the next message is read, so nothing is cancelled, whereas
                        ' SQL Server stops the batch that is running.
                        QueueDone(&HFD, DoneAttention, -1)
                        SendReply()
                    Case Else
                        ' SQL Server accepts other message types, such as transaction manager
                        ' requests and bulk load. Here they get only an error and an error DONE.
                        WriteError(0, "Message type " & bytType & " is not supported by the SQL Server stand-in.")
                        QueueDone(&HFD, DoneError, -1)
                        SendReply()
                End Select
            Loop
        Catch ex As IOException
            ' The client went away.
        Catch ex As Exception
            Log("[" & m_SessionID & "] " & ex.ToString)
        Finally
            If m_Database IsNot Nothing Then m_Database.Close()
            m_Client.Close()
        End Try
    End Sub

#Region " Packets "

    ''' <summary>
    ''' Reads the packets of one message; returns Nothing when the client has closed the connection.
    ''' </summary>
    Private Function ReadMessage(ByRef bytType As Byte) As Byte()
        Dim message As New MemoryStream
        Dim abytHeader(7) As Byte
        Do
            If Not ReadExactly(abytHeader, 8) Then Return Nothing
            bytType = abytHeader(0)
            Dim intLength As Integer = abytHeader(2) * 256 + abytHeader(3) - 8
            Dim abytData(intLength - 1) As Byte
            If Not ReadExactly(abytData, intLength) Then Return Nothing
            message.Write(abytData, 0, intLength)
            If (abytHeader(1) And 1) = 1 Then Return message.ToArray()
        Loop
    End Function

    Private Function ReadExactly(ByVal abytBuffer As Byte(), ByVal intCount As Integer) As Boolean
        Dim intRead As Integer = 0
        While intRead < intCount
            Dim n As Integer = m_Stream.Read(abytBuffer, intRead, intCount - intRead)
            If n = 0 Then Return False
            intRead += n
        End While
        Return True
    End Function

    ''' <summary>
    ''' Sends the reply built so far as tabular-result packets of at most 4096 bytes, the smallest size a
    ''' client reads, and starts a new reply.
    ''' </summary>
    Private Sub SendReply()
        FlushDone(False)
        Dim abytData As Byte() = m_Reply.ToArray()
        Dim intOffset As Integer = 0
        Dim bytPacketID As Byte = 1
        Do
            Dim intLength As Integer = Math.Min(4088, abytData.Length - intOffset)
            Dim blnLast As Boolean = intOffset + intLength = abytData.Length
            Dim abytPacket(intLength + 7) As Byte
            abytPacket(0) = TabularResult
            abytPacket(1) = CByte(If(blnLast, 1, 0))
            abytPacket(2) = CByte((intLength + 8) >> 8)
            abytPacket(3) = CByte((intLength + 8) And &HFF)
            abytPacket(4) = CByte(m_SessionID >> 8)
            abytPacket(5) = CByte(m_SessionID And &HFF)
            abytPacket(6) = bytPacketID
            Buffer.BlockCopy(abytData, intOffset, abytPacket, 8, intLength)
            m_Stream.Write(abytPacket, 0, abytPacket.Length)
            intOffset += intLength
            bytPacketID = CByte((bytPacketID + 1) And &HFF)
            If blnLast Then Exit Do
        Loop
        m_Reply = New MemoryStream
        m_Writer = New BinaryWriter(m_Reply, Encoding.Unicode)
    End Sub

#End Region

#Region " PRELOGIN and LOGIN7 "

    ''' <summary>
    ''' Options VERSION, ENCRYPTION (2 = not supported), INSTOPT and MARS (off).
    ''' </summary>
    Private Sub SendPreLoginResponse()
        Dim abytOptions As Byte() = {
            0, 0, 21, 0, 6,
            1, 0, 27, 0, 1,
            2, 0, 28, 0, 1,
            4, 0, 29, 0, 1,
            &HFF,
            15, 0, 0, 0, 0, 0,
            2,
            0,
            0}
        m_Writer.Write(abytOptions)
        SendReply()
    End Sub

    ''' <summary>
    ''' Accepts any login and password, and opens the catalog that the login names.
    ''' </summary>
    Private Sub Login(ByVal abytLogin As Byte())
        Dim intOffset As Integer = BitConverter.ToUInt16(abytLogin, 68)
        Dim intChars As Integer = BitConverter.ToUInt16(abytLogin, 70)
        m_Catalog = Encoding.Unicode.GetString(abytLogin, intOffset, intChars * 2)
        Dim strDatabase As String = Catalogs.DatabaseFile(m_DataDirectory, m_Catalog)
        ' A login that names no catalog is refused here, whereas SQL Server opens the login's
        ' default database.
        If m_Catalog = "" OrElse Not File.Exists(strDatabase) Then
            Log("[" & m_SessionID & "] login refused: no catalog '" & m_Catalog & "'")
            WriteError(4060, "Cannot open database """ & m_Catalog & """ requested by the login. The login failed.")
            QueueDone(&HFD, DoneError, -1)
            SendReply()
            Return
        End If
        m_Database = Catalogs.Open(strDatabase)
        Log("[" & m_SessionID & "] login to " & m_Catalog)

        ' ENVCHANGE: database
        Dim abytName As Byte() = Encoding.Unicode.GetBytes(m_Catalog)
        m_Writer.Write(CByte(&HE3))
        m_Writer.Write(CUShort(3 + abytName.Length))
        m_Writer.Write(CByte(1))
        m_Writer.Write(CByte(m_Catalog.Length))
        m_Writer.Write(abytName)
        m_Writer.Write(CByte(0))
        ' ENVCHANGE: collation
        m_Writer.Write(CByte(&HE3))
        m_Writer.Write(CUShort(3 + Collation.Length))
        m_Writer.Write(CByte(7))
        m_Writer.Write(CByte(Collation.Length))
        m_Writer.Write(Collation)
        m_Writer.Write(CByte(0))
        ' LOGINACK: SQL_TSQL, TDS 7.4 (sent high byte first), program name, version 15.0
        Dim strProgram As String = "SQL Server stand-in"
        m_Writer.Write(CByte(&HAD))
        m_Writer.Write(CUShort(1 + 4 + 1 + strProgram.Length * 2 + 4))
        m_Writer.Write(CByte(1))
        m_Writer.Write(New Byte() {&H74, 0, 0, 4})
        WriteBVarchar(strProgram)
        m_Writer.Write(New Byte() {15, 0, 0, 0})
        QueueDone(&HFD, 0, -1)
        SendReply()
    End Sub

#End Region

#Region " Statements "

    ''' <summary>
    ''' sp_executesql: the statement, the parameter declarations, then the parameters by name.
    ''' </summary>
    Private Sub ExecuteRpc(ByVal reader As PayloadReader)
        reader.Position = reader.ReadInt32()
        Dim intNameLength As Integer = reader.ReadUInt16()
        Dim strProcedure As String
        If intNameLength = &HFFFF Then
            strProcedure = If(reader.ReadUInt16() = 10, "sp_executesql", "procedure id")
        Else
            strProcedure = reader.ReadUnicode(intNameLength)
        End If
        reader.ReadUInt16()
        Try
            ' SQL Server runs any stored procedure, named or given by ID. This stub runs only
            ' sp_executesql and answers every other procedure with an error.
            If Not strProcedure.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
                Throw New NotSupportedException("Procedure " & strProcedure & " is not supported by the SQL Server stand-in.")
            End If
            Dim strStatement As String = ""
            Dim colParameters As New List(Of KeyValuePair(Of String, Object))
            Dim intIndex As Integer = 0
            While Not reader.AtEnd
                Dim strName As String = reader.ReadUnicode(reader.ReadByte())
                reader.ReadByte()
                Dim objValue As Object = reader.ReadParameterValue()
                Select Case intIndex
                    Case 0 : strStatement = CStr(objValue)
                    Case 1 ' the declarations
                    Case Else : colParameters.Add(New KeyValuePair(Of String, Object)(strName, objValue))
                End Select
                intIndex += 1
            End While
            Execute(strStatement, colParameters, True)
        Catch ex As NotSupportedException
            WriteError(2812, ex.Message)
        End Try
        ' RETURNSTATUS 0, then DONEPROC
        FlushDone(True)
        m_Writer.Write(CByte(&H79))
        m_Writer.Write(0)
        QueueDone(&HFE, 0, -1)
    End Sub

    ''' <summary>
    ''' Runs the statements on the catalog's SQLite file and writes their results; a failure becomes an
    ''' ERROR token.
    ''' </summary>
    Private Sub Execute(ByVal strStatement As String, ByVal colParameters As List(Of KeyValuePair(Of String, Object)), ByVal blnInProcedure As Boolean)
        Dim bytDone As Byte = CByte(If(blnInProcedure, &HFF, &HFD))
        Dim strSqlite As String = Catalogs.Translate(strStatement)
        Dim strLog As String = "[" & m_SessionID & "] " & m_Catalog & ": " & strSqlite.Trim
        For Each p As KeyValuePair(Of String, Object) In colParameters
            strLog &= If(p.Key = colParameters(0).Key, "  with ", ", ") & p.Key & "=" & ValueText(p.Value)
        Next
        Log(strLog)
        Try
            Dim intAffected As Integer
            Dim blnResults As Boolean = False
            Using command As New SqliteCommand(strSqlite, m_Database)
                For Each p As KeyValuePair(Of String, Object) In colParameters
                    Dim objValue As Object = p.Value
                    If TypeOf objValue Is Boolean Then objValue = If(CBool(objValue), 1, 0)
                    command.Parameters.AddWithValue(p.Key, If(objValue, DBNull.Value))
                Next
                Using rows As SqliteDataReader = command.ExecuteReader()
                    Do
                        If rows.FieldCount > 0 Then
                            WriteResultSet(rows, bytDone)
                            blnResults = True
                        End If
                    Loop While rows.NextResult()
                    intAffected = rows.RecordsAffected
                End Using
            End Using
            ' SQLite counts 0 changes for a SELECT.
            If Not blnResults OrElse intAffected > 0 Then
                QueueDone(bytDone, DoneCount, intAffected)
                Log("[" & m_SessionID & "]   -> " & intAffected & " row(s) affected")
            End If
        Catch ex As Exception
            Dim strMessage As String = ex.Message.Replace(vbLf, " ")
            Log("[" & m_SessionID & "]   -> error: " & strMessage)
            ' Every failure goes out with this one number and class 16, whatever its cause. SQL
            ' Server gives each error its own number and severity.
            WriteError(102, strMessage)
            QueueDone(bytDone, DoneError, -1)
        End Try
    End Sub

    Private Sub WriteResultSet(ByVal rows As SqliteDataReader, ByVal bytDone As Byte)
        FlushDone(True)
        Dim intColumns As Integer = rows.FieldCount
        Dim aKinds(intColumns - 1) As ColumnKind
        m_Writer.Write(CByte(&H81))
        m_Writer.Write(CUShort(intColumns))
        For i As Integer = 0 To intColumns - 1
            aKinds(i) = KindOf(rows.GetDataTypeName(i))
            m_Writer.Write(0UI)
            m_Writer.Write(CUShort(1))
            Select Case aKinds(i)
                Case ColumnKind.Int : m_Writer.Write(New Byte() {&H26, 4})
                Case ColumnKind.Bit : m_Writer.Write(New Byte() {&H68, 1})
                Case ColumnKind.DateTime : m_Writer.Write(New Byte() {&H6F, 8})
                ' Binary and text columns are always announced as the MAX types and sent in
                ' chunks, whatever length the catalog declares. SQL Server sends the declared
                ' length and type.
                Case ColumnKind.Binary : m_Writer.Write(New Byte() {&HA5, &HFF, &HFF})
                Case ColumnKind.Text
                    m_Writer.Write(New Byte() {&HE7, &HFF, &HFF})
                    m_Writer.Write(Collation)
            End Select
            WriteBVarchar(rows.GetName(i))
        Next
        Dim lngRows As Long = 0
        While rows.Read()
            m_Writer.Write(CByte(&HD1))
            For i As Integer = 0 To intColumns - 1
                WriteValue(aKinds(i), rows, i)
            Next
            lngRows += 1
        End While
        Log("[" & m_SessionID & "]   -> " & lngRows & " row(s)")
        QueueDone(bytDone, DoneCount, lngRows)
    End Sub

    ''' <summary>
    ''' The column's SQL Server type, from the type it was declared with in the catalog's .sql.
    ''' </summary>
    Private Shared Function KindOf(ByVal strDeclaredType As String) As ColumnKind
        Dim strType As String = strDeclaredType.ToUpperInvariant
        ' Any declared type containing INT is sent as a 4-byte int. BIGINT, SMALLINT and TINYINT
        ' columns therefore reach the client typed as int, not as SQL Server would type them.
        If strType.Contains("INT") Then Return ColumnKind.Int
        If strType = "BIT" Then Return ColumnKind.Bit
        If strType.Contains("DATE") Then Return ColumnKind.DateTime
        If strType.Contains("BINARY") Then Return ColumnKind.Binary
        Return ColumnKind.Text
    End Function

    Private Sub WriteValue(ByVal kind As ColumnKind, ByVal rows As SqliteDataReader, ByVal i As Integer)
        If rows.IsDBNull(i) Then
            If kind = ColumnKind.Binary OrElse kind = ColumnKind.Text Then
                m_Writer.Write(ULong.MaxValue)
            Else
                m_Writer.Write(CByte(0))
            End If
            Return
        End If
        Select Case kind
            Case ColumnKind.Int
                m_Writer.Write(CByte(4))
                m_Writer.Write(Convert.ToInt32(rows.GetValue(i), CultureInfo.InvariantCulture))
            Case ColumnKind.Bit
                m_Writer.Write(CByte(1))
                m_Writer.Write(CByte(If(Convert.ToBoolean(rows.GetValue(i), CultureInfo.InvariantCulture), 1, 0)))
            Case ColumnKind.DateTime
                ' Stored as the text the client sent; days since 1900 and 1/300 seconds.
                Dim dtmValue As Date = Date.Parse(rows.GetString(i), CultureInfo.InvariantCulture)
                Dim lngTicks As Long = Math.Min(CLng(dtmValue.TimeOfDay.TotalMilliseconds * 0.3), 25919999)
                m_Writer.Write(CByte(8))
                m_Writer.Write(CInt((dtmValue.Date - New Date(1900, 1, 1)).TotalDays))
                m_Writer.Write(CUInt(lngTicks))
            Case ColumnKind.Binary
                Dim objValue As Object = rows.GetValue(i)
                WritePlp(If(TypeOf objValue Is Byte(), DirectCast(objValue, Byte()), Encoding.UTF8.GetBytes(objValue.ToString)))
            Case ColumnKind.Text
                WritePlp(Encoding.Unicode.GetBytes(Convert.ToString(rows.GetValue(i), CultureInfo.InvariantCulture)))
        End Select
    End Sub

#End Region

#Region " Tokens "

    Private Sub WritePlp(ByVal abytData As Byte())
        m_Writer.Write(CULng(abytData.Length))
        If abytData.Length > 0 Then
            m_Writer.Write(abytData.Length)
            m_Writer.Write(abytData)
        End If
        m_Writer.Write(0)
    End Sub

    Private Sub WriteBVarchar(ByVal strText As String)
        m_Writer.Write(CByte(strText.Length))
        m_Writer.Write(Encoding.Unicode.GetBytes(strText))
    End Sub

    Private Sub WriteError(ByVal intNumber As Integer, ByVal strMessage As String)
        FlushDone(True)
        Dim abytMessage As Byte() = Encoding.Unicode.GetBytes(strMessage)
        ' The ERROR token names the server localhost, where SQL Server puts its own server name.
        Dim abytServer As Byte() = Encoding.Unicode.GetBytes("localhost")
        m_Writer.Write(CByte(&HAA))
        m_Writer.Write(CUShort(4 + 1 + 1 + 2 + abytMessage.Length + 1 + abytServer.Length + 1 + 4))
        m_Writer.Write(intNumber)
        m_Writer.Write(CByte(1))
        m_Writer.Write(CByte(16))
        m_Writer.Write(CUShort(strMessage.Length))
        m_Writer.Write(abytMessage)
        m_Writer.Write(CByte(abytServer.Length \ 2))
        m_Writer.Write(abytServer)
        m_Writer.Write(CByte(0))
        m_Writer.Write(1)
    End Sub

    ''' <summary>
    ''' Holds a DONE, DONEPROC or DONEINPROC token back until it is known whether more tokens follow it.
    ''' </summary>
    Private Sub QueueDone(ByVal bytToken As Byte, ByVal intStatus As UShort, ByVal lngCount As Long)
        FlushDone(True)
        m_PendingDone = bytToken
        m_PendingStatus = intStatus
        m_PendingCount = lngCount
    End Sub

    Private Sub FlushDone(ByVal blnMoreFollows As Boolean)
        If m_PendingDone = 0 Then Return
        m_Writer.Write(m_PendingDone)
        m_Writer.Write(m_PendingStatus Or If(blnMoreFollows, DoneMore, 0US))
        m_Writer.Write(0US)
        m_Writer.Write(CULng(Math.Max(m_PendingCount, 0)))
        m_PendingDone = 0
    End Sub

    Private Shared Function ValueText(ByVal objValue As Object) As String
        If objValue Is Nothing Then Return "NULL"
        If TypeOf objValue Is Byte() Then Return "<" & DirectCast(objValue, Byte()).Length & " bytes>"
        Dim strText As String = Convert.ToString(objValue, CultureInfo.InvariantCulture)
        Return "'" & If(strText.Length > 80, strText.Substring(0, 80) & "...", strText) & "'"
    End Function

#End Region

End Class
