' Stands in for the public holiday web service that 006's frmCalendarAutoSet asks: an HTTP server on 127.0.0.1
' answering GET /data/api/3/action/datastore_search_sql?sql=SELECT * FROM "RESOURCE" [WHERE "Column"='value' [AND ...]]
' with {"success":true,"result":{"records":[...]}}. Each RESOURCE is a tab-separated file RESOURCE.tsv in the data
' folder (first line the column names; lines starting with # are comments); its rows are filtered as the WHERE asks.
'   dotnet HolidayService.dll --port 5081 [--data FOLDER]
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Text.Json.Nodes
Imports System.Text.RegularExpressions

Module Program

    Private ReadOnly rxSelect As New Regex("^\s*SELECT\s+\*\s+FROM\s+""([^""]+)""(?:\s+WHERE\s+(.+?))?\s*;?\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
    Private ReadOnly rxCondition As New Regex("^\s*""([^""]+)""\s*=\s*'((?:[^']|'')*)'\s*$")

    Function Main(args As String()) As Integer
        Dim intPort As Integer = 5081
        Dim strData As String = Path.Combine(AppContext.BaseDirectory, "data")
        For i = 0 To args.Length - 2 Step 2
            Select Case args(i)
                Case "--port" : intPort = Integer.Parse(args(i + 1))
                Case "--data" : strData = args(i + 1)
            End Select
        Next

        Dim hlListener As New HttpListener
        hlListener.Prefixes.Add($"http://127.0.0.1:{intPort}/")
        hlListener.Start()
        Console.WriteLine($"Holiday service listening on http://127.0.0.1:{intPort}/")
        Do
            Dim ctx = hlListener.GetContext()
            Dim intStatus As Integer = 200
            Dim jnAnswer As JsonNode
            Try
                If ctx.Request.Url.AbsolutePath.TrimEnd("/"c) <> "/data/api/3/action/datastore_search_sql" Then
                    intStatus = 404
                    Throw New InvalidOperationException("Not found: " & ctx.Request.Url.AbsolutePath)
                End If
                Dim strSql As String = ctx.Request.QueryString("sql")
                ' The result holds only the records and the query text, with no fields list of
                ' column names and types, which the real service's datastore_search_sql result
                ' also carries.
                jnAnswer = New JsonObject From {{"success", True}, {"result", New JsonObject From {{"records", Query(strData, strSql)}, {"sql", strSql}}}}
            Catch ex As Exception
                If intStatus = 200 Then intStatus = 409
                jnAnswer = New JsonObject From {{"success", False}, {"error", New JsonObject From {{"message", ex.Message}}}}
            End Try
            Dim bytAnswer = New UTF8Encoding(False).GetBytes(jnAnswer.ToJsonString())
            ctx.Response.StatusCode = intStatus
            ctx.Response.ContentType = "application/json; charset=utf-8"
            ctx.Response.ContentLength64 = bytAnswer.Length
            ctx.Response.OutputStream.Write(bytAnswer, 0, bytAnswer.Length)
            ctx.Response.Close()
        Loop
    End Function

    ''' <summary>Rows of the resource's file whose columns equal every value the WHERE names (AND only).</summary>
    Private Function Query(strData As String, strSql As String) As JsonArray
        Dim mSelect = rxSelect.Match(If(strSql, ""))
        If Not mSelect.Success Then Throw New InvalidOperationException("Only SELECT * FROM ""resource"" [WHERE ""column""='value' AND ...] is supported")
        Dim strFile = Path.Combine(strData, mSelect.Groups(1).Value & ".tsv")
        If Path.GetFileName(strFile) <> mSelect.Groups(1).Value & ".tsv" OrElse Not File.Exists(strFile) Then
            Throw New InvalidOperationException("Resource """ & mSelect.Groups(1).Value & """ does not exist")
        End If
        Dim astrLines = File.ReadAllLines(strFile, Encoding.UTF8).Where(Function(l) l <> "" AndAlso Not l.StartsWith("#")).ToArray()
        Dim astrColumns = astrLines(0).Split(ControlChars.Tab)

        Dim lstConditions As New List(Of KeyValuePair(Of Integer, String))
        If mSelect.Groups(2).Success Then
            For Each strCondition In Regex.Split(mSelect.Groups(2).Value, "\s+AND\s+", RegexOptions.IgnoreCase)
                Dim mCondition = rxCondition.Match(strCondition)
                If Not mCondition.Success Then Throw New InvalidOperationException("Unsupported condition: " & strCondition)
                Dim intColumn = Array.IndexOf(astrColumns, mCondition.Groups(1).Value)
                If intColumn < 0 Then Throw New InvalidOperationException("column """ & mCondition.Groups(1).Value & """ does not exist")
                lstConditions.Add(New KeyValuePair(Of Integer, String)(intColumn, mCondition.Groups(2).Value.Replace("''", "'")))
            Next
        End If

        Dim jaRecords As New JsonArray
        For intRow = 1 To astrLines.Length - 1
            Dim astrValues = astrLines(intRow).Split(ControlChars.Tab)
            If Not lstConditions.All(Function(c) c.Key < astrValues.Length AndAlso astrValues(c.Key) = c.Value) Then Continue For
            Dim joRecord As New JsonObject From {{"_id", intRow}}
            For intColumn = 0 To astrColumns.Length - 1
                ' Every column value goes out as a JSON string, whatever the column holds, while
                ' the real service sends typed columns such as integers as JSON numbers.
                joRecord(astrColumns(intColumn)) = If(intColumn < astrValues.Length, astrValues(intColumn), "")
            Next
            jaRecords.Add(joRecord)
        Next
        Return jaRecords
    End Function

End Module
