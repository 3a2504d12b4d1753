' Part of the SQL Server stand-in (see Program.vb): reads a client message, including the typed parameter
' values of an RPC request, for the types that SqlClient sends for String, Integer, Long and Boolean values.

Friend Class PayloadReader

    Private ReadOnly m_Data As Byte()
    Friend Position As Integer = 0

    Friend Sub New(ByVal abytData As Byte())
        m_Data = abytData
    End Sub

    Friend ReadOnly Property AtEnd() As Boolean
        Get
            Return Position >= m_Data.Length
        End Get
    End Property

    Friend Function ReadByte() As Byte
        Position += 1
        Return m_Data(Position - 1)
    End Function

    Friend Function ReadUInt16() As Integer
        Position += 2
        Return BitConverter.ToUInt16(m_Data, Position - 2)
    End Function

    Friend Function ReadInt32() As Integer
        Position += 4
        Return BitConverter.ToInt32(m_Data, Position - 4)
    End Function

    Friend Function ReadBytes(ByVal intCount As Integer) As Byte()
        Dim abytBytes(intCount - 1) As Byte
        Buffer.BlockCopy(m_Data, Position, abytBytes, 0, intCount)
        Position += intCount
        Return abytBytes
    End Function

    Friend Function ReadUnicode(ByVal intChars As Integer) As String
        Return Encoding.Unicode.GetString(ReadBytes(intChars * 2))
    End Function

    ''' <summary>
    ''' Reads TYPE_INFO and the value of one RPC parameter; Nothing stands for NULL.
    ''' </summary>
    Friend Function ReadParameterValue() As Object
        Dim bytType As Byte = ReadByte()
        Select Case bytType
            Case &H26, &H68 ' INTN, BITN
                ReadByte()
                Dim intLength As Integer = ReadByte()
                If intLength = 0 Then Return Nothing
                Dim abytValue As Byte() = ReadBytes(intLength)
                If bytType = &H68 Then Return abytValue(0) <> 0
                Select Case intLength
                    Case 1 : Return CLng(abytValue(0))
                    Case 2 : Return CLng(BitConverter.ToInt16(abytValue, 0))
                    Case 4 : Return CLng(BitConverter.ToInt32(abytValue, 0))
                    Case Else : Return BitConverter.ToInt64(abytValue, 0)
                End Select
            Case &HE7, &HEF ' NVARCHAR, NCHAR
                Dim intMaximum As Integer = ReadUInt16()
                ReadBytes(5)
                Dim abytValue As Byte()
                If intMaximum = &HFFFF Then
                    abytValue = ReadPlp()
                Else
                    Dim intLength As Integer = ReadUInt16()
                    abytValue = If(intLength = &HFFFF, Nothing, ReadBytes(intLength))
                End If
                If abytValue Is Nothing Then Return Nothing
                Return Encoding.Unicode.GetString(abytValue)
            Case &H63 ' NTEXT
                ReadInt32()
                ReadBytes(5)
                Dim intLength As Integer = ReadInt32()
                If intLength = -1 Then Return Nothing
                Return Encoding.Unicode.GetString(ReadBytes(intLength))
            Case Else
                Throw New NotSupportedException("Parameter type 0x" & bytType.ToString("X2") & " is not supported by the SQL Server stand-in.")
        End Select
    End Function

    ''' <summary>
    ''' A value sent in chunks (the MAX types): total length, then chunks until one of length 0.
    ''' </summary>
    Private Function ReadPlp() As Byte()
        Dim lngTotal As ULong = BitConverter.ToUInt64(m_Data, Position)
        Position += 8
        If lngTotal = ULong.MaxValue Then Return Nothing
        Dim value As New MemoryStream
        Do
            Dim intChunk As Integer = ReadInt32()
            If intChunk = 0 Then Exit Do
            value.Write(ReadBytes(intChunk), 0, intChunk)
        Loop
        Return value.ToArray()
    End Function

End Class
