' Stands in for Microsoft SQL Server: writes the TDS response tokens (MS-TDS 2.2.7) and sends them as packets.
Imports System.Net.Sockets

Friend Class TdsWriter

    ' Collation SQL_Latin1_General_CP1_CI_AS (code page 1252).
    Friend Shared ReadOnly Collation() As Byte = {&H9, &H4, &HD0, &H0, &H34}

    Friend Const DoneMore As Short = &H1
    Friend Const DoneError As Short = &H2
    Friend Const DoneCount As Short = &H10
    Friend Const DoneAttention As Short = &H20

    Private ReadOnly m_stream As Stream
    Private m_buffer As New MemoryStream
    Private m_writer As New BinaryWriter(m_buffer, Encoding.Unicode)

    Friend PacketSize As Integer = 4096

    Friend Sub New(ByVal stream As Stream)
        m_stream = stream
    End Sub

    Friend ReadOnly Property W() As BinaryWriter
        Get
            Return m_writer
        End Get
    End Property

    ''' <summary>Sends what was written as one message of the given packet type, split into packets.</summary>
    Friend Sub Send(Optional ByVal bytType As Byte = 4)
        m_writer.Flush()
        Dim abytData() As Byte = m_buffer.ToArray()
        m_buffer.SetLength(0)
        Dim intChunk As Integer = PacketSize - 8
        Dim intOffset As Integer = 0
        Dim bytPacketId As Byte = 1
        Do
            Dim intLength As Integer = Math.Min(intChunk, abytData.Length - intOffset)
            Dim blnLast As Boolean = intOffset + intLength >= abytData.Length
            ' SQL Server puts its session id in header bytes 4 and 5, while this stub always sends
            ' zero there.
            Dim abytHeader() As Byte = {bytType, CByte(If(blnLast, 1, 0)), CByte((intLength + 8) >> 8), CByte((intLength + 8) And &HFF), 0, 0, bytPacketId, 0}
            m_stream.Write(abytHeader, 0, 8)
            m_stream.Write(abytData, intOffset, intLength)
            intOffset += intLength
            bytPacketId = CByte((bytPacketId + 1) And &HFF)
            If blnLast Then Exit Do
        Loop
        m_stream.Flush()
    End Sub

    Friend Sub BVarChar(ByVal strValue As String)
        m_writer.Write(CByte(strValue.Length))
        m_writer.Write(Encoding.Unicode.GetBytes(strValue))
    End Sub

    Friend Sub UsVarChar(ByVal strValue As String)
        m_writer.Write(CUShort(strValue.Length))
        m_writer.Write(Encoding.Unicode.GetBytes(strValue))
    End Sub

    ''' <summary>ENVCHANGE with string values (database, language, packet size).</summary>
    Friend Sub EnvChange(ByVal bytType As Byte, ByVal strNew As String, ByVal strOld As String)
        m_writer.Write(CByte(&HE3))
        m_writer.Write(CUShort(3 + 2 * (strNew.Length + strOld.Length)))
        m_writer.Write(bytType)
        BVarChar(strNew)
        BVarChar(strOld)
    End Sub

    ''' <summary>ENVCHANGE with binary values (collation, begin/commit/rollback transaction).</summary>
    Friend Sub EnvChange(ByVal bytType As Byte, ByVal abytNew() As Byte, ByVal abytOld() As Byte)
        m_writer.Write(CByte(&HE3))
        m_writer.Write(CUShort(3 + abytNew.Length + abytOld.Length))
        m_writer.Write(bytType)
        m_writer.Write(CByte(abytNew.Length))
        m_writer.Write(abytNew)
        m_writer.Write(CByte(abytOld.Length))
        m_writer.Write(abytOld)
    End Sub

    Friend Sub LoginAck()
        Dim strProgram As String = "Microsoft SQL Server"
        m_writer.Write(CByte(&HAD))
        m_writer.Write(CUShort(1 + 4 + 1 + 2 * strProgram.Length + 4))
        m_writer.Write(CByte(1))
        m_writer.Write(New Byte() {&H74, 0, 0, 4})     ' TDS 7.4
        BVarChar(strProgram)
        m_writer.Write(New Byte() {15, 0, &H7, &HD0})  ' 15.0.2000
    End Sub

    Friend Sub [Error](ByVal intNumber As Integer, ByVal strMessage As String)
        m_writer.Write(CByte(&HAA))
        m_writer.Write(CUShort(4 + 1 + 1 + 2 + 2 * strMessage.Length + 1 + 2 * "SqlServer".Length + 1 + 4))
        m_writer.Write(intNumber)
        m_writer.Write(CByte(1))    ' state
        m_writer.Write(CByte(16))   ' class: a user error, which the client raises as SqlException
        UsVarChar(strMessage)
        BVarChar("SqlServer")
        BVarChar("")
        m_writer.Write(1)           ' line number
    End Sub

    ''' <summary>DONE (&amp;HFD), DONEPROC (&amp;HFE) or DONEINPROC (&amp;HFF).</summary>
    Friend Sub Done(ByVal bytToken As Byte, ByVal shtStatus As Short, ByVal lngCount As Long)
        m_writer.Write(bytToken)
        m_writer.Write(shtStatus)
        m_writer.Write(CShort(0))
        m_writer.Write(lngCount)
    End Sub

    Friend Sub ReturnStatus(ByVal intValue As Integer)
        m_writer.Write(CByte(&H79))
        m_writer.Write(intValue)
    End Sub

    ''' <summary>COLMETADATA, then one ROW token per row.</summary>
    Friend Sub Result(ByVal acolColumns() As TdsColumn, ByVal lstRows As List(Of Object()))
        m_writer.Write(CByte(&H81))
        m_writer.Write(CUShort(acolColumns.Length))
        For Each col As TdsColumn In acolColumns
            m_writer.Write(0)               ' user type
            ' Every column is flagged nullable, whatever its table declares, unlike SQL Server.
            m_writer.Write(CShort(&H9))     ' nullable, updatable unknown
            col.WriteTypeInfo(m_writer)
            BVarChar(col.Name)
        Next
        For Each aobjRow As Object() In lstRows
            m_writer.Write(CByte(&HD1))
            For i As Integer = 0 To acolColumns.Length - 1
                acolColumns(i).WriteValue(m_writer, aobjRow(i))
            Next
        Next
    End Sub

End Class
