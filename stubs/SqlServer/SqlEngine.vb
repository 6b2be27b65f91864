' Stands in for Microsoft SQL Server: runs one connection's statements on the SQLite file of its database and
' writes the results as TDS tokens (result sets, row counts, errors, transaction changes).
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports System.Threading

Friend Class SqlEngine
    Implements IDisposable

    Private Shared s_lngTransactionIds As Long

    Private m_out As TdsWriter
    Private m_con As SqliteConnection
    Private m_objIdentity As Object = DBNull.Value
    Private m_blnNoCount As Boolean
    Private m_abytTransaction() As Byte

    Friend DatabaseName As String
    Friend LoginDatabase As String

    Friend Sub New(ByVal twOut As TdsWriter)
        m_out = twOut
    End Sub

    ''' <summary>Opens (and on first use makes and seeds) the SQLite file of a database.</summary>
    Friend Sub Open(ByVal strDatabase As String)
        If m_con IsNot Nothing Then m_con.Dispose()
        m_abytTransaction = Nothing
        DatabaseName = strDatabase
        Dim strFile As String = Path.Combine(Program.DataFolder, strDatabase & ".db")
        ' Any name opens here. A database without a file gets a new empty one, seeded when a seed
        ' script is set, whereas SQL Server's USE of a database that does not exist fails with
        ' error 911.
        Dim blnNew As Boolean = Not File.Exists(strFile)
        m_con = New SqliteConnection("Data Source=" & strFile & ";Pooling=False;Default Timeout=30")
        m_con.Open()
        RegisterFunctions()
        Exec("PRAGMA journal_mode=WAL")
        Exec("CREATE TABLE IF NOT EXISTS __identity (table_name TEXT COLLATE NOCASE, column_name TEXT COLLATE NOCASE, data_type TEXT, PRIMARY KEY (table_name, column_name))")
        Dim strCatalog As String = "'" & strDatabase.Replace("'", "''") & "'"
        Exec("CREATE TEMP VIEW information_schema_tables AS SELECT " & strCatalog & " AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, name AS TABLE_NAME, " &
             "CASE type WHEN 'view' THEN 'VIEW' ELSE 'BASE TABLE' END AS TABLE_TYPE FROM main.sqlite_master WHERE type IN ('table', 'view') AND name NOT LIKE 'sqlite%' AND name <> '__identity'")
        ' Only tables give rows to this view, so the columns of views are left out, unlike SQL
        ' Server's INFORMATION_SCHEMA.COLUMNS, which lists them too.
        Exec("CREATE TEMP VIEW information_schema_columns AS SELECT " & strCatalog & " AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, m.name AS TABLE_NAME, " &
             "p.name AS COLUMN_NAME, p.cid + 1 AS ORDINAL_POSITION, p.dflt_value AS COLUMN_DEFAULT, " &
             "CASE WHEN p.""notnull"" OR p.pk THEN 'NO' ELSE 'YES' END AS IS_NULLABLE, __sqltype(IFNULL(i.data_type, p.type)) AS DATA_TYPE, " &
             "__sqllength(p.type) AS CHARACTER_MAXIMUM_LENGTH, __sqlprecision(IFNULL(i.data_type, p.type)) AS NUMERIC_PRECISION, __sqlscale(IFNULL(i.data_type, p.type)) AS NUMERIC_SCALE " &
             "FROM main.sqlite_master m JOIN pragma_table_info(m.name) p LEFT JOIN main.__identity i ON i.table_name = m.name AND i.column_name = p.name " &
             "WHERE m.type = 'table' AND m.name NOT LIKE 'sqlite%' AND m.name <> '__identity'")
        If blnNew AndAlso Program.Seeds.ContainsKey(strDatabase) Then
            ' The seed script's results go nowhere; an error in it fails the login that made the database.
            Dim twClient As TdsWriter = m_out
            m_out = New TdsWriter(Stream.Null)
            Try
                If Not Run(File.ReadAllText(Program.Seeds(strDatabase)), New List(Of SqliteParameter), &HFD) Then
                    Throw New InvalidOperationException("Seed script of " & strDatabase & " failed.")
                End If
            Finally
                m_out = twClient
            End Try
        End If
    End Sub

    ''' <summary>A pooled connection taken again: it starts afresh in its login database.</summary>
    Friend Sub Reset()
        If m_abytTransaction IsNot Nothing Then
            Exec("ROLLBACK")
            m_abytTransaction = Nothing
        End If
        If Not String.Equals(DatabaseName, LoginDatabase, StringComparison.OrdinalIgnoreCase) Then Open(LoginDatabase)
        m_objIdentity = DBNull.Value
        m_blnNoCount = False
    End Sub

    ''' <summary>Runs a batch; each statement ends with a done token of the given kind. False after an error.</summary>
    Friend Function Run(ByVal strSql As String, ByVal lstParams As List(Of SqliteParameter), ByVal bytDone As Byte) As Boolean
        For Each strStatement As String In SqlTranslator.Split(strSql)
            Try
                RunStatement(strStatement, lstParams, bytDone)
            Catch ex As SqliteException
                ' The first failing statement ends the whole batch and leaves an open transaction
                ' open, whereas SQL Server goes on with the next statement after many errors, such
                ' as a duplicate key (2627) or a NULL in a NOT NULL column (515).
                m_out.Error(ErrorNumber(ex), ErrorMessage(ex))
                m_out.Done(bytDone, TdsWriter.DoneMore Or TdsWriter.DoneError, 0)
                Return False
            Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is InvalidOperationException OrElse TypeOf ex Is OverflowException
                ' A parameter the statement names but the command lacks is SQL Server's error 137.
                Dim m As Match = Regex.Match(ex.Message, "^Must add values for the following parameters: (@\w+)")
                m_out.Error(If(m.Success, 137, 50000), If(m.Success, "Must declare the scalar variable """ & m.Groups(1).Value & """.", ex.Message))
                m_out.Done(bytDone, TdsWriter.DoneMore Or TdsWriter.DoneError, 0)
                Return False
            End Try
        Next
        Return True
    End Function

    Private Sub RunStatement(ByVal strStatement As String, ByVal lstParams As List(Of SqliteParameter), ByVal bytDone As Byte)
        Const Opts As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.Singleline
        Dim m As Match
        If Regex.IsMatch(strStatement, "^BEGIN\s+TRAN(SACTION)?\b", Opts) Then
            BeginTransaction()
        ElseIf Regex.IsMatch(strStatement, "^COMMIT(\s+(TRAN|TRANSACTION|WORK)\b.*)?$", Opts) Then
            EndTransaction(True)
        ElseIf Regex.IsMatch(strStatement, "^ROLLBACK(\s+(TRAN|TRANSACTION|WORK))?\s*$", Opts) Then
            EndTransaction(False)
        ElseIf Regex.IsMatch(strStatement, "^(SAVE|ROLLBACK)\s+TRAN(SACTION)?\s+\w+\s*$", Opts) Then
            ' BeginTransaction drops the name in BEGIN TRAN name, so ROLLBACK TRAN with that name
            ' asks SQLite for a savepoint that was never made and fails, whereas SQL Server rolls
            ' back the whole transaction.
            Dim astrWords() As String = strStatement.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            Exec(If(astrWords(0).ToUpperInvariant() = "SAVE", "SAVEPOINT ", "ROLLBACK TO ") & astrWords(2))
        ElseIf Regex.IsMatch(strStatement, "^USE\s", Opts) Then
            Dim strOld As String = DatabaseName
            Open(strStatement.Substring(4).Trim().Trim("["c, "]"c))
            m_out.EnvChange(1, DatabaseName, strOld)
        ElseIf Regex.IsMatch(strStatement, "^SET\s+NOCOUNT\s+(ON|OFF)$", Opts) Then
            m_blnNoCount = strStatement.EndsWith("ON", StringComparison.OrdinalIgnoreCase)
        ElseIf Regex.IsMatch(strStatement, "^SET\s", Opts) Then
            ' Session options (isolation level, ANSI settings...) change nothing here. That includes
            ' SET IDENTITY_INSERT [t] ON|OFF: SQLite takes an explicit value for an identity (rowid)
            ' column anyway.
        Else
            ' @@IDENTITY and SCOPE_IDENTITY() both read the same stored value here, whereas SQL
            ' Server's @@IDENTITY also takes identities made by triggers in other scopes.
            m = Regex.Match(strStatement, "^SELECT\s+(@@IDENTITY|SCOPE_IDENTITY\s*\(\s*\))(\s+(AS\s+)?(\S+))?$", Opts)
            If m.Success Then
                ' SQL Server gives the last identity as numeric(38, 0).
                Dim colIdentity As New TdsColumn With {.Name = m.Groups(4).Value.Trim("["c, "]"c, "'"c), .Kind = TdsKind.Decimal, .Precision = 38}
                m_out.Result({colIdentity}, New List(Of Object()) From {New Object() {m_objIdentity}})
                m_out.Done(bytDone, TdsWriter.DoneMore Or If(m_blnNoCount, 0S, TdsWriter.DoneCount), 1)
                Return
            End If
            ' The first statement answers for the T-SQL one; those after it only complete it (identity, further columns).
            Dim lstSqlite As List(Of String) = SqlTranslator.Translate(strStatement, AddressOf ColumnNames)
            RunSqlite(lstSqlite(0), lstParams, bytDone)
            For Each strSqlite As String In lstSqlite.Skip(1)
                Exec(strSqlite)
            Next
            Return
        End If
        m_out.Done(bytDone, TdsWriter.DoneMore, 0)
    End Sub

    Private Sub RunSqlite(ByVal strSql As String, ByVal lstParams As List(Of SqliteParameter), ByVal bytDone As Byte)
        Using cmd As New SqliteCommand(strSql, m_con)
            For Each sp As SqliteParameter In lstParams
                cmd.Parameters.Add(New SqliteParameter(sp.ParameterName, sp.Value))
            Next
            Using rdr As SqliteDataReader = cmd.ExecuteReader()
                If rdr.FieldCount > 0 Then
                    Dim astrDeclared() As String = DeclaredTypes(strSql, rdr.FieldCount)
                    Dim lstRows As New List(Of Object())
                    While rdr.Read()
                        Dim aobjRow(rdr.FieldCount - 1) As Object
                        rdr.GetValues(aobjRow)
                        lstRows.Add(aobjRow)
                    End While
                    Dim acolColumns(rdr.FieldCount - 1) As TdsColumn
                    For i As Integer = 0 To rdr.FieldCount - 1
                        acolColumns(i) = If(TdsColumn.FromDeclared(rdr.GetName(i), astrDeclared(i)), TdsColumn.FromValues(rdr.GetName(i), lstRows, i))
                    Next
                    m_out.Result(acolColumns, lstRows)
                    m_out.Done(bytDone, TdsWriter.DoneMore Or If(m_blnNoCount, 0S, TdsWriter.DoneCount), lstRows.Count)
                    Return
                End If
                Dim blnDml As Boolean = Regex.IsMatch(strSql, "^\s*(INSERT|UPDATE|DELETE)\b", RegexOptions.IgnoreCase)
                m_out.Done(bytDone, TdsWriter.DoneMore Or If(blnDml AndAlso Not m_blnNoCount, TdsWriter.DoneCount, 0S), Math.Max(rdr.RecordsAffected, 0))
            End Using
        End Using
        ' An insert into a table with an identity column sets @@IDENTITY.
        Dim mInsert As Match = Regex.Match(strSql, "^\s*INSERT\s+(INTO\s+)?(\[[^\]]+\]|""[^""]+""|\w+)", RegexOptions.IgnoreCase)
        If mInsert.Success Then
            Using cmd As New SqliteCommand("SELECT count(*) FROM sqlite_master WHERE type = 'table' AND name = @name AND sql LIKE '%AUTOINCREMENT%'", m_con)
                cmd.Parameters.AddWithValue("@name", mInsert.Groups(2).Value.Trim("["c, "]"c, """"c))
                If CLng(cmd.ExecuteScalar()) > 0 Then m_objIdentity = Scalar("SELECT last_insert_rowid()")
            End Using
        End If
    End Sub

    ''' <summary>The declared types of a query's columns, with their arguments ("decimal(18, 2)"); for computed ones the type
    ''' SQL Server gives them over money, decimal or float columns, else Nothing.
    ''' An identity column, which SQLite types INTEGER, gets the type its CREATE TABLE gave.</summary>
    Private Function DeclaredTypes(ByVal strSql As String, ByVal intCount As Integer) As String()
        Dim astrDeclared(intCount - 1) As String
        Dim stmt As SQLitePCL.sqlite3_stmt = Nothing
        If SQLitePCL.raw.sqlite3_prepare_v2(m_con.Handle, strSql, stmt) = SQLitePCL.raw.SQLITE_OK Then
            Using stmt
                For i As Integer = 0 To intCount - 1
                    astrDeclared(i) = SQLitePCL.raw.sqlite3_column_decltype(stmt, i).utf8_to_string()
                    If astrDeclared(i) = "INTEGER" Then
                        Using cmd As New SqliteCommand("SELECT data_type FROM __identity WHERE table_name = @table AND column_name = @column", m_con)
                            cmd.Parameters.AddWithValue("@table", SQLitePCL.raw.sqlite3_column_table_name(stmt, i).utf8_to_string())
                            cmd.Parameters.AddWithValue("@column", SQLitePCL.raw.sqlite3_column_origin_name(stmt, i).utf8_to_string())
                            astrDeclared(i) = If(CStr(cmd.ExecuteScalar()), astrDeclared(i))
                        End Using
                    ElseIf astrDeclared(i) Is Nothing Then
                        Dim strName As String = SQLitePCL.raw.sqlite3_column_name(stmt, i).utf8_to_string()
                        astrDeclared(i) = ComputedType(strSql, If(AliasedExpression(strSql, strName), strName), 0)
                    End If
                Next
            End Using
        End If
        Return astrDeclared
    End Function

    ''' <summary>
    ''' The type SQL Server gives an expression over money, decimal or float columns, as SUM, ISNULL, CASE and arithmetic
    ''' keep it: float over any float, else money over any money, else decimal(38, its source's scale); Nothing over none.
    ''' A name that the query gives to an expression (a subquery's column) stands for that expression.
    ''' </summary>
    Private Function ComputedType(ByVal strSql As String, ByVal strExpression As String, ByVal intDepth As Integer) As String
        Dim lstTypes As New List(Of String)
        For Each m As Match In Regex.Matches(strExpression, "'[^']*'|\[([^\]]+)\]|\b([A-Za-z_]\w*)\b(?!\s*[.(])")
            Dim strName As String = m.Groups(1).Value & m.Groups(2).Value
            If strName.Length = 0 Then Continue For
            Dim strAliased As String = AliasedExpression(strSql, strName)
            If strAliased IsNot Nothing AndAlso intDepth < 8 Then
                lstTypes.Add(ComputedType(strSql, strAliased, intDepth + 1))
            Else
                Using cmd As New SqliteCommand("SELECT p.type FROM main.sqlite_master m JOIN pragma_table_info(m.name) p WHERE m.type = 'table' AND p.name = @name", m_con)
                    cmd.Parameters.AddWithValue("@name", strName)
                    Using rdr As SqliteDataReader = cmd.ExecuteReader()
                        While rdr.Read()
                            lstTypes.Add(rdr.GetString(0))
                        End While
                    End Using
                End Using
            End If
        Next
        Dim astrNames() As String = lstTypes.Select(Function(s) TdsColumn.SqlTypeName(s)).ToArray()
        If astrNames.Contains("float") OrElse astrNames.Contains("real") Then Return "float"
        If astrNames.Contains("money") OrElse astrNames.Contains("smallmoney") Then Return "money"
        Dim lstDecimals As List(Of String) = lstTypes.Where(Function(s) TdsColumn.SqlTypeName(s) = "decimal" OrElse TdsColumn.SqlTypeName(s) = "numeric").ToList()
        ' decimal(38, s) matches SQL Server's SUM over decimal(p, s) but not its arithmetic. A
        ' decimal(18, 2) times a decimal(10, 4) is decimal(29, 6) in SQL Server and decimal(38, 4)
        ' here.
        Return If(lstDecimals.Count > 0, "decimal(38, " & lstDecimals.Max(Function(s) CInt(NumericScale(s))) & ")", Nothing)
    End Function

    ''' <summary>The expression that a query names strName (expression AS strName); Nothing when it names none so.</summary>
    Private Shared Function AliasedExpression(ByVal strSql As String, ByVal strName As String) As String
        Dim m As Match = Regex.Match(strSql, "\sAS\s+['""\[]?" & Regex.Escape(strName) & "(['""\]]|\b)", RegexOptions.IgnoreCase)
        If Not m.Success Then Return Nothing
        ' It starts after the comma or the opening parenthesis before it at its own depth, or at the statement's start.
        Dim intDepth As Integer = 0
        For i As Integer = m.Index - 1 To 0 Step -1
            If strSql(i) = ")"c Then intDepth += 1
            If strSql(i) = "("c Then intDepth -= 1
            If intDepth < 0 OrElse (intDepth = 0 AndAlso strSql(i) = ","c) Then Return strSql.Substring(i + 1, m.Index - i - 1)
        Next
        Return strSql.Substring(0, m.Index)
    End Function

    ''' <summary>The names of a query's result columns, from SQLite's prepared statement.</summary>
    Private Function ColumnNames(ByVal strQuery As String) As String()
        Dim stmt As SQLitePCL.sqlite3_stmt = Nothing
        If SQLitePCL.raw.sqlite3_prepare_v2(m_con.Handle, "SELECT * FROM (" & strQuery & ")", stmt) <> SQLitePCL.raw.SQLITE_OK Then
            Throw New InvalidOperationException(SQLitePCL.raw.sqlite3_errmsg(m_con.Handle).utf8_to_string())
        End If
        Using stmt
            Return Enumerable.Range(0, SQLitePCL.raw.sqlite3_column_count(stmt)).Select(Function(i) SQLitePCL.raw.sqlite3_column_name(stmt, i).utf8_to_string()).ToArray()
        End Using
    End Function

    Friend Sub BeginTransaction()
        ' A BEGIN TRAN inside an open transaction does nothing here and the first COMMIT ends all
        ' of it, whereas SQL Server counts nesting in @@TRANCOUNT and commits only at the
        ' outermost COMMIT.
        If m_abytTransaction IsNot Nothing Then Return
        ' Deferred, as under SQL Server's read committed: a transaction that has only read holds no lock, so
        ' other connections may write meanwhile (WAL keeps its reads apart); it takes the write lock at its first write.
        Exec("BEGIN")
        m_abytTransaction = BitConverter.GetBytes(Interlocked.Increment(s_lngTransactionIds))
        m_out.EnvChange(8, m_abytTransaction, New Byte() {})
    End Sub

    Friend Sub EndTransaction(ByVal blnCommit As Boolean)
        If m_abytTransaction Is Nothing Then
            ' SQL Server numbers this error 3902 for COMMIT and 3903 for ROLLBACK. Here the
            ' exception reaches Run and goes out as 50000 with the same text.
            Throw New InvalidOperationException("The " & If(blnCommit, "COMMIT", "ROLLBACK") & " TRANSACTION request has no corresponding BEGIN TRANSACTION.")
        End If
        Exec(If(blnCommit, "COMMIT", "ROLLBACK"))
        m_out.EnvChange(CByte(If(blnCommit, 9, 10)), New Byte() {}, m_abytTransaction)
        m_abytTransaction = Nothing
    End Sub

    Friend Sub Exec(ByVal strSql As String)
        Using cmd As New SqliteCommand(strSql, m_con)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Function Scalar(ByVal strSql As String) As Object
        Using cmd As New SqliteCommand(strSql, m_con)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Private Shared Function ErrorNumber(ByVal ex As SqliteException) As Integer
        ' Any other SQLite error, such as a failed CHECK or foreign key, goes out as 50000 instead
        ' of SQL Server's own number (547 for those two).
        If ex.SqliteExtendedErrorCode = 1555 Then Return 2627   ' primary key
        If ex.SqliteExtendedErrorCode = 2067 Then Return 2601   ' unique index
        If ex.SqliteExtendedErrorCode = 1299 Then Return 515    ' not null
        If ex.Message.Contains("no such table") Then Return 208
        If ex.Message.Contains("no such column") Then Return 207
        If ex.Message.Contains("syntax error") Then Return 102
        Return 50000
    End Function

    Private Shared Function ErrorMessage(ByVal ex As SqliteException) As String
        Dim m As Match = Regex.Match(ex.Message, "no such (table|column): ([^\s']+)")
        If m.Success Then Return "Invalid " & If(m.Groups(1).Value = "table", "object", "column") & " name '" & m.Groups(2).Value & "'."
        Return Regex.Replace(ex.Message, "^SQLite Error \d+: '(.*)'\.?$", "$1", RegexOptions.Singleline)
    End Function

    ''' <summary>The T-SQL functions the program's SQL calls that SQLite lacks.</summary>
    Private Sub RegisterFunctions()
        m_con.CreateFunction("getdate", Function() Date.Now.ToString(TdsColumn.DateFormat, CultureInfo.InvariantCulture), isDeterministic:=False)
        m_con.CreateFunction("getutcdate", Function() Date.UtcNow.ToString(TdsColumn.DateFormat, CultureInfo.InvariantCulture), isDeterministic:=False)
        ' The GUID goes to SQLite as lowercase text, whereas SQL Server's NEWID() is a
        ' uniqueidentifier that reads in uppercase once converted to a string.
        m_con.CreateFunction("newid", Function() Guid.NewGuid().ToString(), isDeterministic:=False)
        m_con.CreateFunction("len", Function(objValue As Object) If(objValue Is Nothing OrElse TypeOf objValue Is DBNull, Nothing, CType(Convert.ToString(objValue, CultureInfo.InvariantCulture).TrimEnd(" "c).Length, Object)))
        m_con.CreateFunction("dateadd", Function(strPart As String, dblNumber As Double, objDate As Object) If(objDate Is Nothing OrElse TypeOf objDate Is DBNull, Nothing, CType(DateAdd(strPart, dblNumber, TdsColumn.ToDate(objDate)).ToString(TdsColumn.DateFormat, CultureInfo.InvariantCulture), Object)))
        m_con.CreateFunction("datediff", Function(strPart As String, objStart As Object, objEnd As Object) If(objStart Is Nothing OrElse objEnd Is Nothing OrElse TypeOf objStart Is DBNull OrElse TypeOf objEnd Is DBNull, Nothing, CType(DateDiff(strPart, TdsColumn.ToDate(objStart), TdsColumn.ToDate(objEnd)), Object)))
        m_con.CreateFunction("datepart", Function(strPart As String, objDate As Object) If(objDate Is Nothing OrElse TypeOf objDate Is DBNull, Nothing, CType(DatePart(strPart, TdsColumn.ToDate(objDate)), Object)))
        ' X LIKE Y [ESCAPE Z] calls like(Y, X[, Z]): SQL Server's patterns, with [abc], [a-z] and [^abc] sets.
        m_con.CreateFunction("like", Function(objPattern As Object, objValue As Object) SqlLike(objPattern, objValue, Nothing))
        m_con.CreateFunction("like", Function(objPattern As Object, objValue As Object, objEscape As Object) SqlLike(objPattern, objValue, objEscape))
        m_con.CreateFunction("__identity", Function() m_objIdentity, isDeterministic:=False)
        m_con.CreateFunction("__databases", Function() "[" & String.Join(",", Directory.GetFiles(Program.DataFolder, "*.db").Select(Function(f) """" & Path.GetFileNameWithoutExtension(f).Replace("""", "\""") & """")) & "]", isDeterministic:=False)
        m_con.CreateFunction("__sqltype", Function(strType As String) TdsColumn.SqlTypeName(strType))
        m_con.CreateFunction("__sqllength", Function(strType As String) CharLength(strType))
        m_con.CreateFunction("__sqlprecision", Function(strType As String) NumericPrecision(strType))
        m_con.CreateFunction("__sqlscale", Function(strType As String) NumericScale(strType))
    End Sub

    ''' <summary>SQL Server's LIKE, without case: % any text, _ any one character, [..] one of a set; NULL when a side is NULL.</summary>
    Private Shared Function SqlLike(ByVal objPattern As Object, ByVal objValue As Object, ByVal objEscape As Object) As Object
        If objPattern Is Nothing OrElse objValue Is Nothing OrElse TypeOf objPattern Is DBNull OrElse TypeOf objValue Is DBNull Then Return Nothing
        Dim strPattern As String = Convert.ToString(objPattern, CultureInfo.InvariantCulture)
        Dim strEscape As String = If(objEscape Is Nothing OrElse TypeOf objEscape Is DBNull, "", Convert.ToString(objEscape, CultureInfo.InvariantCulture))
        Dim sb As New StringBuilder("^")
        Dim i As Integer = 0
        While i < strPattern.Length
            Dim c As Char = strPattern(i)
            Dim intClose As Integer = If(c = "["c AndAlso i + 2 < strPattern.Length, strPattern.IndexOf("]"c, i + 2), -1)
            If strEscape.Length > 0 AndAlso c = strEscape(0) AndAlso i + 1 < strPattern.Length Then
                i += 1
                sb.Append(Regex.Escape(strPattern(i).ToString()))
            ElseIf c = "%"c Then
                sb.Append(".*")
            ElseIf c = "_"c Then
                sb.Append("."c)
            ElseIf intClose > 0 Then
                Dim strSet As String = strPattern.Substring(i + 1, intClose - i - 1)
                Dim blnNot As Boolean = strSet.Length > 1 AndAlso strSet(0) = "^"c
                If blnNot Then strSet = strSet.Substring(1)
                sb.Append(If(blnNot, "[^", "[")).Append(String.Join("-", strSet.Split("-"c).Select(Function(x) Regex.Escape(x).Replace("]", "\]")))).Append("]"c)
                i = intClose
            Else
                sb.Append(Regex.Escape(c.ToString()))
            End If
            i += 1
        End While
        ' Case is always ignored here, whereas SQL Server's LIKE follows the collation and tells
        ' case apart under a case-sensitive one.
        Dim blnMatch As Boolean = Regex.IsMatch(Convert.ToString(objValue, CultureInfo.InvariantCulture), sb.Append("$"c).ToString(),
                                                RegexOptions.IgnoreCase Or RegexOptions.Singleline Or RegexOptions.CultureInvariant)
        Return If(blnMatch, 1L, 0L)
    End Function

    Private Shared Function CharLength(ByVal strType As String) As Object
        Dim strName As String = TdsColumn.SqlTypeName(strType)
        If strName Is Nothing OrElse Not Regex.IsMatch(strName, "^(n?char|n?varchar|varbinary|binary)$") Then Return Nothing
        Dim aintArgs() As Integer = TdsColumn.SqlTypeArgs(strType)
        Return If(aintArgs.Length > 0, aintArgs(0), 1)
    End Function

    Private Shared Function NumericPrecision(ByVal strType As String) As Object
        Select Case TdsColumn.SqlTypeName(strType)
            Case "tinyint" : Return 3
            Case "smallint" : Return 5
            Case "int" : Return 10
            Case "bigint" : Return 19
            Case "money" : Return 19
            Case "smallmoney" : Return 10
            Case "float" : Return 53
            Case "real" : Return 24
            Case "decimal", "numeric"
                Dim aintArgs() As Integer = TdsColumn.SqlTypeArgs(strType)
                Return If(aintArgs.Length > 0, aintArgs(0), 18)
        End Select
        Return Nothing
    End Function

    Private Shared Function NumericScale(ByVal strType As String) As Object
        Select Case TdsColumn.SqlTypeName(strType)
            Case "tinyint", "smallint", "int", "bigint" : Return 0
            Case "money", "smallmoney" : Return 4
            Case "decimal", "numeric"
                Dim aintArgs() As Integer = TdsColumn.SqlTypeArgs(strType)
                Return If(aintArgs.Length > 1, aintArgs(1), 0)
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Any other part, such as quarter, nanosecond or a misspelt name, counts as day here, whereas
    ''' SQL Server takes quarter as three months and rejects a name it does not know.
    ''' </summary>
    Private Shared Function PartName(ByVal strPart As String) As String
        Select Case strPart.ToLowerInvariant()
            Case "year", "yy", "yyyy" : Return "year"
            Case "month", "mm", "m" : Return "month"
            Case "week", "wk", "ww" : Return "week"
            Case "hour", "hh" : Return "hour"
            Case "minute", "mi", "n" : Return "minute"
            Case "second", "ss", "s" : Return "second"
            Case "millisecond", "ms" : Return "millisecond"
            Case "weekday", "dw" : Return "weekday"
            Case Else : Return "day"
        End Select
    End Function

    Private Shared Function DateAdd(ByVal strPart As String, ByVal dblNumber As Double, ByVal dtDate As Date) As Date
        Dim intNumber As Integer = CInt(Math.Truncate(dblNumber))
        Select Case PartName(strPart)
            Case "year" : Return dtDate.AddYears(intNumber)
            Case "month" : Return dtDate.AddMonths(intNumber)
            Case "week" : Return dtDate.AddDays(7 * intNumber)
            Case "hour" : Return dtDate.AddHours(intNumber)
            Case "minute" : Return dtDate.AddMinutes(intNumber)
            Case "second" : Return dtDate.AddSeconds(intNumber)
            Case "millisecond" : Return dtDate.AddMilliseconds(intNumber)
            Case Else : Return dtDate.AddDays(intNumber)
        End Select
    End Function

    ''' <summary>Counts the boundaries of the given part crossed between two dates, as SQL Server does.</summary>
    Private Shared Function DateDiff(ByVal strPart As String, ByVal dtStart As Date, ByVal dtEnd As Date) As Long
        Select Case PartName(strPart)
            Case "year" : Return dtEnd.Year - dtStart.Year
            Case "month" : Return (dtEnd.Year - dtStart.Year) * 12 + dtEnd.Month - dtStart.Month
            Case "week" : Return CLng(Math.Floor((dtEnd.Date.AddDays(-CInt(dtEnd.DayOfWeek)) - dtStart.Date.AddDays(-CInt(dtStart.DayOfWeek))).TotalDays / 7))
            Case "hour" : Return CLng(Math.Floor((dtEnd - dtStart.Date).TotalHours)) - dtStart.Hour
            Case "minute" : Return CLng(Math.Floor((dtEnd - dtStart.Date).TotalMinutes)) - CLng(Math.Floor(dtStart.TimeOfDay.TotalMinutes))
            Case "second" : Return CLng(Math.Floor((dtEnd - dtStart.Date).TotalSeconds)) - CLng(Math.Floor(dtStart.TimeOfDay.TotalSeconds))
            Case "millisecond" : Return CLng((dtEnd - dtStart).TotalMilliseconds)
            Case Else : Return CLng((dtEnd.Date - dtStart.Date).TotalDays)
        End Select
    End Function

    ''' <summary>
    ''' Week and millisecond reach the day case too, as does dayofyear through PartName, so they
    ''' give the day of the month. SQL Server instead gives the week of the year, the milliseconds
    ''' and the day of the year.
    ''' </summary>
    Private Shared Function DatePart(ByVal strPart As String, ByVal dtDate As Date) As Long
        Select Case PartName(strPart)
            Case "year" : Return dtDate.Year
            Case "month" : Return dtDate.Month
            Case "hour" : Return dtDate.Hour
            Case "minute" : Return dtDate.Minute
            Case "second" : Return dtDate.Second
            Case "weekday" : Return CInt(dtDate.DayOfWeek) + 1
            Case Else : Return dtDate.Day
        End Select
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If m_con IsNot Nothing Then m_con.Dispose()
    End Sub

End Class
