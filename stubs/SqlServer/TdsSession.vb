' Stands in for Microsoft SQL Server: one client connection speaking TDS 7.4 (MS-TDS): pre-login without
' encryption, login (any SQL login is accepted), SQL batches, RPC sp_executesql with typed parameters,
' transaction manager requests and attention.
Imports System.Globalization
Imports System.Net.Sockets

Friend Class TdsSession

    Private ReadOnly m_client As TcpClient
    Private ReadOnly m_stream As NetworkStream
    Private ReadOnly m_out As TdsWriter
    Private ReadOnly m_engine As SqlEngine

    Friend Sub New(ByVal tcClient As TcpClient)
        m_client = tcClient
        m_stream = tcClient.GetStream()
        m_out = New TdsWriter(m_stream)
        m_engine = New SqlEngine(m_out)
    End Sub

    Friend Sub Run()
        Try
            Do
                Dim bytType As Byte
                Dim blnReset As Boolean
                Dim abytMessage() As Byte = ReadMessage(bytType, blnReset)
                If abytMessage Is Nothing Then Exit Do
                If blnReset Then m_engine.Reset()
                Dim r As New BinaryReader(New MemoryStream(abytMessage), Encoding.Unicode)
                Select Case bytType
                    Case 18 : PreLogin()
                    Case 16 : Login(r)
                    Case 1
                        SkipHeaders(r)
                        Dim strSql As String = Encoding.Unicode.GetString(r.ReadBytes(CInt(r.BaseStream.Length - r.BaseStream.Position)))
                        Dim blnOk As Boolean = m_engine.Run(strSql, New List(Of SqliteParameter), &HFD)
                        m_out.Done(&HFD, If(blnOk, 0S, TdsWriter.DoneError), 0)
                    Case 3 : Rpc(r)
                    Case 14 : TransactionRequest(r)
                    ' An attention is answered at once with a DONE carrying the attention bit;
                    ' each request runs to its end before the next message is read, so nothing is
                    ' left to cancel, whereas SQL Server stops the running batch.
                    Case 6 : m_out.Done(&HFD, TdsWriter.DoneAttention, 0)
                    Case Else : Exit Do
                End Select
                m_out.Send()
            Loop
        Catch ex As IOException
        Catch ex As SocketException
        Catch ex As ObjectDisposedException
        Finally
            m_engine.Dispose()
            m_client.Close()
        End Try
    End Sub

    ''' <summary>Reads the packets of one message; Nothing when the client has gone.</summary>
    Private Function ReadMessage(ByRef bytType As Byte, ByRef blnReset As Boolean) As Byte()
        Dim msMessage As New MemoryStream
        blnReset = False
        Do
            Dim abytHeader() As Byte = ReadBytes(8)
            If abytHeader Is Nothing Then Return Nothing
            bytType = abytHeader(0)
            ' Flag bits 0x08 (reset connection) and 0x10 (reset but keep the transaction) both
            ' lead to the same Reset call here, while SQL Server keeps the open transaction for
            ' 0x10.
            If (abytHeader(1) And &H18) <> 0 Then blnReset = True
            Dim abytData() As Byte = ReadBytes(((CInt(abytHeader(2)) << 8) Or abytHeader(3)) - 8)
            If abytData Is Nothing Then Return Nothing
            msMessage.Write(abytData, 0, abytData.Length)
            If (abytHeader(1) And 1) <> 0 Then Return msMessage.ToArray()
        Loop
    End Function

    Private Function ReadBytes(ByVal intCount As Integer) As Byte()
        Dim abyt(intCount - 1) As Byte
        Dim intRead As Integer = 0
        While intRead < intCount
            Dim n As Integer = m_stream.Read(abyt, intRead, intCount - intRead)
            If n = 0 Then Return Nothing
            intRead += n
        End While
        Return abyt
    End Function

    Private Sub PreLogin()
        ' Options VERSION, ENCRYPTION (not supported), INSTOPT, MARS (off); offsets and lengths big-endian.
        Dim abytData() As Byte = {15, 0, &H7, &HD0, 0, 0, 2, 0, 0}
        Dim aintLengths() As Integer = {6, 1, 1, 1}
        Dim intOffset As Integer = aintLengths.Length * 5 + 1
        For i As Integer = 0 To aintLengths.Length - 1
            m_out.W.Write(New Byte() {CByte(i), CByte(intOffset >> 8), CByte(intOffset And &HFF), 0, CByte(aintLengths(i))})
            intOffset += aintLengths(i)
        Next
        m_out.W.Write(CByte(&HFF))
        m_out.W.Write(abytData)
    End Sub

    Private Sub Login(ByVal r As BinaryReader)
        r.BaseStream.Position = 8
        Dim intPacketSize As Integer = r.ReadInt32()
        r.BaseStream.Position = 68
        Dim intDbOffset As Integer = r.ReadUInt16()
        Dim intDbLength As Integer = r.ReadUInt16()
        r.BaseStream.Position = intDbOffset
        Dim strDatabase As String = Encoding.Unicode.GetString(r.ReadBytes(intDbLength * 2))
        If strDatabase = "" Then strDatabase = "master"
        If intPacketSize >= 512 AndAlso intPacketSize <= 32767 Then m_out.PacketSize = intPacketSize
        Try
            m_engine.Open(strDatabase)
            m_engine.LoginDatabase = strDatabase
        Catch ex As Exception When TypeOf ex Is SqliteException OrElse TypeOf ex Is IOException OrElse TypeOf ex Is InvalidOperationException
            m_out.Error(4060, "Cannot open database """ & strDatabase & """ requested by the login. " & ex.Message)
            m_out.Done(&HFD, TdsWriter.DoneError, 0)
            Return
        End Try
        m_out.EnvChange(1, strDatabase, "master")
        m_out.EnvChange(7, TdsWriter.Collation, New Byte() {})
        m_out.EnvChange(2, "us_english", "")
        m_out.LoginAck()
        m_out.EnvChange(4, m_out.PacketSize.ToString(CultureInfo.InvariantCulture), "4096")
        m_out.Done(&HFD, 0, 0)
    End Sub

    ''' <summary>ALL_HEADERS (transaction descriptor, outstanding requests) precedes each request in TDS 7.2 and up.</summary>
    Private Shared Sub SkipHeaders(ByVal r As BinaryReader)
        Dim intLength As Integer = r.ReadInt32()
        r.BaseStream.Position += intLength - 4
    End Sub

    Private Sub TransactionRequest(ByVal r As BinaryReader)
        SkipHeaders(r)
        Dim intRequest As Integer = r.ReadUInt16()
        Try
            Select Case intRequest
                Case 5 : m_engine.BeginTransaction()   ' TM_BEGIN_XACT
                ' The flag after the name that asks SQL Server to begin a new transaction at once
                ' is not read, so none follows here; a named rollback goes to a savepoint of that
                ' name, even where SQL Server would roll back the whole transaction for the outer
                ' transaction's name.
                Case 7, 8                                ' TM_COMMIT_XACT, TM_ROLLBACK_XACT
                    Dim strName As String = Encoding.Unicode.GetString(r.ReadBytes(r.ReadByte() * 2))
                    If intRequest = 8 AndAlso strName <> "" Then
                        m_engine.Exec("ROLLBACK TO """ & strName & """")
                    Else
                        m_engine.EndTransaction(intRequest = 7)
                    End If
                Case 9                                   ' TM_SAVE_XACT
                    m_engine.Exec("SAVEPOINT """ & Encoding.Unicode.GetString(r.ReadBytes(r.ReadByte() * 2)) & """")
            End Select
            m_out.Done(&HFD, 0, 0)
        Catch ex As Exception When TypeOf ex Is SqliteException OrElse TypeOf ex Is InvalidOperationException
            m_out.Error(3902, ex.Message)
            m_out.Done(&HFD, TdsWriter.DoneError, 0)
        End Try
    End Sub

    ''' <summary>An RPC request: sp_executesql (procedure id 10) with @stmt, @params and the typed parameters.</summary>
    Private Sub Rpc(ByVal r As BinaryReader)
        SkipHeaders(r)
        Dim intNameLength As Integer = r.ReadUInt16()
        Dim strProcedure As String
        If intNameLength = &HFFFF Then
            ' Of the procedure ids only 10 (sp_executesql) is known; sp_prepare, sp_execute and
            ' the other ids SQL Server accepts end in error 2812 here, as does every named
            ' procedure but sp_executesql.
            strProcedure = If(r.ReadUInt16() = 10, "sp_executesql", "?")
        Else
            strProcedure = Encoding.Unicode.GetString(r.ReadBytes(intNameLength * 2))
        End If
        r.ReadUInt16() ' option flags
        Dim lstParams As New List(Of SqliteParameter)
        While r.BaseStream.Position < r.BaseStream.Length
            Dim strName As String = Encoding.Unicode.GetString(r.ReadBytes(r.ReadByte() * 2))
            ' The status flags are dropped, so OUTPUT parameters are never sent back, and the
            ' return status sent below is 0 whatever ran.
            r.ReadByte() ' status flags
            lstParams.Add(New SqliteParameter(strName.ToLowerInvariant(), If(ReadValue(r), DBNull.Value)))
        End While
        Dim blnOk As Boolean
        If strProcedure.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) AndAlso lstParams.Count > 0 Then
            Dim strSql As String = CStr(lstParams(0).Value)
            blnOk = m_engine.Run(strSql, lstParams.Skip(If(lstParams.Count > 1, 2, 1)).ToList(), &HFF)
        Else
            m_out.Error(2812, "Could not find stored procedure '" & strProcedure & "'.")
            blnOk = False
        End If
        m_out.ReturnStatus(0)
        m_out.Done(&HFE, If(blnOk, 0S, TdsWriter.DoneError), 0)
    End Sub

    ''' <summary>Reads a parameter's TYPE_INFO and value, as the value SQLite stores (Nothing for NULL).</summary>
    Private Shared Function ReadValue(ByVal r As BinaryReader) As Object
        Dim bytType As Byte = r.ReadByte()
        Select Case bytType
            Case &H1F : Return Nothing                                         ' NULL
            Case &H30, &H32 : Return CLng(r.ReadByte())                        ' tinyint, bit
            Case &H34 : Return CLng(r.ReadInt16())
            Case &H38 : Return CLng(r.ReadInt32())
            Case &H7F : Return r.ReadInt64()
            Case &H3B : Return CDbl(r.ReadSingle())
            Case &H3E : Return r.ReadDouble()
            Case &H3C : Return ReadMoney(r, 8)
            Case &H7A : Return ReadMoney(r, 4)
            Case &H3D : Return ReadDateTime(r, 8)
            Case &H3A : Return ReadDateTime(r, 4)
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24                           ' INTN, BITN, FLTN, MONEYN, DATETIMN, GUID
                r.ReadByte()
                Dim intLength As Integer = r.ReadByte()
                If intLength = 0 Then Return Nothing
                Select Case bytType
                    Case &H26, &H68
                        Select Case intLength
                            Case 1 : Return CLng(r.ReadByte())
                            Case 2 : Return CLng(r.ReadInt16())
                            Case 4 : Return CLng(r.ReadInt32())
                            Case Else : Return r.ReadInt64()
                        End Select
                    Case &H6D : Return If(intLength = 4, CDbl(r.ReadSingle()), r.ReadDouble())
                    Case &H6E : Return ReadMoney(r, intLength)
                    Case &H6F : Return ReadDateTime(r, intLength)
                    Case Else : Return New Guid(r.ReadBytes(16)).ToString()
                End Select
            Case &H6A, &H6C                                                    ' DECIMALN, NUMERICN
                r.ReadByte()
                r.ReadByte()
                Dim bytScale As Byte = r.ReadByte()
                Dim intLength As Integer = r.ReadByte()
                If intLength = 0 Then Return Nothing
                Dim blnPositive As Boolean = r.ReadByte() = 1
                Dim abytValue(15) As Byte
                r.ReadBytes(intLength - 1).CopyTo(abytValue, 0)
                Dim decValue As New Decimal(BitConverter.ToInt32(abytValue, 0), BitConverter.ToInt32(abytValue, 4), BitConverter.ToInt32(abytValue, 8), Not blnPositive, bytScale)
                ' The decimal is returned as a Double, so digits beyond about 15 significant are
                ' lost, unlike SQL Server's exact decimal.
                Return CDbl(decValue)
            Case &H28, &H29, &H2A, &H2B                                        ' DATEN, TIMEN, DATETIME2N, DATETIMEOFFSETN
                Dim bytScale As Byte = If(bytType = &H28, CByte(0), r.ReadByte())
                Dim intLength As Integer = r.ReadByte()
                If intLength = 0 Then Return Nothing
                Dim abyt() As Byte = r.ReadBytes(intLength)
                Dim intTimeLength As Integer = If(bytType = &H28, 0, If(bytScale <= 2, 3, If(bytScale <= 4, 4, 5)))
                Dim lngTime As Long = 0
                For i As Integer = intTimeLength - 1 To 0 Step -1
                    lngTime = (lngTime << 8) Or abyt(i)
                Next
                Dim dtValue As Date = Date.MinValue
                ' For datetimeoffset the two offset bytes after the date are not read, so the
                ' value kept is the UTC time without its offset.
                If bytType <> &H29 Then dtValue = dtValue.AddDays(abyt(intTimeLength) Or (CInt(abyt(intTimeLength + 1)) << 8) Or (CInt(abyt(intTimeLength + 2)) << 16))
                dtValue = dtValue.AddTicks(lngTime * CLng(Math.Pow(10, 7 - bytScale)))
                Return dtValue.ToString(TdsColumn.DateFormat, CultureInfo.InvariantCulture)
            Case &HA5, &HA7, &HAD, &HAF, &HE7, &HEF                           ' varbinary, varchar, binary, char, nvarchar, nchar
                Dim intMax As Integer = r.ReadUInt16()
                Dim intCodePage As Integer = 0
                If bytType <> &HA5 AndAlso bytType <> &HAD Then intCodePage = ReadCollation(r)
                Dim abyt() As Byte
                If intMax = &HFFFF Then
                    abyt = ReadPlp(r)
                Else
                    Dim intLength As Integer = r.ReadUInt16()
                    abyt = If(intLength = &HFFFF, Nothing, r.ReadBytes(intLength))
                End If
                Return Decode(bytType, abyt, intCodePage)
            Case &H22, &H23, &H63                                              ' image, text, ntext
                r.ReadInt32()
                Dim intCodePage As Integer = If(bytType = &H22, 0, ReadCollation(r))
                Dim intLength As Integer = r.ReadInt32()
                Return Decode(bytType, If(intLength = -1, Nothing, r.ReadBytes(intLength)), intCodePage)
            Case Else
                ' Types such as xml, sql_variant and table-valued parameters, which SQL Server
                ' accepts, end in this exception.
                Throw New InvalidDataException("Parameter type &H" & bytType.ToString("X2") & " is not supported by this stand-in.")
        End Select
    End Function

    Private Shared Function Decode(ByVal bytType As Byte, ByVal abyt() As Byte, ByVal intCodePage As Integer) As Object
        If abyt Is Nothing Then Return Nothing
        Select Case bytType
            Case &HA5, &HAD, &H22 : Return abyt
            Case &HE7, &HEF, &H63 : Return Encoding.Unicode.GetString(abyt)
            Case Else : Return Encoding.GetEncoding(intCodePage).GetString(abyt)
        End Select
    End Function

    ''' <summary>Reads the 5-byte collation; the client sends the one this server announced, so its code page is 1252.</summary>
    Private Shared Function ReadCollation(ByVal r As BinaryReader) As Integer
        r.ReadBytes(5)
        Return 1252
    End Function

    Private Shared Function ReadPlp(ByVal r As BinaryReader) As Byte()
        Dim lngTotal As Long = r.ReadInt64()
        If lngTotal = -1 Then Return Nothing
        Dim ms As New MemoryStream
        Do
            Dim intChunk As Integer = r.ReadInt32()
            If intChunk = 0 Then Exit Do
            ms.Write(r.ReadBytes(intChunk), 0, intChunk)
        Loop
        Return ms.ToArray()
    End Function

    Private Shared Function ReadMoney(ByVal r As BinaryReader, ByVal intLength As Integer) As Object
        If intLength = 4 Then Return CDbl(r.ReadInt32() / 10000D)
        Dim lngHigh As Long = r.ReadInt32()
        Dim lngLow As Long = r.ReadUInt32()
        Return CDbl(((lngHigh << 32) Or lngLow) / 10000D)
    End Function

    Private Shared Function ReadDateTime(ByVal r As BinaryReader, ByVal intLength As Integer) As Object
        Dim dtValue As Date
        If intLength = 4 Then
            dtValue = TdsColumn.BaseDate.AddDays(r.ReadUInt16()).AddMinutes(r.ReadUInt16())
        Else
            dtValue = TdsColumn.BaseDate.AddDays(r.ReadInt32()).AddMilliseconds(Math.Round(r.ReadUInt32() / 0.3))
        End If
        Return dtValue.ToString(TdsColumn.DateFormat, CultureInfo.InvariantCulture)
    End Function

End Class
