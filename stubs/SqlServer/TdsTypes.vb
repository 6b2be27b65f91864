' Stands in for Microsoft SQL Server: its data types on the wire (MS-TDS 2.2.5 TYPE_INFO) and in SQLite.
' A column keeps the SQL Server type its table declares; values are stored in SQLite as integers (bit, ints),
' reals (money, decimal, float), text (strings, datetime as "yyyy-MM-dd HH:mm:ss.fff", uniqueidentifier) or blobs.
Imports System.Globalization

Friend Enum TdsKind
    Bit
    TinyInt
    SmallInt
    Int
    BigInt
    [Decimal]
    Money
    Float
    Real
    DateTime
    Guid
    NVarChar
    VarBinary
End Enum

Friend Class TdsColumn

    Friend Shared ReadOnly BaseDate As New Date(1900, 1, 1)
    Friend Const DateFormat As String = "yyyy-MM-dd HH:mm:ss.fff"

    Private Shared ReadOnly s_rxDate As New Text.RegularExpressions.Regex("^\d{4}-\d{2}-\d{2} \d{2}:\d{2}:\d{2}\.\d{3}$")

    Friend Name As String
    Friend Kind As TdsKind
    Friend Precision As Byte = 18
    Friend Scale As Byte = 0

    ''' <summary>Type from a declared SQL Server type name such as "money" or "decimal(18, 2)"; Nothing when none is declared.</summary>
    Friend Shared Function FromDeclared(ByVal strName As String, ByVal strDeclared As String) As TdsColumn
        If String.IsNullOrWhiteSpace(strDeclared) Then Return Nothing
        Dim col As New TdsColumn With {.Name = strName}
        Dim strType As String = SqlTypeName(strDeclared)
        Select Case strType
            Case "bit" : col.Kind = TdsKind.Bit
            Case "tinyint" : col.Kind = TdsKind.TinyInt
            Case "smallint" : col.Kind = TdsKind.SmallInt
            Case "int", "integer" : col.Kind = TdsKind.Int
            Case "bigint" : col.Kind = TdsKind.BigInt
            Case "decimal", "numeric"
                col.Kind = TdsKind.Decimal
                Dim aintArgs() As Integer = SqlTypeArgs(strDeclared)
                If aintArgs.Length > 0 Then col.Precision = CByte(aintArgs(0))
                If aintArgs.Length > 1 Then col.Scale = CByte(aintArgs(1))
            Case "money", "smallmoney" : col.Kind = TdsKind.Money
            Case "float", "real", "double" : col.Kind = If(strType = "real", TdsKind.Real, TdsKind.Float)
            ' SQL Server sends date and datetime2 columns as their own TDS types and smallmoney as
            ' 4-byte money. This stub sends smalldatetime, date and datetime2 all as 8-byte
            ' datetime, and smallmoney as 8-byte money.
            Case "datetime", "smalldatetime", "date", "datetime2" : col.Kind = TdsKind.DateTime
            Case "uniqueidentifier" : col.Kind = TdsKind.Guid
            Case "binary", "varbinary", "image", "timestamp", "rowversion", "blob" : col.Kind = TdsKind.VarBinary
            Case Else : col.Kind = TdsKind.NVarChar
        End Select
        Return col
    End Function

    ''' <summary>Type of a computed column, from the values SQLite returned for it.</summary>
    Friend Shared Function FromValues(ByVal strName As String, ByVal lstRows As List(Of Object()), ByVal intIndex As Integer) As TdsColumn
        ' SQL Server types a computed column from its expression, but this stub types it from the
        ' returned values. With no rows or only NULLs it gives nvarchar. A mix of Int, BigInt and
        ' Float takes the widest of them, and any other mix falls back to nvarchar.
        Dim col As New TdsColumn With {.Name = strName, .Kind = TdsKind.NVarChar}
        Dim blnFirst As Boolean = True
        For Each aobjRow As Object() In lstRows
            Dim objValue As Object = aobjRow(intIndex)
            Dim kind As TdsKind
            If TypeOf objValue Is Long Then
                kind = If(CLng(objValue) >= Integer.MinValue AndAlso CLng(objValue) <= Integer.MaxValue, TdsKind.Int, TdsKind.BigInt)
            ElseIf TypeOf objValue Is Double Then
                kind = TdsKind.Float
            ElseIf TypeOf objValue Is Byte() Then
                kind = TdsKind.VarBinary
            ElseIf TypeOf objValue Is String Then
                ' Dates are stored as text; a computed date (GETDATE, DATEADD, MAX of a date) goes back as datetime.
                kind = If(s_rxDate.IsMatch(CStr(objValue)), TdsKind.DateTime, TdsKind.NVarChar)
            Else
                Continue For
            End If
            If blnFirst OrElse kind = col.Kind Then
                col.Kind = kind
            ElseIf (kind = TdsKind.BigInt AndAlso col.Kind = TdsKind.Int) OrElse (kind = TdsKind.Float AndAlso (col.Kind = TdsKind.Int OrElse col.Kind = TdsKind.BigInt)) Then
                col.Kind = kind
            ElseIf Not (kind = TdsKind.Int AndAlso (col.Kind = TdsKind.BigInt OrElse col.Kind = TdsKind.Float)) AndAlso Not (kind = TdsKind.BigInt AndAlso col.Kind = TdsKind.Float) Then
                col.Kind = TdsKind.NVarChar
            End If
            blnFirst = False
        Next
        Return col
    End Function

    ''' <summary>"decimal(18, 2)" gives "decimal"; "[nvarchar](max)" gives "nvarchar".</summary>
    Friend Shared Function SqlTypeName(ByVal strDeclared As String) As String
        If strDeclared Is Nothing Then Return Nothing
        Dim strType As String = strDeclared.Trim().ToLowerInvariant().Replace("[", "").Replace("]", "")
        Dim intParen As Integer = strType.IndexOf("("c)
        If intParen >= 0 Then strType = strType.Substring(0, intParen)
        strType = strType.Trim()
        Return If(strType = "integer", "int", strType)
    End Function

    ''' <summary>The numbers in a declared type's parentheses; "max" is -1.</summary>
    Friend Shared Function SqlTypeArgs(ByVal strDeclared As String) As Integer()
        Dim intOpen As Integer = strDeclared.IndexOf("("c)
        Dim intClose As Integer = strDeclared.IndexOf(")"c)
        If intOpen < 0 OrElse intClose < intOpen Then Return New Integer() {}
        Return strDeclared.Substring(intOpen + 1, intClose - intOpen - 1).Split(","c).Select(Function(s) If(s.Trim().ToLowerInvariant() = "max", -1, CInt(s.Trim()))).ToArray()
    End Function

    Friend Sub WriteTypeInfo(ByVal w As BinaryWriter)
        Select Case Kind
            Case TdsKind.Bit : w.Write(New Byte() {&H68, 1})
            Case TdsKind.TinyInt : w.Write(New Byte() {&H26, 1})
            Case TdsKind.SmallInt : w.Write(New Byte() {&H26, 2})
            Case TdsKind.Int : w.Write(New Byte() {&H26, 4})
            Case TdsKind.BigInt : w.Write(New Byte() {&H26, 8})
            ' SQL Server sizes a decimal by its precision (5, 9, 13 or 17 bytes), while this stub
            ' always declares and writes 17.
            Case TdsKind.Decimal : w.Write(New Byte() {&H6A, 17, Precision, Scale})
            Case TdsKind.Money : w.Write(New Byte() {&H6E, 8})
            Case TdsKind.Float : w.Write(New Byte() {&H6D, 8})
            Case TdsKind.Real : w.Write(New Byte() {&H6D, 4})
            Case TdsKind.DateTime : w.Write(New Byte() {&H6F, 8})
            Case TdsKind.Guid : w.Write(New Byte() {&H24, 16})
            Case TdsKind.NVarChar
                ' Every string or binary column goes out here as a max-length type in chunked
                ' form, where SQL Server sends an nvarchar(n) or varbinary(n) column with its
                ' declared length.
                w.Write(New Byte() {&HE7, &HFF, &HFF})
                w.Write(TdsWriter.Collation)
            Case TdsKind.VarBinary : w.Write(New Byte() {&HA5, &HFF, &HFF})
        End Select
    End Sub

    ''' <summary>Writes a value as SQLite gave it (Long, Double, String, Byte() or DBNull) in this column's type.</summary>
    Friend Sub WriteValue(ByVal w As BinaryWriter, ByVal objValue As Object)
        Dim blnNull As Boolean = objValue Is Nothing OrElse TypeOf objValue Is DBNull
        If Kind = TdsKind.NVarChar OrElse Kind = TdsKind.VarBinary Then
            If blnNull Then
                w.Write(-1L)
                Return
            End If
            Dim abytData() As Byte
            If Kind = TdsKind.VarBinary Then
                abytData = If(TypeOf objValue Is Byte(), CType(objValue, Byte()), Encoding.UTF8.GetBytes(Convert.ToString(objValue, CultureInfo.InvariantCulture)))
            Else
                abytData = Encoding.Unicode.GetBytes(If(TypeOf objValue Is Byte(), Encoding.UTF8.GetString(CType(objValue, Byte())), Convert.ToString(objValue, CultureInfo.InvariantCulture)))
            End If
            w.Write(CLng(abytData.Length))
            If abytData.Length > 0 Then
                w.Write(abytData.Length)
                w.Write(abytData)
            End If
            w.Write(0)
            Return
        End If
        If blnNull Then
            w.Write(CByte(0))
            Return
        End If
        Select Case Kind
            Case TdsKind.Bit
                w.Write(CByte(1))
                w.Write(CByte(If(ToBoolean(objValue), 1, 0)))
            Case TdsKind.TinyInt
                w.Write(CByte(1))
                w.Write(CByte(ToLong(objValue)))
            Case TdsKind.SmallInt
                w.Write(CByte(2))
                w.Write(CShort(ToLong(objValue)))
            Case TdsKind.Int
                w.Write(CByte(4))
                w.Write(CInt(ToLong(objValue)))
            Case TdsKind.BigInt
                w.Write(CByte(8))
                w.Write(ToLong(objValue))
            Case TdsKind.Decimal
                Dim decValue As Decimal = Math.Round(ToDecimal(objValue), Scale)
                Dim aintBits() As Integer = Decimal.GetBits(Decimal.Truncate(Math.Abs(decValue) * CDec(Math.Pow(10, Scale))))
                w.Write(CByte(17))
                w.Write(CByte(If(decValue < 0, 0, 1)))
                w.Write(aintBits(0))
                w.Write(aintBits(1))
                w.Write(aintBits(2))
                w.Write(0)
            Case TdsKind.Money
                Dim lngValue As Long = CLng(Math.Round(ToDecimal(objValue) * 10000D))
                w.Write(CByte(8))
                w.Write(CInt(lngValue >> 32))
                w.Write(CUInt(lngValue And &HFFFFFFFFL))
            Case TdsKind.Float
                w.Write(CByte(8))
                w.Write(Convert.ToDouble(objValue, CultureInfo.InvariantCulture))
            Case TdsKind.Real
                w.Write(CByte(4))
                w.Write(Convert.ToSingle(objValue, CultureInfo.InvariantCulture))
            Case TdsKind.DateTime
                Dim dtValue As Date = ToDate(objValue)
                Dim intDays As Integer = (dtValue.Date - BaseDate).Days
                Dim lngTicks As Long = CLng(Math.Round(dtValue.TimeOfDay.TotalMilliseconds * 0.3))
                If lngTicks >= 25920000 Then
                    intDays += 1
                    lngTicks = 0
                End If
                w.Write(CByte(8))
                w.Write(intDays)
                w.Write(CUInt(lngTicks))
            Case TdsKind.Guid
                w.Write(CByte(16))
                w.Write(If(TypeOf objValue Is Byte(), New Guid(CType(objValue, Byte())), Guid.Parse(CStr(objValue))).ToByteArray())
        End Select
    End Sub

    Private Shared Function ToLong(ByVal objValue As Object) As Long
        If TypeOf objValue Is String Then Return CLng(Decimal.Parse(CStr(objValue), CultureInfo.InvariantCulture))
        Return Convert.ToInt64(objValue, CultureInfo.InvariantCulture)
    End Function

    Private Shared Function ToBoolean(ByVal objValue As Object) As Boolean
        If TypeOf objValue Is String Then
            Dim blnValue As Boolean
            If Boolean.TryParse(CStr(objValue), blnValue) Then Return blnValue
        End If
        Return ToLong(objValue) <> 0
    End Function

    Private Shared Function ToDecimal(ByVal objValue As Object) As Decimal
        If TypeOf objValue Is String Then Return Decimal.Parse(CStr(objValue), NumberStyles.Float, CultureInfo.InvariantCulture)
        Return Convert.ToDecimal(objValue, CultureInfo.InvariantCulture)
    End Function

    ''' <summary>A date as stored (text), or a number of days since 1900-01-01 as SQL Server reads one.</summary>
    Friend Shared Function ToDate(ByVal objValue As Object) As Date
        If TypeOf objValue Is Date Then Return CDate(objValue)
        If TypeOf objValue Is Long OrElse TypeOf objValue Is Double Then Return BaseDate.AddDays(Convert.ToDouble(objValue))
        Return Date.Parse(CStr(objValue), CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces)
    End Function

End Class
