' Reads rows of the ProductionEvents table through ADO.NET and returns them either as a typed
' table (clsDtProductionEvents) or as a typed data set (clsDsProductionEvents). Every method
' selects the same five columns and then narrows the rows in one of three ways: by no filter, by
' the event ID, or by a WHERE clause built from the SqlParameters the caller passes. The Sort
' variants first pass their ORDER BY text through CheckOrderBy, because that text is pasted into
' the SQL rather than bound as a parameter. Each call opens its own connection from
' Connection.PcsConnectionString, runs with a 30-second timeout and fills a freshly created result
' object. The only shared state is the read-only regular expression, so calls do not depend on one
' another or on their order.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Partial Friend NotInheritable Class clsDbProductionEvents

    ''' <summary>
    ''' Matches one sort item: either a dotted name whose parts are each a bracketed name or a plain
    ''' identifier, or a bare column position made of digits, in each case optionally followed by
    ''' ASC or DESC. For example, "[fldProductionEventDate] DESC", "dbo.x.fldOperatorCode" and "2
    ''' asc" all match. Characters such as ';', quotes, parentheses or "--" outside brackets cannot
    ''' match, so they make the whole check fail.
    ''' </summary>
    Private Const OrderByItemPattern As String = _
        "(?:(?:\[[^\]]+\]|[A-Za-z_][A-Za-z0-9_]*)(?:\s*\.\s*(?:\[[^\]]+\]|[A-Za-z_][A-Za-z0-9_]*))*|\d+)(?:\s+(?:ASC|DESC))?"

    ''' <summary>
    ''' The pattern is anchored with ^ and $, so it must match the entire string: one or more items
    ''' separated by commas, with surrounding whitespace allowed. An empty or whitespace-only string
    ''' has no item and fails. IgnoreCase lets "desc" and "Asc" through, and CultureInvariant keeps
    ''' that case folding the same under any thread culture.
    ''' </summary>
    Private Shared ReadOnly rgxOrderBy As New Regex( _
        "^\s*" & OrderByItemPattern & "(?:\s*,\s*" & OrderByItemPattern & ")*\s*$", _
        RegexOptions.IgnoreCase Or RegexOptions.CultureInvariant)

    ''' <summary>
    ''' Guards every Sort method before its ORDER BY text is concatenated into the SQL. Nothing and
    ''' any string the expression rejects both raise ApplicationException. Because each caller runs
    ''' this inside its own Try, the caller wraps that exception again, so the "Invalid sort order"
    ''' text reaches the caller as the InnerException.
    ''' </summary>
    Private Shared Sub CheckOrderBy(ByVal strOrderBy As String)
        If strOrderBy Is Nothing OrElse Not rgxOrderBy.IsMatch(strOrderBy) Then
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        End If
    End Sub

    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtProductionEvents
        Try
            Dim aspWhere As New List(Of String)
            Dim strSQL As String = _
                "SELECT " & _
                    "[fldProductionEventID], " & _
                    "[fldProductionEventDate], " & _
                    "[fldOperatorCode], " & _
                    "[fldProductionEventNote], " & _
                    "[fldProductionEventAcknowledged] " & _
                "FROM [ProductionEvents]"
            For Each objParam As SqlParameter In aspParams
                ' The '@' prefix is required both for SQL Server to recognise the placeholder and
                ' for the column name to be derived by stripping it. A parameter name that is
                ' Nothing fails here with a NullReferenceException, which the Catch below wraps.
                If objParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                ' Trim removes '@' from both ends of the name, so "@@col" and "@col" both map to
                ' [col]. The name is put inside brackets exactly as given, so it must equal a
                ' column of ProductionEvents or the query fails when it runs.
                aspWhere.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
            Next
            ' Adds WHERE only when at least one condition exists; appending it with an empty
            ' condition list would produce invalid SQL.
            If aspWhere.Count > 0 Then
                strSQL += " WHERE " & Join(aspWhere.ToArray, " AND ")
            End If

            ' The connection lives only for this call. Using disposes it, and the command and
            ' adapter, even when Fill throws, so no connection is left open on the error path.
            Using sqlConn As New SqlConnection(Connection.PcsConnectionString)
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(strSQL, sqlConn)
                    ' Limits the query to 30 seconds; a longer run raises a timeout SqlException,
                    ' which the Catch below wraps.
                    sqlCmd.CommandTimeout = 30
                    ' Binds the same parameter objects whose names were used to build the WHERE
                    ' text, so each placeholder in the SQL has a matching value.
                    sqlCmd.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCmd)
                        ' A new typed table is created for each call, so the rows returned never
                        ' mix with the rows of an earlier call.
                        GetDataTable = New clsDtProductionEvents
                        sqlDataAdapter.Fill(GetDataTable)
                    End Using
                End Using
                ' Closes the connection explicitly on the success path; the Using block's disposal
                ' would also close it.
                sqlConn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Re-thrown as is, so a thread abort keeps its type instead of being turned into the
            ' ApplicationException below. Placing this Catch first stops the general Exception
            ' clause from taking it.
            Throw
        Catch ex As Exception
            ' Any other failure, including the '@' and sort-order checks, is reported as
            ' ApplicationException naming the table, with the original exception kept as
            ' InnerException for diagnosis.
            Throw New ApplicationException("clsDbProductionEvents.GetDataTable: Error retrieving data from table """ & "ProductionEvents" & """: " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same filter as the ParamArray GetDataTable and then sorts. strOrderBy comes first
    ''' because a ParamArray must be the last parameter. Column positions follow the SELECT list: 1
    ''' is fldProductionEventID, 2 fldProductionEventDate, 3 fldOperatorCode, 4
    ''' fldProductionEventNote and 5 fldProductionEventAcknowledged. So "2 DESC" returns the newest
    ''' dates first.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductionEvents
        Try
            ' Validation happens before any SQL is built or any connection is opened, so a
            ' rejected sort string costs no database round trip.
            CheckOrderBy(strOrderBy)
            Dim aspWhere As New List(Of String)
            Dim strSQL As String = _
                "SELECT " & _
                    "[fldProductionEventID], " & _
                    "[fldProductionEventDate], " & _
                    "[fldOperatorCode], " & _
                    "[fldProductionEventNote], " & _
                    "[fldProductionEventAcknowledged] " & _
                "FROM [ProductionEvents]"
            For Each objParam As SqlParameter In aspParams
                If objParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                aspWhere.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
            Next
            If aspWhere.Count > 0 Then
                ' ORDER BY must follow WHERE in SQL, so it is appended after the joined
                ' conditions. For example, one parameter "@fldOperatorCode" with strOrderBy
                ' "[fldProductionEventDate]" gives "... WHERE [fldOperatorCode] = @fldOperatorCode
                ' ORDER BY [fldProductionEventDate]".
                strSQL += " WHERE " & Join(aspWhere.ToArray, " AND ") & " ORDER BY " & strOrderBy
            Else
                ' With no filter parameters, the sort is applied to the whole table.
                strSQL += " ORDER BY " & strOrderBy
            End If
            Using sqlConn As New SqlConnection(Connection.PcsConnectionString)
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(strSQL, sqlConn)
                    sqlCmd.CommandTimeout = 30
                    sqlCmd.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCmd)
                        GetDataTableSort = New clsDtProductionEvents
                        sqlDataAdapter.Fill(GetDataTableSort)
                    End Using
                End Using
                sqlConn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductionEvents.GetDataTable: Error retrieving data from table """ & "ProductionEvents" & """: " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtProductionEvents
        Try
            Dim aspWhere As New List(Of String)
            Dim strSQL As String = _
                "SELECT " & _
                    "[fldProductionEventID], " & _
                    "[fldProductionEventDate], " & _
                    "[fldOperatorCode], " & _
                    "[fldProductionEventNote], " & _
                    "[fldProductionEventAcknowledged] " & _
                "FROM [ProductionEvents]"
            For Each objParam As SqlParameter In aspParams
                If objParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                ' The test looks at the runtime type of Value. Int64, DateTime, Boolean, DBNull
                ' and other non-string values fall through to "=", so a date or ID filter is never
                ' turned into a pattern match.
                If TypeOf objParam.Value Is String Then
                    aspWhere.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & objParam.ParameterName)
                Else
                    ' Non-string values keep exact equality, as in GetDataTable.
                    aspWhere.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
                End If
            Next
            If aspWhere.Count > 0 Then
                strSQL += " WHERE " & Join(aspWhere.ToArray, " AND ")
            End If

            Using sqlConn As New SqlConnection(Connection.PcsConnectionString)
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(strSQL, sqlConn)
                    sqlCmd.CommandTimeout = 30
                    sqlCmd.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCmd)
                        GetDataTableLike = New clsDtProductionEvents
                        sqlDataAdapter.Fill(GetDataTableLike)
                    End Using
                End Using
                sqlConn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductionEvents.GetDataTable: Error retrieving data from table """ & "ProductionEvents" & """: " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE/equality filtering of GetDataTableLike with the validated ORDER BY of
    ''' GetDataTableSort. Conditions are joined with AND before the sort is appended.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductionEvents
        Try
            CheckOrderBy(strOrderBy)
            Dim aspWhere As New List(Of String)
            Dim strSQL As String = _
                "SELECT " & _
                    "[fldProductionEventID], " & _
                    "[fldProductionEventDate], " & _
                    "[fldOperatorCode], " & _
                    "[fldProductionEventNote], " & _
                    "[fldProductionEventAcknowledged] " & _
                "FROM [ProductionEvents]"
            For Each objParam As SqlParameter In aspParams
                If objParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                ' Only String values get LIKE; every other value type is compared with "=",
                ' exactly as in GetDataTableLike.
                If TypeOf objParam.Value Is String Then
                    aspWhere.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & objParam.ParameterName)
                Else
                    aspWhere.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
                End If
            Next
            If aspWhere.Count > 0 Then
                strSQL += " WHERE " & Join(aspWhere.ToArray, " AND ") & " ORDER BY " & strOrderBy
            Else
                strSQL += " ORDER BY " & strOrderBy
            End If
            Using sqlConn As New SqlConnection(Connection.PcsConnectionString)
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(strSQL, sqlConn)
                    sqlCmd.CommandTimeout = 30
                    sqlCmd.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCmd)
                        GetDataTableLikeSort = New clsDtProductionEvents
                        sqlDataAdapter.Fill(GetDataTableLikeSort)
                    End Using
                End Using
                sqlConn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductionEvents.GetDataTable: Error retrieving data from table """ & "ProductionEvents" & """: " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Selects by event ID. A call with a single Int64 argument resolves to this overload rather
    ''' than the ParamArray one. The returned table is empty when no row has that ID.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal lngfldProductionEventID As Int64) As clsDtProductionEvents
        Try
            Dim strSQL As String = _
                    "SELECT " & _
                        "[fldProductionEventID], " & _
                        "[fldProductionEventDate], " & _
                        "[fldOperatorCode], " & _
                        "[fldProductionEventNote], " & _
                        "[fldProductionEventAcknowledged] " & _
                    "FROM [ProductionEvents] " & _
                    "WHERE [fldProductionEventID] = @fldProductionEventID"
            Using sqlConn As New SqlConnection(Connection.PcsConnectionString)
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(strSQL, sqlConn)
                    sqlCmd.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Int64 argument, giving a bigint
                    ' parameter that matches the fixed placeholder name in the WHERE text.
                    sqlCmd.Parameters.AddWithValue("@fldProductionEventID", lngfldProductionEventID)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCmd)
                        GetDataTable = New clsDtProductionEvents
                        sqlDataAdapter.Fill(GetDataTable)
                    End Using
                End Using
                sqlConn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductionEvents.GetDataTable: Error retrieving data from table """ & "ProductionEvents" & """: " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Filters by event ID like the Int64 GetDataTable, then applies the validated sort. The SQL is
    ''' fixed apart from strOrderBy, so the order of WHERE before ORDER BY is already built into the
    ''' string.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngfldProductionEventID As Int64) As clsDtProductionEvents
        Try
            CheckOrderBy(strOrderBy)
            Dim strSQL As String = _
                "SELECT " & _
                    "[fldProductionEventID], " & _
                    "[fldProductionEventDate], " & _
                    "[fldOperatorCode], " & _
                    "[fldProductionEventNote], " & _
                    "[fldProductionEventAcknowledged] " & _
                "FROM [ProductionEvents] " & _
                "WHERE [fldProductionEventID] = @fldProductionEventID " & _
                "ORDER BY " & strOrderBy
            Using sqlConn As New SqlConnection(Connection.PcsConnectionString)
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(strSQL, sqlConn)
                    sqlCmd.CommandTimeout = 30
                    ' The parameter name must match "@fldProductionEventID" in the SQL text above;
                    ' renaming one without the other leaves the placeholder unbound and the query
                    ' fails.
                    sqlCmd.Parameters.AddWithValue("@fldProductionEventID", lngfldProductionEventID)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCmd)
                        GetDataTableSort = New clsDtProductionEvents
                        sqlDataAdapter.Fill(GetDataTableSort)
                    End Using
                End Using
                sqlConn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductionEvents.GetDataTable: Error retrieving data from table """ & "ProductionEvents" & """: " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns every row of the table inside a new typed data set. Calling GetDataSet() with no
    ''' arguments resolves to this overload rather than the ParamArray one, and both produce the
    ''' same unfiltered SELECT.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsProductionEvents
        Try
            Dim strSQL As String = _
                "SELECT " & _
                    "[fldProductionEventID], " & _
                    "[fldProductionEventDate], " & _
                    "[fldOperatorCode], " & _
                    "[fldProductionEventNote], " & _
                    "[fldProductionEventAcknowledged] " & _
                "FROM [ProductionEvents]"
            Using sqlConn As New SqlConnection(Connection.PcsConnectionString)
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(strSQL, sqlConn)
                    sqlCmd.CommandTimeout = 30
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCmd)
                        GetDataSet = New clsDsProductionEvents
                        ' The second argument names the DataTable that receives the rows. Filling
                        ' into "ProductionEvents" puts them in that table of the typed data set
                        ' rather than in a default-named "Table".
                        sqlDataAdapter.Fill(GetDataSet, "ProductionEvents")
                    End Using
                End Using
                sqlConn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductionEvents.GetDataSet: Error retrieving data from table """ & "ProductionEvents" & """: " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the whole table sorted by the validated strOrderBy. For example, "3, 2 DESC" sorts
    ''' by fldOperatorCode and, within each code, by newest date first.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsProductionEvents
        Try
            CheckOrderBy(strOrderBy)
            Dim strSQL As String = _
                "SELECT " & _
                    "[fldProductionEventID], " & _
                    "[fldProductionEventDate], " & _
                    "[fldOperatorCode], " & _
                    "[fldProductionEventNote], " & _
                    "[fldProductionEventAcknowledged] " & _
                "FROM [ProductionEvents] ORDER BY " & strOrderBy
            Using sqlConn As New SqlConnection(Connection.PcsConnectionString)
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(strSQL, sqlConn)
                    sqlCmd.CommandTimeout = 30
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCmd)
                        GetDataSetSort = New clsDsProductionEvents
                        ' The rows land in the "ProductionEvents" table in the order the server
                        ' returns them, so the ORDER BY sequence is kept in the DataTable.
                        sqlDataAdapter.Fill(GetDataSetSort, "ProductionEvents")
                    End Using
                End Using
                sqlConn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductionEvents.GetDataSet: Error retrieving data from table """ & "ProductionEvents" & """: " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsProductionEvents
        Try
            Dim aspWhere As New List(Of String)
            Dim strSQL As String = _
                "SELECT " & _
                    "[fldProductionEventID], " & _
                    "[fldProductionEventDate], " & _
                    "[fldOperatorCode], " & _
                    "[fldProductionEventNote], " & _
                    "[fldProductionEventAcknowledged] " & _
                "FROM [ProductionEvents]"
            For Each objParam As SqlParameter In aspParams
                ' Any name without a leading '@' stops the build before a connection is opened;
                ' the Catch below wraps the error.
                If objParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                aspWhere.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
            Next
            If aspWhere.Count > 0 Then
                strSQL += " WHERE " & Join(aspWhere.ToArray, " AND ")
            End If

            Using sqlConn As New SqlConnection(Connection.PcsConnectionString)
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(strSQL, sqlConn)
                    sqlCmd.CommandTimeout = 30
                    sqlCmd.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCmd)
                        GetDataSet = New clsDsProductionEvents
                        sqlDataAdapter.Fill(GetDataSet, "ProductionEvents")
                    End Using
                End Using
                sqlConn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductionEvents.GetDataSet: Error retrieving data from table """ & "ProductionEvents" & """: " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Data-set form of the ParamArray GetDataTableSort. It applies equality filters and then the
    ''' validated sort, with strOrderBy placed ahead of the ParamArray, as a ParamArray parameter
    ''' requires.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductionEvents
        Try
            CheckOrderBy(strOrderBy)
            Dim aspWhere As New List(Of String)
            Dim strSQL As String = _
                "SELECT " & _
                    "[fldProductionEventID], " & _
                    "[fldProductionEventDate], " & _
                    "[fldOperatorCode], " & _
                    "[fldProductionEventNote], " & _
                    "[fldProductionEventAcknowledged] " & _
                "FROM [ProductionEvents]"
            For Each objParam As SqlParameter In aspParams
                If objParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                aspWhere.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
            Next
            If aspWhere.Count > 0 Then
                ' ORDER BY is appended after the WHERE clause when there are filters, and directly
                ' after FROM otherwise (next branch).
                strSQL += " WHERE " & Join(aspWhere.ToArray, " AND ") & " ORDER BY " & strOrderBy
            Else
                strSQL += " ORDER BY " & strOrderBy
            End If
            Using sqlConn As New SqlConnection(Connection.PcsConnectionString)
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(strSQL, sqlConn)
                    sqlCmd.CommandTimeout = 30
                    sqlCmd.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCmd)
                        GetDataSetSort = New clsDsProductionEvents
                        sqlDataAdapter.Fill(GetDataSetSort, "ProductionEvents")
                    End Using
                End Using
                sqlConn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductionEvents.GetDataSet: Error retrieving data from table """ & "ProductionEvents" & """: " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Data-set form of GetDataTableLike. String values become LIKE patterns whose wildcards the
    ''' caller writes, and all other values are compared with "=", with every condition joined by
    ''' AND.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsProductionEvents
        Try
            Dim aspWhere As New List(Of String)
            Dim strSQL As String = _
                "SELECT " & _
                    "[fldProductionEventID], " & _
                    "[fldProductionEventDate], " & _
                    "[fldOperatorCode], " & _
                    "[fldProductionEventNote], " & _
                    "[fldProductionEventAcknowledged] " & _
                "FROM [ProductionEvents]"
            For Each objParam As SqlParameter In aspParams
                If objParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                ' The choice between LIKE and "=" depends only on whether Value is a String; the
                ' parameter's declared SqlDbType plays no part.
                If TypeOf objParam.Value Is String Then
                    aspWhere.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & objParam.ParameterName)
                Else
                    aspWhere.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
                End If
            Next
            If aspWhere.Count > 0 Then
                strSQL += " WHERE " & Join(aspWhere.ToArray, " AND ")
            End If

            Using sqlConn As New SqlConnection(Connection.PcsConnectionString)
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(strSQL, sqlConn)
                    sqlCmd.CommandTimeout = 30
                    sqlCmd.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCmd)
                        GetDataSetLike = New clsDsProductionEvents
                        sqlDataAdapter.Fill(GetDataSetLike, "ProductionEvents")
                    End Using
                End Using
                sqlConn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductionEvents.GetDataSet: Error retrieving data from table """ & "ProductionEvents" & """: " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Data-set form of GetDataTableLikeSort. It combines LIKE/equality filtering with a sort
    ''' string that CheckOrderBy has already validated.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductionEvents
        Try
            CheckOrderBy(strOrderBy)
            Dim aspWhere As New List(Of String)
            Dim strSQL As String = _
                "SELECT " & _
                    "[fldProductionEventID], " & _
                    "[fldProductionEventDate], " & _
                    "[fldOperatorCode], " & _
                    "[fldProductionEventNote], " & _
                    "[fldProductionEventAcknowledged] " & _
                "FROM [ProductionEvents]"
            For Each objParam As SqlParameter In aspParams
                If objParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                If TypeOf objParam.Value Is String Then
                    aspWhere.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & objParam.ParameterName)
                Else
                    aspWhere.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
                End If
            Next
            If aspWhere.Count > 0 Then
                ' With filters, the SQL reads "... WHERE a LIKE @a AND b = @b ORDER BY
                ' <strOrderBy>". Without filters, the next branch sorts the full table.
                strSQL += " WHERE " & Join(aspWhere.ToArray, " AND ") & " ORDER BY " & strOrderBy
            Else
                strSQL += " ORDER BY " & strOrderBy
            End If
            Using sqlConn As New SqlConnection(Connection.PcsConnectionString)
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(strSQL, sqlConn)
                    sqlCmd.CommandTimeout = 30
                    sqlCmd.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCmd)
                        GetDataSetLikeSort = New clsDsProductionEvents
                        sqlDataAdapter.Fill(GetDataSetLikeSort, "ProductionEvents")
                    End Using
                End Using
                sqlConn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductionEvents.GetDataSet: Error retrieving data from table """ & "ProductionEvents" & """: " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Data-set form of the Int64 GetDataTable. The "ProductionEvents" table of the result holds
    ''' the row with that ID, or no rows if none has it.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal lngfldProductionEventID As Int64) As clsDsProductionEvents
        Try
            Dim strSQL As String = _
                    "SELECT " & _
                        "[fldProductionEventID], " & _
                        "[fldProductionEventDate], " & _
                        "[fldOperatorCode], " & _
                        "[fldProductionEventNote], " & _
                        "[fldProductionEventAcknowledged] " & _
                    "FROM [ProductionEvents] " & _
                    "WHERE [fldProductionEventID] = @fldProductionEventID"
            Using sqlConn As New SqlConnection(Connection.PcsConnectionString)
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(strSQL, sqlConn)
                    sqlCmd.CommandTimeout = 30
                    ' The bigint parameter inferred from Int64 binds to the fixed
                    ' @fldProductionEventID placeholder.
                    sqlCmd.Parameters.AddWithValue("@fldProductionEventID", lngfldProductionEventID)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCmd)
                        GetDataSet = New clsDsProductionEvents
                        sqlDataAdapter.Fill(GetDataSet, "ProductionEvents")
                    End Using
                End Using
                sqlConn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductionEvents.GetDataSet: Error retrieving data from table """ & "ProductionEvents" & """: " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Data-set form of the Int64 GetDataTableSort. It filters by event ID and then sorts by the
    ''' validated strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngfldProductionEventID As Int64) As clsDsProductionEvents
        Try
            CheckOrderBy(strOrderBy)
            Dim strSQL As String = _
                "SELECT " & _
                    "[fldProductionEventID], " & _
                    "[fldProductionEventDate], " & _
                    "[fldOperatorCode], " & _
                    "[fldProductionEventNote], " & _
                    "[fldProductionEventAcknowledged] " & _
                "FROM [ProductionEvents] " & _
                "WHERE [fldProductionEventID] = @fldProductionEventID " & _
                "ORDER BY " & strOrderBy
            Using sqlConn As New SqlConnection(Connection.PcsConnectionString)
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(strSQL, sqlConn)
                    sqlCmd.CommandTimeout = 30
                    ' As in the other ID lookups, this name must match the placeholder in the SQL
                    ' text.
                    sqlCmd.Parameters.AddWithValue("@fldProductionEventID", lngfldProductionEventID)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCmd)
                        GetDataSetSort = New clsDsProductionEvents
                        sqlDataAdapter.Fill(GetDataSetSort, "ProductionEvents")
                    End Using
                End Using
                sqlConn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductionEvents.GetDataSet: Error retrieving data from table """ & "ProductionEvents" & """: " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Runs the same query as GetDataSet(Int64) and fills the same kind of typed data set. Only the
    ''' label in its error message differs, so a failure here can be told apart from one in
    ''' GetDataSet.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal lngfldProductionEventID As Int64) As clsDsProductionEvents
        Try
            Dim strSQL As String = _
                    "SELECT " & _
                        "[fldProductionEventID], " & _
                        "[fldProductionEventDate], " & _
                        "[fldOperatorCode], " & _
                        "[fldProductionEventNote], " & _
                        "[fldProductionEventAcknowledged] " & _
                    "FROM [ProductionEvents] " & _
                    "WHERE [fldProductionEventID] = @fldProductionEventID"
            Using sqlConn As New SqlConnection(Connection.PcsConnectionString)
                sqlConn.Open()
                Using sqlCmd As New SqlCommand(strSQL, sqlConn)
                    sqlCmd.CommandTimeout = 30
                    sqlCmd.Parameters.AddWithValue("@fldProductionEventID", lngfldProductionEventID)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCmd)
                        GetRecord = New clsDsProductionEvents
                        ' An ID with no matching row gives a data set whose "ProductionEvents"
                        ' table is empty rather than Nothing, so callers should check the row
                        ' count instead of testing the result for Nothing.
                        sqlDataAdapter.Fill(GetRecord, "ProductionEvents")
                    End Using
                End Using
                sqlConn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductionEvents.GetRecord: Error retrieving data from table """ & "ProductionEvents" & """: " & ex.Message, ex)
        End Try
    End Function

End Class
