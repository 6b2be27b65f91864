' Reads rows of the DeliveryEventItems table from SQL Server and returns them as a typed
' DataTable, a typed DataSet or a single typed row. Every query selects the same three columns.
' The overloads differ only in their WHERE clause and ordering: no filter, a fixed ID parameter,
' or one equality or LIKE test per caller-supplied SqlParameter joined with AND, plus an optional
' ORDER BY whose text must first pass IsSafeOrderBy. Most methods open and dispose their own
' connection from Connection.RalbetoConnectionString, while the GetDataRow overloads run on a
' connection the caller passes in. Every failure except ThreadAbortException is rethrown as an
' ApplicationException carrying a method label, the table name and the original exception as
' InnerException.
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbDeliveryEventItems

    ''' <summary>
    ''' Every Sort method calls this check, because the ORDER BY text is concatenated straight into
    ''' the SQL string rather than sent as a parameter. When it returns False, the calling method
    ''' throws before any connection is opened.
    ''' </summary>
    Private Shared Function IsSafeOrderBy(ByVal strOrderBy As String) As Boolean
        ' Regex.IsMatch throws ArgumentNullException for Nothing, so Nothing is rejected here as
        ' an invalid sort instead.
        If strOrderBy Is Nothing Then Return False
        ' Accepts one or more comma-separated terms. Each term may contain only word characters,
        ' dots and square brackets, optionally followed by ASC or DESC in any case, and
        ' surrounding whitespace is allowed. For example "[ItemIdentifier] desc, DeliveryEventID"
        ' matches. An empty string, "ItemIdentifier DROP", or any text containing a semicolon,
        ' quote or parenthesis does not.
        Return Regex.IsMatch(strOrderBy, "^\s*[\w\.\[\]]+(\s+(ASC|DESC))?(\s*,\s*[\w\.\[\]]+(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase)
    End Function

#Region " Custom DataTable Retrieval Functions "

    ''' <summary>
    ''' Returns the typed table of rows whose DeliveryEventItemID equals the argument. An ID with no
    ''' matching row yields an empty table, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal intDeliveryEventItemID As Integer) As clsRalbetoDtDeliveryEventItems
        Try
            Dim strSql As String = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] " & _
                "FROM [DeliveryEventItems] WHERE [DeliveryEventItemID] = @DeliveryEventItemID"

            ' Each call opens and disposes its own connection, so the returned table is
            ' disconnected and the connection is released even when Fill throws.
            Using cnDb As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                cnDb.Open()
                Using cmDb As New SqlClient.SqlCommand(strSql, cnDb)
                    ' Timeout is in seconds. A slower query raises a SqlException, which the
                    ' general catch below wraps.
                    cmDb.CommandTimeout = 15
                    ' The ID is sent as a parameter, so AddWithValue infers the SQL type from the
                    ' Integer argument.
                    cmDb.Parameters.AddWithValue("@DeliveryEventItemID", intDeliveryEventItemID)
                    Using daDb As New SqlClient.SqlDataAdapter(cmDb)
                        ' The function name acts as the return variable, and Fill loads the rows
                        ' directly into this typed table.
                        GetDataTable = New clsRalbetoDtDeliveryEventItems
                        daDb.Fill(GetDataTable)
                    End Using
                End Using
                cnDb.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Any other failure, such as a connection, timeout or SQL error, becomes an
            ' ApplicationException whose message appends the original text and whose
            ' InnerException keeps the original exception.
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataTable: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same ID filter as GetDataTable, with rows ordered by the caller's ORDER BY text.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intDeliveryEventItemID As Integer) As clsRalbetoDtDeliveryEventItems
        Try
            ' This throw is inside the Try, so the caller receives it wrapped: the outer
            ' ApplicationException's InnerException carries the "Invalid sort expression" message.
            If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            ' The sort text is appended after the WHERE clause. For example "ItemIdentifier DESC"
            ' produces "... WHERE [DeliveryEventItemID] = @DeliveryEventItemID ORDER BY
            ' ItemIdentifier DESC".
            Dim strSql As String = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] " & _
                "FROM [DeliveryEventItems] " & _
                "WHERE [DeliveryEventItemID] = @DeliveryEventItemID ORDER BY " & strOrderBy

            Using cnDb As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                cnDb.Open()
                Using cmDb As New SqlClient.SqlCommand(strSql, cnDb)
                    cmDb.CommandTimeout = 15
                    cmDb.Parameters.AddWithValue("@DeliveryEventItemID", intDeliveryEventItemID)
                    Using daDb As New SqlClient.SqlDataAdapter(cmDb)
                        GetDataTableSort = New clsRalbetoDtDeliveryEventItems
                        daDb.Fill(GetDataTableSort)
                    End Using
                End Using
                cnDb.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataTable: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region " Custom DataSet Retrieval Functions "

    ''' <summary>
    ''' Loads the whole table, unfiltered and unsorted, into a new typed DataSet.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsRalbetoDsDeliveryEventItems
        Try
            Dim strSql As String = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"
            Using cnDb As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                cnDb.Open()
                Using cmDb As New SqlClient.SqlCommand(strSql, cnDb)
                    cmDb.CommandTimeout = 15
                    Using daDb As New SqlClient.SqlDataAdapter(cmDb)
                        GetDataSet = New clsRalbetoDsDeliveryEventItems
                        ' The second argument names the target DataTable, so the rows go into the
                        ' dataset's "DeliveryEventItems" table. Fill adds a table with that name
                        ' if the dataset has none.
                        daDb.Fill(GetDataSet, "DeliveryEventItems")
                    End Using
                End Using
                cnDb.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataSet: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Reads the whole table in the caller's order. With no WHERE clause, the ORDER BY follows the
    ''' table name directly.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsDeliveryEventItems
        Try
            If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            ' The validation on the previous line has already run, so only text matching the
            ' IsSafeOrderBy pattern reaches this concatenation.
            Dim strSql As String = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems] " & _
                "ORDER BY " & strOrderBy
            Using cnDb As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                cnDb.Open()
                Using cmDb As New SqlClient.SqlCommand(strSql, cnDb)
                    cmDb.CommandTimeout = 15
                    Using daDb As New SqlClient.SqlDataAdapter(cmDb)
                        GetDataSetSort = New clsRalbetoDsDeliveryEventItems
                        daDb.Fill(GetDataSetSort, "DeliveryEventItems")
                    End Using
                End Using
                cnDb.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataSet: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Builds one equality test per parameter, taking the column from the parameter name, and
    ''' returns every row that passes all the tests. An empty ParamArray leaves out the WHERE clause
    ''' and returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsDeliveryEventItems
        Try

            Dim aWhere As New List(Of String)
            Dim strSql As String = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The name needs a leading '@' because the same string is both the SQL placeholder
                ' and, once stripped, the column name. A missing '@' throws before any connection
                ' is opened, and the catch below wraps that exception like any other.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim removes '@' from both ends, so "@DeliveryEventID" yields "[DeliveryEventID]
                ' = @DeliveryEventID". The bracketed name must be a real column of the table or
                ' the server rejects the query.
                aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' The conditions are joined with AND. For example @DeliveryEventID and @ItemIdentifier
            ' give "WHERE [DeliveryEventID] = @DeliveryEventID AND [ItemIdentifier] =
            ' @ItemIdentifier", so a row must satisfy both.
            If aWhere.Count > 0 Then strSql += " WHERE " & Join(aWhere.ToArray, " AND ")

            Using cnDb As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                cnDb.Open()
                Using cmDb As New SqlClient.SqlCommand(strSql, cnDb)
                    cmDb.CommandTimeout = 15
                    ' The caller's own SqlParameter objects are attached, so each placeholder
                    ' written above is bound by the parameter it was built from. Under the default
                    ' ANSI null handling, a DBNull value compared with = matches no rows.
                    cmDb.Parameters.AddRange(aspParams)
                    Using daDb As New SqlClient.SqlDataAdapter(cmDb)
                        GetDataSet = New clsRalbetoDsDeliveryEventItems
                        daDb.Fill(GetDataSet, "DeliveryEventItems")
                    End Using
                End Using
                cnDb.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataSet: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the parameter filter with a caller-supplied sort. The WHERE clause is assembled
    ''' before the sort is checked, so a bad '@' name is reported ahead of a bad sort expression.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsDeliveryEventItems
        Try

            Dim aWhere As New List(Of String)
            Dim strSql As String = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If aWhere.Count > 0 Then strSql += " WHERE " & Join(aWhere.ToArray, " AND ")
            ' The check still runs before any connection is opened, so a rejected sort costs no
            ' database round trip.
            If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            ' T-SQL requires ORDER BY after WHERE, which is why it is appended last.
            strSql += " ORDER BY " & strOrderBy

            Using cnDb As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                cnDb.Open()
                Using cmDb As New SqlClient.SqlCommand(strSql, cnDb)
                    cmDb.CommandTimeout = 15
                    cmDb.Parameters.AddRange(aspParams)
                    Using daDb As New SqlClient.SqlDataAdapter(cmDb)
                        GetDataSetSort = New clsRalbetoDsDeliveryEventItems
                        daDb.Fill(GetDataSetSort, "DeliveryEventItems")
                    End Using
                End Using
                cnDb.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataSet: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Works like the parameter overload of GetDataSet, except that string values are compared with
    ''' LIKE, so callers can put wildcards such as % and _ in the value.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsDeliveryEventItems
        Try

            Dim aWhere As New List(Of String)
            Dim strSql As String = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice depends on the runtime type of Value: a String gets LIKE, and
                ' anything else, including numbers, dates, DBNull and Nothing, gets equality. For
                ' example @ItemIdentifier = "AB%" gives "[ItemIdentifier] LIKE @ItemIdentifier"
                ' and matches identifiers starting with AB. @DeliveryEventID = 7 gives
                ' "[DeliveryEventID] = @DeliveryEventID".
                If TypeOf spParam.Value Is String Then
                    aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Mixed tests are still joined with AND, so a LIKE on one column narrows the results
            ' together with an equality on another.
            If aWhere.Count > 0 Then strSql += " WHERE " & Join(aWhere.ToArray, " AND ")

            Using cnDb As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                cnDb.Open()
                Using cmDb As New SqlClient.SqlCommand(strSql, cnDb)
                    cmDb.CommandTimeout = 15
                    cmDb.Parameters.AddRange(aspParams)
                    Using daDb As New SqlClient.SqlDataAdapter(cmDb)
                        GetDataSetLike = New clsRalbetoDsDeliveryEventItems
                        daDb.Fill(GetDataSetLike, "DeliveryEventItems")
                    End Using
                End Using
                cnDb.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataSet: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Adds a validated sort to LIKE filtering, in the same order as the filtered GetDataSetSort:
    ''' first the WHERE conditions, then the ORDER BY check, then the ORDER BY text.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsDeliveryEventItems
        Try

            Dim aWhere As New List(Of String)
            Dim strSql As String = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aWhere.Count > 0 Then strSql += " WHERE " & Join(aWhere.ToArray, " AND ")
            ' A sort expression that fails the pattern stops the method here, even when the filter
            ' conditions above were valid.
            If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            strSql += " ORDER BY " & strOrderBy

            Using cnDb As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                cnDb.Open()
                Using cmDb As New SqlClient.SqlCommand(strSql, cnDb)
                    cmDb.CommandTimeout = 15
                    cmDb.Parameters.AddRange(aspParams)
                    Using daDb As New SqlClient.SqlDataAdapter(cmDb)
                        GetDataSetLikeSort = New clsRalbetoDsDeliveryEventItems
                        daDb.Fill(GetDataSetLikeSort, "DeliveryEventItems")
                    End Using
                End Using
                cnDb.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataSet: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Dataset counterpart of GetDataTable. It runs the same single-ID query but delivers the rows
    ''' inside a new typed DataSet under the "DeliveryEventItems" table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal intDeliveryEventItemID As Integer) As clsRalbetoDsDeliveryEventItems
        Try
            Dim strSql As String = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] " & _
                "FROM [DeliveryEventItems] WHERE [DeliveryEventItemID] = @DeliveryEventItemID"

            Using cnDb As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                cnDb.Open()
                Using cmDb As New SqlClient.SqlCommand(strSql, cnDb)
                    cmDb.CommandTimeout = 15
                    cmDb.Parameters.AddWithValue("@DeliveryEventItemID", intDeliveryEventItemID)
                    Using daDb As New SqlClient.SqlDataAdapter(cmDb)
                        GetDataSet = New clsRalbetoDsDeliveryEventItems
                        daDb.Fill(GetDataSet, "DeliveryEventItems")
                    End Using
                End Using
                cnDb.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataSet: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs the single-ID dataset query with caller ordering. The sort is validated before the SQL
    ''' string is built.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intDeliveryEventItemID As Integer) As clsRalbetoDsDeliveryEventItems
        Try
            If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            Dim strSql As String = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] " & _
            "FROM [DeliveryEventItems] WHERE [DeliveryEventItemID] = @DeliveryEventItemID ORDER BY " & strOrderBy

            Using cnDb As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                cnDb.Open()
                Using cmDb As New SqlClient.SqlCommand(strSql, cnDb)
                    cmDb.CommandTimeout = 15
                    cmDb.Parameters.AddWithValue("@DeliveryEventItemID", intDeliveryEventItemID)
                    Using daDb As New SqlClient.SqlDataAdapter(cmDb)
                        GetDataSetSort = New clsRalbetoDsDeliveryEventItems
                        daDb.Fill(GetDataSetSort, "DeliveryEventItems")
                    End Using
                End Using
                cnDb.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataSet: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region " Custom Single Record Retrieval Functions "

    ''' <summary>
    ''' Runs the same ID query as the Integer overload of GetDataSet and likewise returns a whole
    ''' DataSet, not a row. Callers read the record from its "DeliveryEventItems" table and get an
    ''' empty table when the ID does not exist.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal intDeliveryEventItemID As Integer) As clsRalbetoDsDeliveryEventItems
        Try
            Dim strSql As String = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] " & _
                "FROM [DeliveryEventItems] WHERE [DeliveryEventItemID] = @DeliveryEventItemID"

            Using cnDb As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                cnDb.Open()
                Using cmDb As New SqlClient.SqlCommand(strSql, cnDb)
                    cmDb.CommandTimeout = 15
                    cmDb.Parameters.AddWithValue("@DeliveryEventItemID", intDeliveryEventItemID)
                    Using daDb As New SqlClient.SqlDataAdapter(cmDb)
                        GetRecord = New clsRalbetoDsDeliveryEventItems
                        daDb.Fill(GetRecord, "DeliveryEventItems")
                    End Using
                End Using
                cnDb.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetRecord: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Parameter-filtered lookup that returns a DataSet. Every row satisfying all the equality
    ''' tests is included, so several rows can come back when the filter is not unique.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsDeliveryEventItems
        Try

            Dim aWhere As New List(Of String)
            Dim strSql As String = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If aWhere.Count > 0 Then strSql += " WHERE " & Join(aWhere.ToArray, " AND ")

            Using cnDb As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                cnDb.Open()
                Using cmDb As New SqlClient.SqlCommand(strSql, cnDb)
                    cmDb.CommandTimeout = 15
                    cmDb.Parameters.AddRange(aspParams)
                    Using daDb As New SqlClient.SqlDataAdapter(cmDb)
                        GetRecord = New clsRalbetoDsDeliveryEventItems
                        daDb.Fill(GetRecord, "DeliveryEventItems")
                    End Using
                End Using
                cnDb.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetRecord: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Record lookup with the same LIKE rule as GetDataSetLike: string values use LIKE and all
    ''' other values use equality.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsDeliveryEventItems
        Try

            Dim aWhere As New List(Of String)
            Dim strSql As String = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' A string value with wildcards can match many rows, and all of them end up in the
                ' returned dataset.
                If TypeOf spParam.Value Is String Then
                    aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aWhere.Count > 0 Then strSql += " WHERE " & Join(aWhere.ToArray, " AND ")

            Using cnDb As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                cnDb.Open()
                Using cmDb As New SqlClient.SqlCommand(strSql, cnDb)
                    cmDb.CommandTimeout = 15
                    cmDb.Parameters.AddRange(aspParams)
                    Using daDb As New SqlClient.SqlDataAdapter(cmDb)
                        GetRecordLike = New clsRalbetoDsDeliveryEventItems
                        daDb.Fill(GetRecordLike, "DeliveryEventItems")
                    End Using
                End Using
                cnDb.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetRecord: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region " Custom DataRow Retrieval Functions "

    ''' <summary>
    ''' Returns the first row of an unfiltered, unordered read, or Nothing when the table is empty.
    ''' It runs on the caller's connection and neither opens nor closes it itself.
    ''' SqlDataAdapter.Fill opens a closed connection only for the duration of the fill and leaves
    ''' an already-open one open.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDrDeliveryEventItems

        ' Set in advance so that leaving the Try without finding a row returns Nothing.
        GetDataRow = Nothing
        Try
            Dim strSql As String = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"

            Using cmDb As New SqlClient.SqlCommand(strSql, scConnection)
                cmDb.CommandTimeout = 15
                Using daDb As New SqlClient.SqlDataAdapter(cmDb)
                    ' A local typed table is filled and only its first row is returned. Without an
                    ' ORDER BY, the server decides which row comes first.
                    Using dt As New clsRalbetoDtDeliveryEventItems()
                        daDb.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            ' Returning from inside the Using blocks still runs their Dispose
                            ' calls before control leaves the method.
                            Return CType(dt.Rows(0), clsRalbetoDrDeliveryEventItems)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataRow: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the first row that passes an AND-joined set of equality tests built from the
    ''' parameter names, on the caller's connection, or Nothing when no row matches. With an empty
    ''' ParamArray it behaves like the unfiltered overload above.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrDeliveryEventItems

        GetDataRow = Nothing
        Try

            Dim aWhere As New List(Of String)
            Dim strSql As String = "SELECT [DeliveryEventItemID], [DeliveryEventID], [ItemIdentifier] FROM [DeliveryEventItems]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' The WHERE clause is built exactly as in the parameter overload of GetDataSet, so the
            ' same '@' rule and column-name derivation apply.
            If aWhere.Count > 0 Then strSql += " WHERE " & Join(aWhere.ToArray, " AND ")

            Using cmDb As New SqlClient.SqlCommand(strSql, scConnection)
                cmDb.CommandTimeout = 15
                ' The caller's parameters supply the placeholder values. The command only borrows
                ' the connection, and the caller keeps responsibility for it.
                cmDb.Parameters.AddRange(aspParams)
                Using daDb As New SqlClient.SqlDataAdapter(cmDb)
                    Using dt As New clsRalbetoDtDeliveryEventItems()
                        daDb.Fill(dt)
                        ' Only the first row is used, and any further matching rows are discarded.
                        If dt.Rows.Count > 0 Then
                            Return CType(dt.Rows(0), clsRalbetoDrDeliveryEventItems)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbDeliveryEventItems.GetDataRow: Error retrieving data from table ""DeliveryEventItems"": " & ex.Message, ex)
        End Try
    End Function

#End Region

End Class
