' Stands in for Microsoft SQL Server: turns the T-SQL that the program and its schema engine send into SQLite's
' dialect (only what they use): TOP, table hints, dbo., @@IDENTITY, ISNULL, date parts, IDENTITY columns,
' CREATE TABLE options, ALTER TABLE ... ADD, PIVOT, INFORMATION_SCHEMA and master..sysdatabases.
Imports System.Text.RegularExpressions

Friend NotInheritable Class SqlTranslator

    Private Const Opts As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.Singleline
    Private Shared ReadOnly s_rxHints As New Regex("\bWITH\s*\(\s*(NOLOCK|TABLOCKX?|HOLDLOCK|UPDLOCK|ROWLOCK|PAGLOCK|READPAST|XLOCK|SERIALIZABLE)(\s*,\s*\w+)*\s*\)", Opts)
    Private Shared ReadOnly s_rxTop As New Regex("^\s*SELECT\s+(DISTINCT\s+)?TOP\s*(?:\(\s*)?(\d+|@\w+)(?:\s*\))?\s", Opts)
    Private Shared ReadOnly s_rxPivot As New Regex("\(\s*(?<src>SELECT\b(?>[^()]+|\((?<d>)|\)(?<-d>))*(?(d)(?!)))\)\s*(?<alias>\w+)\s+PIVOT\s*\(\s*(?<agg>\w+)\s*\(\s*(?<val>[^()]+?)\s*\)\s+FOR\s+(?<col>\S+)\s+IN\s*\((?<list>[^()]*)\)\s*\)", Opts)
    Private Shared ReadOnly s_rxTextType As New Regex("^(n?char|n?varchar|n?text|sysname|uniqueidentifier)$", Opts)

    ''' <summary>Splits a batch into statements at semicolons and GO lines (outside strings and comments).</summary>
    Friend Shared Function Split(ByVal strSql As String) As List(Of String)
        Dim lstSaved As New List(Of String)
        Dim strCode As String = Regex.Replace(Protect(strSql, lstSaved), "^\s*GO\s*$", ";", RegexOptions.IgnoreCase Or RegexOptions.Multiline)
        Return strCode.Split(";"c).Select(Function(s) Restore(s, lstSaved).Trim()).Where(Function(s) s.Length > 0).ToList()
    End Function

    ''' <summary>One T-SQL statement as one or more SQLite statements; fnColumns names the columns of a query (for PIVOT).</summary>
    Friend Shared Function Translate(ByVal strStatement As String, ByVal fnColumns As Func(Of String, String())) As List(Of String)
        ' Only the dbo prefix is removed; SQLite has no schemas in SQL Server's sense, so a name
        ' such as sales.Orders is left for SQLite to read as an attached database name.
        Dim s As String = Regex.Replace(strStatement, "(\[dbo\]|\bdbo)\s*\.\s*(?=[\[\w])", "", Opts)
        ' master..sysdatabases becomes a list with a single name column, unlike SQL Server's view,
        ' which also has dbid, crdate, filename and other columns.
        s = Regex.Replace(s, "\bmaster\s*\.\s*(dbo)?\s*\.\s*sysdatabases\b", "(SELECT value AS name FROM json_each(__databases()))", Opts)
        s = Regex.Replace(s, "\[?\bINFORMATION_SCHEMA\]?\s*\.\s*\[?(TABLES|COLUMNS)\b\]?", "temp.information_schema_$1", Opts)
        Dim lstSaved As New List(Of String)
        s = Protect(s, lstSaved)
        s = Regex.Replace(s, "(?<!@)@(\w+)", Function(m) "@" & m.Groups(1).Value.ToLowerInvariant())
        ' @@IDENTITY and SCOPE_IDENTITY() both map to one function here, while SQL Server keeps
        ' them apart: @@IDENTITY also sees identity values made by triggers and other scopes in
        ' the session.
        s = Regex.Replace(s, "@@IDENTITY\b|\bSCOPE_IDENTITY\s*\(\s*\)", "__identity()", Opts)
        s = Regex.Replace(s, "\bISNULL\s*\(", "IFNULL(", Opts)
        s = Regex.Replace(s, "\b(DATEADD|DATEDIFF|DATEPART)\s*\(\s*(\w+)\s*,", "$1('$2',", Opts)
        s = s_rxHints.Replace(s, "")
        s = Regex.Replace(s, "\(\s*MAX\s*\)", "(-1)", Opts)
        s = s_rxPivot.Replace(s, Function(m) Pivot(m, lstSaved, fnColumns))
        Dim mTop As Match = s_rxTop.Match(s)
        If mTop.Success Then s = "SELECT " & mTop.Groups(1).Value & s.Substring(mTop.Length) & " LIMIT " & mTop.Groups(2).Value

        Dim lstOut As New List(Of String)
        If Regex.IsMatch(s, "^\s*CREATE\s+TABLE\s", Opts) Then
            lstOut.AddRange(CreateTable(s, lstSaved))
        Else
            Dim mAlter As Match = Regex.Match(s, "^\s*ALTER\s+TABLE\s+(\S+)\s+ADD\s+(?!COLUMN\b|CONSTRAINT\b|PRIMARY\b|UNIQUE\b|FOREIGN\b)(.*)$", Opts)
            If mAlter.Success Then
                ' SQL Server adds several columns in one ADD; SQLite one per statement.
                For Each strColumn As String In SplitList(mAlter.Groups(2).Value)
                    lstOut.Add("ALTER TABLE " & mAlter.Groups(1).Value & " ADD COLUMN " & ColumnDefinition(strColumn, lstSaved, Nothing))
                Next
            Else
                lstOut.Add(s)
            End If
        End If
        Return lstOut.Select(Function(x) Restore(x, lstSaved)).ToList()
    End Function

    ''' <summary>
    ''' (src) a PIVOT (AGG(val) FOR col IN ([x], [y])) becomes (SELECT other columns, AGG(CASE WHEN col = x THEN val END) AS [x], ...
    ''' FROM (src) a GROUP BY other columns); the other columns are those of src but col and val.
    ''' </summary>
    Private Shared Function Pivot(ByVal m As Match, ByVal lstSaved As List(Of String), ByVal fnColumns As Func(Of String, String())) As String
        Dim strValue As String = Unquote(Restore(m.Groups("val").Value, lstSaved))
        Dim strColumn As String = Unquote(Restore(m.Groups("col").Value, lstSaved))
        Dim astrGroup() As String = fnColumns(Restore(m.Groups("src").Value, lstSaved)).
            Where(Function(c) Not c.Equals(strValue, StringComparison.OrdinalIgnoreCase) AndAlso Not c.Equals(strColumn, StringComparison.OrdinalIgnoreCase)).
            Select(Function(c) "[" & c & "]").ToArray()
        Dim lstColumns As New List(Of String)(astrGroup)
        For Each strItem As String In SplitList(m.Groups("list").Value)
            Dim strKey As String = Unquote(Restore(strItem, lstSaved))
            Dim strLiteral As String = If(Regex.IsMatch(strKey, "^-?\d+(\.\d+)?$"), strKey, "'" & strKey.Replace("'", "''") & "'")
            lstColumns.Add(m.Groups("agg").Value & "(CASE WHEN [" & strColumn & "] = " & strLiteral & " THEN [" & strValue & "] END) AS " & strItem)
        Next
        Return "(SELECT " & String.Join(", ", lstColumns) & " FROM (" & m.Groups("src").Value & ") " & m.Groups("alias").Value &
            If(astrGroup.Length > 0, " GROUP BY " & String.Join(", ", astrGroup), "") & ")"
    End Function

    Private Shared Function CreateTable(ByVal s As String, ByVal lstSaved As List(Of String)) As List(Of String)
        Dim intOpen As Integer = s.IndexOf("("c)
        Dim intClose As Integer = s.LastIndexOf(")"c)
        Dim strTable As String = Unquote(Restore(Regex.Match(s, "^\s*CREATE\s+TABLE\s+(\S+?)\s*\(", Opts).Groups(1).Value, lstSaved))
        Dim lstDefs As List(Of String) = SplitList(s.Substring(intOpen + 1, intClose - intOpen - 1))
        Dim identity As Match = Nothing
        Dim strIdentityColumn As String = Nothing
        Dim lstOut As New List(Of String)
        For i As Integer = 0 To lstDefs.Count - 1
            Dim strDef As String = lstDefs(i)
            If Regex.IsMatch(strDef, "^(CONSTRAINT\s+\S+\s+)?(PRIMARY\s+KEY|UNIQUE|FOREIGN\s+KEY|CHECK)\b", Opts) Then
                lstDefs(i) = CleanOptions(strDef)
            Else
                ' Only the seed is captured and the increment is dropped, so IDENTITY(1, 5) counts
                ' 1, 2, 3 here rather than 1, 6, 11 as in SQL Server.
                Dim mIdentity As Match = Regex.Match(strDef, "\bIDENTITY\s*(\(\s*(-?\d+)\s*,\s*-?\d+\s*\))?", Opts)
                If mIdentity.Success Then
                    identity = mIdentity
                    strIdentityColumn = Unquote(Restore(strDef.Split(" "c, 2)(0), lstSaved))
                    ' The rowid column must be typed INTEGER; the declared type (int, bigint...) is kept beside it.
                    Dim strType As String = Unquote(Restore(Regex.Match(strDef, "^\S+\s+([^\s(]+)", Opts).Groups(1).Value, lstSaved))
                    lstOut.Add("INSERT OR REPLACE INTO __identity (table_name, column_name, data_type) VALUES ('" &
                               strTable.Replace("'", "''") & "', '" & strIdentityColumn.Replace("'", "''") & "', '" & strType.Replace("'", "''") & "')")
                End If
                lstDefs(i) = ColumnDefinition(strDef, lstSaved, mIdentity)
            End If
        Next
        If strIdentityColumn IsNot Nothing Then
            ' The identity column is SQLite's rowid: a table-level key on it goes, a key on other columns stays unique.
            For i As Integer = lstDefs.Count - 1 To 0 Step -1
                Dim mKey As Match = Regex.Match(lstDefs(i), "^(CONSTRAINT\s+\S+\s+)?PRIMARY\s+KEY\s*\((.*)\)\s*$", Opts)
                If Not mKey.Success Then Continue For
                Dim astrColumns() As String = SplitList(mKey.Groups(2).Value).Select(Function(c) Unquote(Restore(c.Split(" "c)(0), lstSaved))).ToArray()
                If astrColumns.Length = 1 AndAlso String.Equals(astrColumns(0), strIdentityColumn, StringComparison.OrdinalIgnoreCase) Then
                    lstDefs.RemoveAt(i)
                Else
                    ' A primary key beside the identity column becomes UNIQUE, which in SQLite
                    ' admits NULLs, whereas SQL Server makes every primary key column NOT NULL.
                    lstDefs(i) = Regex.Replace(lstDefs(i), "PRIMARY\s+KEY", "UNIQUE", Opts)
                End If
            Next
        End If
        lstOut.Insert(0, s.Substring(0, intOpen + 1) & String.Join(", ", lstDefs) & ")")
        If identity IsNot Nothing AndAlso identity.Groups(2).Success AndAlso CLng(identity.Groups(2).Value) <> 1 Then
            lstOut.Add("INSERT INTO sqlite_sequence (name, seq) VALUES ('" & strTable.Replace("'", "''") & "', " & (CLng(identity.Groups(2).Value) - 1) & ")")
        End If
        Return lstOut
    End Function

    ''' <summary>A column definition: IDENTITY becomes INTEGER PRIMARY KEY AUTOINCREMENT, text and GUIDs compare without case.</summary>
    Private Shared Function ColumnDefinition(ByVal strDef As String, ByVal lstSaved As List(Of String), ByVal mIdentity As Match) As String
        Dim m As Match = Regex.Match(strDef.Trim(), "^(\S+)\s+([^\s(]+(\s*\([^)]*\))?)(.*)$", Opts)
        If Not m.Success Then Return strDef
        Dim strType As String = m.Groups(2).Value
        Dim strRest As String = CleanOptions(m.Groups(4).Value)
        strRest = Regex.Replace(strRest, "\b(ROWGUIDCOL|NOT\s+FOR\s+REPLICATION)\b", "", Opts)
        If mIdentity IsNot Nothing AndAlso mIdentity.Success Then
            strType = "INTEGER"
            strRest = Regex.Replace(strRest, "\bIDENTITY\s*(\([^)]*\))?|\bPRIMARY\s+KEY\b", "", Opts) & " PRIMARY KEY AUTOINCREMENT"
        ElseIf s_rxTextType.IsMatch(Unquote(Restore(m.Groups(2).Value.Split("("c)(0).Trim(), lstSaved))) Then
            ' Any declared COLLATE is removed and NOCASE put in its place, so a case-sensitive
            ' collation still compares without case, unlike SQL Server; SQLite's NOCASE also folds
            ' only ASCII letters and ignores no accents.
            strRest = Regex.Replace(strRest, "\bCOLLATE\s+\S+", "", Opts) & " COLLATE NOCASE"
        End If
        Return m.Groups(1).Value & " " & strType & " " & strRest.Trim()
    End Function

    Private Shared Function CleanOptions(ByVal s As String) As String
        s = Regex.Replace(s, "\b(NON)?CLUSTERED\b", "", Opts)
        s = Regex.Replace(s, "\bWITH\s*\([^)]*\)", "", Opts)
        Return Regex.Replace(s, "\b(TEXTIMAGE_)?ON\s+\S+\s*$", "", Opts)
    End Function

    ''' <summary>Splits at commas that are not inside parentheses.</summary>
    Private Shared Function SplitList(ByVal s As String) As List(Of String)
        Dim lst As New List(Of String)
        Dim intDepth As Integer = 0
        Dim intStart As Integer = 0
        For i As Integer = 0 To s.Length - 1
            If s(i) = "("c Then intDepth += 1
            If s(i) = ")"c Then intDepth -= 1
            If s(i) = ","c AndAlso intDepth = 0 Then
                lst.Add(s.Substring(intStart, i - intStart).Trim())
                intStart = i + 1
            End If
        Next
        lst.Add(s.Substring(intStart).Trim())
        Return lst.Where(Function(x) x.Length > 0).ToList()
    End Function

    Private Shared Function Unquote(ByVal s As String) As String
        Return s.Trim().TrimStart("["c, """"c).TrimEnd("]"c, """"c)
    End Function

    ''' <summary>Replaces string literals and [names] by markers (N'x' keeps as 'x'), and drops comments.</summary>
    Private Shared Function Protect(ByVal strSql As String, ByVal lstSaved As List(Of String)) As String
        Dim sb As New StringBuilder
        Dim i As Integer = 0
        While i < strSql.Length
            Dim c As Char = strSql(i)
            Dim intEnd As Integer = -1
            If c = "-"c AndAlso i + 1 < strSql.Length AndAlso strSql(i + 1) = "-"c Then
                intEnd = strSql.IndexOf(ControlChars.Lf, i)
                i = If(intEnd < 0, strSql.Length, intEnd)
                sb.Append(" "c)
                Continue While
            ElseIf c = "/"c AndAlso i + 1 < strSql.Length AndAlso strSql(i + 1) = "*"c Then
                intEnd = strSql.IndexOf("*/", i + 2, StringComparison.Ordinal)
                i = If(intEnd < 0, strSql.Length, intEnd + 2)
                sb.Append(" "c)
                Continue While
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso i + 1 < strSql.Length AndAlso strSql(i + 1) = "'"c AndAlso (i = 0 OrElse Not Char.IsLetterOrDigit(strSql(i - 1)))) Then
                Dim intStart As Integer = If(c = "'"c, i, i + 1)
                intEnd = intStart + 1
                Do While intEnd < strSql.Length
                    If strSql(intEnd) = "'"c Then
                        If intEnd + 1 < strSql.Length AndAlso strSql(intEnd + 1) = "'"c Then
                            intEnd += 2
                            Continue Do
                        End If
                        Exit Do
                    End If
                    intEnd += 1
                Loop
                lstSaved.Add(strSql.Substring(intStart, Math.Min(intEnd, strSql.Length - 1) - intStart + 1))
            ElseIf c = "["c OrElse c = """"c Then
                intEnd = strSql.IndexOf(If(c = "["c, "]"c, """"c), i + 1)
                If intEnd < 0 Then intEnd = strSql.Length - 1
                lstSaved.Add(strSql.Substring(i, intEnd - i + 1))
            Else
                sb.Append(c)
                i += 1
                Continue While
            End If
            sb.Append(ChrW(1)).Append(lstSaved.Count - 1).Append(ChrW(1))
            i = intEnd + 1
        End While
        Return sb.ToString()
    End Function

    Private Shared Function Restore(ByVal s As String, ByVal lstSaved As List(Of String)) As String
        Return Regex.Replace(s, ChrW(1) & "(\d+)" & ChrW(1), Function(m) lstSaved(CInt(m.Groups(1).Value)))
    End Function

End Class
