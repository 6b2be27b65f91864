' Reads rows of the OrdersLocation table into typed data sets, data tables or single rows, either
' on a bare connection or inside a caller's SqlTransaction. Every method selects the same three
' columns, then may add a WHERE clause and may add an ORDER BY built from OrderByTerm. The WHERE
' clause either matches the primary key or is built from the names of caller-supplied
' SqlParameters joined with AND, and the Like variants use LIKE for string values. A
' SqlDataAdapter then fills a freshly created result object. The caller owns the connection; Fill
' opens and closes it only when it arrives closed. Any failure other than a thread abort is
' rethrown as an ApplicationException that keeps the original as its inner exception.
Partial Friend NotInheritable Class clsRalbetoDbOrdersLocation

#Region " Public Methods "

    ' retrieve the record for this primary key value into a sorted data set
    Friend Shared Function GetDataSetSort _
    ( _
        ByVal strOrderBy As String, _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal intOrdersLocationID As Integer _
    ) As clsRalbetoDsOrdersLocation
        ' Everything, including a server error caused by the ORDER BY text, is caught below; only
        ' a ThreadAbortException leaves the method unwrapped.
        Try
            ' The ID is bound as a parameter, but the OrderByTerm result is concatenated into the
            ' statement text, so the ORDER BY part depends entirely on what that function returns.
            Dim strSQL As String = "SELECT " & _
                    "[OrdersLocationID], " & _
                    "[OrdersLocationDescription], " & _
                    "[OrdersLocationActive] " & _
                "FROM [OrdersLocation] " & _
                "WHERE [OrdersLocationID] = @OrdersLocationID " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            ' No transaction is attached, so this overload suits connections without a pending
            ' local transaction; SqlClient rejects a command on a connection whose open
            ' transaction is not assigned to it.
            Using cmdDatabase As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                ' CommandTimeout counts seconds; a query still running after 15 raises a
                ' SqlException, which the general catch wraps.
                cmdDatabase.CommandTimeout = 15
                ' AddWithValue infers the SQL type from the Integer argument, so the key is sent
                ' as an int parameter.
                cmdDatabase.Parameters.AddWithValue("@OrdersLocationID", intOrdersLocationID)

                ' Fill opens the connection itself if it is closed and closes it again afterwards;
                ' an already open connection is left open.
                Using adpDatabase As New System.Data.SqlClient.SqlDataAdapter(cmdDatabase)
                    ' A new typed data set is created on every call, so no two callers share
                    ' result rows.
                    GetDataSetSort = New clsRalbetoDsOrdersLocation
                    ' Rows land in the data set table named OrdersLocation; if the typed set has
                    ' no table of that name, Fill creates a new untyped one beside its own.
                    adpDatabase.Fill(GetDataSetSort, "OrdersLocation")
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            ' Rethrown unchanged so callers see the abort itself rather than an
            ' ApplicationException around it.
            Throw
        Catch excError As Exception
            ' The original exception is kept as InnerException and its message is copied into the
            ' new one, so the SQL error text is visible without unwrapping.
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.GetDataSet: Error retrieving data from table ""OrdersLocation"": " & excError.Message, excError)
        End Try
    End Function

    ' get the record for this primary key value
    Friend Shared Function GetRecord _
    ( ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal intOrdersLocationID As Integer _
    ) As clsRalbetoDsOrdersLocation

        Try
            ' This is the same statement as in GetDataSetSort without ORDER BY, so if several rows
            ' matched, their order would be whatever the server returns.
            Dim strSQL As String = "SELECT " & _
                    "[OrdersLocationID], " & _
                    "[OrdersLocationDescription], " & _
                    "[OrdersLocationActive] " & _
                "FROM [OrdersLocation] " & _
                "WHERE [OrdersLocationID] = @OrdersLocationID"

            ' There is no transaction argument, so this overload cannot read inside a pending
            ' transaction on the same connection.
            Using cmdDatabase As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                cmdDatabase.CommandTimeout = 15
                cmdDatabase.Parameters.AddWithValue("@OrdersLocationID", intOrdersLocationID)

                Using adpDatabase As New System.Data.SqlClient.SqlDataAdapter(cmdDatabase)
                    ' When no row matches, the caller gets an empty data set and not Nothing.
                    GetRecord = New clsRalbetoDsOrdersLocation
                    adpDatabase.Fill(GetRecord, "OrdersLocation")
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            ' Failures are wrapped in the same way as in the other readers, with the inner
            ' exception preserved.
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.GetRecord: Error retrieving data from table ""OrdersLocation"": " & excError.Message, excError)
        End Try

    End Function

    ' get all records in table matching parameter criteria into a data set
    Friend Shared Function GetRecord _
    ( _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, ParamArray ByVal aspParams() As System. _
        Data.SqlClient.SqlParameter _
    ) As clsRalbetoDsOrdersLocation

        Try
            Dim strSQL As String
            ' Collects one condition text per parameter, in the order the parameters were passed.
            Dim lstParams As New System.Collections.Generic.List(Of String)
            Dim prmParamIn As System.Data.SqlClient.SqlParameter

            strSQL = "SELECT " & _
                    "[OrdersLocationID], " & _
                    "[OrdersLocationDescription], " & _
                    "[OrdersLocationActive] " & _
                "FROM [OrdersLocation]"

            ' build dynamic where clause
            For Each prmParamIn In aspParams
                ' The name check sits inside the Try, so its ApplicationException is caught below
                ' and wrapped again. For example, a parameter named OrdersLocationID reaches the
                ' caller as the GetRecord error text followed by the missing '@' message.
                If Not prmParamIn.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParamIn.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name, so '@OrdersLocationActive' yields
                ' '[OrdersLocationActive] = @OrdersLocationActive'. Each parameter name must
                ' therefore match a column name, and that name text goes into the statement as
                ' written, while only the value is bound.
                lstParams.Add("[" & prmParamIn.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParamIn.ParameterName)
            Next prmParamIn

            ' With an empty parameter array no WHERE clause is added, and every row of the table
            ' is returned.
            If lstParams.Count > 0 Then
                ' For '@OrdersLocationActive' and '@OrdersLocationDescription' this appends '
                ' WHERE [OrdersLocationActive] = @OrdersLocationActive AND
                ' [OrdersLocationDescription] = @OrdersLocationDescription'; conditions are only
                ' ever combined with AND.
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            Using cmdDatabase As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                ' The caller's SqlParameter objects themselves are added to this command below, so
                ' the same objects supply both the WHERE text and the bound values.
                cmdDatabase.CommandTimeout = 15

                ' add parameters
                cmdDatabase.Parameters.AddRange(aspParams)

                ' get the data
                Using adpDatabase As New System.Data.SqlClient.SqlDataAdapter(cmdDatabase)
                    ' A fresh typed data set is returned even when no row matches, so callers test
                    ' its row count rather than Nothing.
                    GetRecord = New clsRalbetoDsOrdersLocation
                    adpDatabase.Fill(GetRecord, "OrdersLocation")
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.GetRecord: Error retrieving data from table ""OrdersLocation"": " & excError.Message, excError)
        End Try

    End Function

    ' get all records in table matching parameter criteria into a data set
    Friend Shared Function GetRecordLike _
    ( _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, ParamArray ByVal aspParams() As System. _
        Data.SqlClient.SqlParameter _
    ) As clsRalbetoDsOrdersLocation

        Try
            ' This builds the same statement as the parameter overload of GetRecord, except that
            ' string values are matched with LIKE.
            Dim strSQL As String
            Dim lstParams As New System.Collections.Generic.List(Of String)
            Dim prmParamIn As System.Data.SqlClient.SqlParameter

            strSQL = "SELECT " & _
                    "[OrdersLocationID], " & _
                    "[OrdersLocationDescription], " & _
                    "[OrdersLocationActive] " & _
                "FROM [OrdersLocation]"

            ' build dynamic where clause
            For Each prmParamIn In aspParams
                ' Names without a leading '@' are rejected before any SQL is built, and the
                ' rejection reaches the caller wrapped by the general catch.
                If Not prmParamIn.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParamIn.ParameterName)
                End If
                ' use LIKE if the parameter is a string
                If TypeOf prmParamIn.Value Is String Then
                    ' Only a value whose runtime type is String takes LIKE, and any wildcards must
                    ' be inside the value. '@OrdersLocationDescription' = 'Bay%' matches every
                    ' description starting with Bay; a value without % or _ behaves much like
                    ' equality.
                    lstParams.Add("[" & prmParamIn.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prmParamIn.ParameterName)
                Else
                    ' Every other value, such as an Integer, a Boolean or Nothing, is compared
                    ' with '=', because TypeOf Nothing Is String is False.
                    lstParams.Add("[" & prmParamIn.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParamIn.ParameterName)
                End If
            Next prmParamIn

            ' With no parameters the statement reads the whole table.
            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            ' No transaction is attached, so this cannot run on a connection that has a pending
            ' local transaction.
            Using cmdDatabase As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                cmdDatabase.CommandTimeout = 15

                ' add parameters
                cmdDatabase.Parameters.AddRange(aspParams)

                ' get the data
                Using adpDatabase As New System.Data.SqlClient.SqlDataAdapter(cmdDatabase)
                    ' If nothing matches, the result is an empty data set rather than Nothing.
                    GetRecordLike = New clsRalbetoDsOrdersLocation
                    adpDatabase.Fill(GetRecordLike, "OrdersLocation")
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.GetRecord: Error retrieving data from table ""OrdersLocation"": " & excError.Message, excError)
        End Try

    End Function

    ' get the first row in table
    Friend Shared Function GetDataRow _
    ( _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal stTransaction As System.Data.SqlClient.SqlTransaction _
    ) As clsRalbetoDrOrdersLocation

        ' Starting from Nothing means an empty result returns Nothing instead of a row, so callers
        ' must test for it.
        GetDataRow = Nothing

        Try
            ' There is no WHERE or ORDER BY: the whole table is read only to take its first row,
            ' and which row comes first is left to the server.
            Dim strSQL As String = "SELECT " & _
                    "[OrdersLocationID], " & _
                    "[OrdersLocationDescription], " & _
                    "[OrdersLocationActive] " & _
                "FROM [OrdersLocation]"

            ' Passing stTransaction lets the read run on a connection with an open transaction and
            ' see that transaction's own uncommitted changes; Nothing is accepted when no
            ' transaction is pending.
            Using cmdDatabase As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdDatabase.CommandTimeout = 15

                Using adpDatabase As New System.Data.SqlClient.SqlDataAdapter(cmdDatabase)
                    ' Fill without a table name loads straight into this typed table, whose rows
                    ' are the source of the returned row.
                    Using dttDatatable As New clsRalbetoDtOrdersLocation
                        adpDatabase.Fill(dttDatatable)

                        ' Rows(0) is taken only when Fill produced at least one row; otherwise the
                        ' Nothing assigned earlier is returned.
                        If dttDatatable.Rows.Count > 0 Then
                            GetDataRow = dttDatatable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.GetDataRow: Error retrieving data from table ""OrdersLocation"": " & excError.Message, excError)
        End Try
    End Function

    ' get all records in table matching parameter criteria for row
    Friend Shared Function GetDataRow _
    ( _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
        ParamArray ByVal aspParams() As System.Data.SqlClient.SqlParameter _
    ) As clsRalbetoDrOrdersLocation

        ' Nothing is returned when no row satisfies the conditions.
        GetDataRow = Nothing

        Try
            Dim strSQL As String
            Dim lstParams As New System.Collections.Generic.List(Of String)
            Dim prmParamIn As System.Data.SqlClient.SqlParameter

            strSQL = "SELECT " & _
                    "[OrdersLocationID], " & _
                    "[OrdersLocationDescription], " & _
                    "[OrdersLocationActive] " & _
                "FROM [OrdersLocation]"

            ' build dynamic where clause
            For Each prmParamIn In aspParams
                ' A missing '@' is reported through the wrapped ApplicationException of the
                ' general catch.
                If Not prmParamIn.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParamIn.ParameterName)
                End If
                ' '@OrdersLocationID' becomes '[OrdersLocationID] = @OrdersLocationID', so each
                ' name must also be a column name.
                lstParams.Add("[" & prmParamIn.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParamIn.ParameterName)
            Next prmParamIn

            ' With no parameters this reduces to the first-row overload above, reading every row.
            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            ' add parameters
            Using cmdDatabase As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdDatabase.CommandTimeout = 15
                ' The same SqlParameter objects the caller passed are attached here, so their
                ' values are what the WHERE conditions compare against.
                cmdDatabase.Parameters.AddRange(aspParams)

                ' get the data
                Using adpDatabase As New System.Data.SqlClient.SqlDataAdapter(cmdDatabase)
                    Using dttDatatable As New clsRalbetoDtOrdersLocation
                        adpDatabase.Fill(dttDatatable)

                        If dttDatatable.Rows.Count > 0 Then
                            ' When several rows match, only the first is returned, and without an
                            ' ORDER BY the server decides which row that is.
                            GetDataRow = dttDatatable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.GetDataRow: Error retrieving data from table ""OrdersLocation"": " & excError.Message, excError)
        End Try
    End Function

    ' get all records in table matching parameter criteria for row
    Friend Shared Function GetDataRowLike _
    ( _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
        ParamArray ByVal aspParams() As System.Data.SqlClient.SqlParameter _
    ) As clsRalbetoDrOrdersLocation

        ' Nothing stays the result when no row matches the pattern or values.
        GetDataRowLike = Nothing

        Try
            Dim strSQL As String
            Dim lstParams As New System.Collections.Generic.List(Of String)
            Dim prmParamIn As System.Data.SqlClient.SqlParameter

            strSQL = "SELECT " & _
                    "[OrdersLocationID], " & _
                    "[OrdersLocationDescription], " & _
                    "[OrdersLocationActive] " & _
                "FROM [OrdersLocation]"

            ' build dynamic where clause
            For Each prmParamIn In aspParams
                ' The same leading '@' rule applies here as in the equality variant.
                If Not prmParamIn.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParamIn.ParameterName)
                End If
                ' use LIKE if the parameter is a string
                If TypeOf prmParamIn.Value Is String Then
                    ' A string value such as '%Dock%' for '@OrdersLocationDescription' gives
                    ' '[OrdersLocationDescription] LIKE @OrdersLocationDescription' and matches
                    ' any description containing Dock.
                    lstParams.Add("[" & prmParamIn.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prmParamIn.ParameterName)
                Else
                    ' Non-string values, including Nothing, fall back to equality.
                    lstParams.Add("[" & prmParamIn.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParamIn.ParameterName)
                End If
            Next prmParamIn

            ' Conditions are joined only with AND, so every parameter must match for a row to
            ' qualify.
            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            ' add parameters
            Using cmdDatabase As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdDatabase.CommandTimeout = 15
                ' The parameters are attached after the statement text is fixed; their names must
                ' be the same ones already written into the WHERE clause.
                cmdDatabase.Parameters.AddRange(aspParams)

                ' get the data
                Using adpDatabase As New System.Data.SqlClient.SqlDataAdapter(cmdDatabase)
                    Using dttDatatable As New clsRalbetoDtOrdersLocation
                        adpDatabase.Fill(dttDatatable)

                        If dttDatatable.Rows.Count > 0 Then
                            ' Only the first matching row is kept, in whatever order the server
                            ' returns the rows.
                            GetDataRowLike = dttDatatable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.GetDataRow: Error retrieving data from table ""OrdersLocation"": " & excError.Message, excError)
        End Try
    End Function

    ' get the row for this primary key value
    Friend Shared Function GetDataRow _
    ( _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
        ByVal intOrdersLocationID As Integer _
    ) As clsRalbetoDrOrdersLocation

        ' If the key is not found, Nothing is returned.
        GetDataRow = Nothing

        Try
            ' The key is filtered through a bound parameter, unlike the name-built clauses of the
            ' parameter overloads.
            Dim strSQL As String = "SELECT " & _
                    "[OrdersLocationID], " & _
                    "[OrdersLocationDescription], " & _
                    "[OrdersLocationActive] " & _
                "FROM [OrdersLocation] " & _
                "WHERE [OrdersLocationID] = @OrdersLocationID"

            ' Including stTransaction lets this key lookup take part in the caller's transaction,
            ' for example reading a row inserted earlier in that transaction before commit.
            Using cmdDatabase As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdDatabase.CommandTimeout = 15
                ' The Integer argument makes AddWithValue send the key as an int parameter.
                cmdDatabase.Parameters.AddWithValue("@OrdersLocationID", intOrdersLocationID)

                Using adpDatabase As New System.Data.SqlClient.SqlDataAdapter(cmdDatabase)
                    Using dttDatatable As New clsRalbetoDtOrdersLocation
                        adpDatabase.Fill(dttDatatable)

                        If dttDatatable.Rows.Count > 0 Then
                            ' If the key matched more than one row, the first one returned by the
                            ' server would be used.
                            GetDataRow = dttDatatable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.GetDataRow: Error retrieving data from table ""OrdersLocation"": " & excError.Message, excError)
        End Try
    End Function

    ' get all records in table
    Friend Shared Function GetDataTable _
    ( _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal stTransaction As System.Data.SqlClient.SqlTransaction _
    ) As clsRalbetoDtOrdersLocation

        Try
            ' Reads every row; an empty table yields an empty typed DataTable, never Nothing.
            Dim strSQL As String = "SELECT " & _
                    "[OrdersLocationID], " & _
                    "[OrdersLocationDescription], " & _
                    "[OrdersLocationActive] " & _
                "FROM [OrdersLocation]"

            ' This runs within stTransaction when one is given, so the result reflects that
            ' transaction's pending changes.
            Using cmdDatabase As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdDatabase.CommandTimeout = 15

                Using adpDatabase As New System.Data.SqlClient.SqlDataAdapter(cmdDatabase)
                    GetDataTable = New clsRalbetoDtOrdersLocation
                    ' A new table is created per call and filled directly, with no table name
                    ' needed.
                    adpDatabase.Fill(GetDataTable)
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.GetDataTable: Error retrieving data from table ""OrdersLocation"": " & excError.Message, excError)
        End Try
    End Function

    ' get all records in table, sorted
    Friend Shared Function GetDataTableSort _
    ( _
        ByVal strOrderBy As String, _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal stTransaction As System.Data.SqlClient.SqlTransaction _
    ) As clsRalbetoDtOrdersLocation

        Try
            ' The sort text comes only from OrderByTerm and is concatenated after ORDER BY, so the
            ' SQL validity of the statement depends on its result.
            Dim strSQL As String = "SELECT " & _
                    "[OrdersLocationID], " & _
                    "[OrdersLocationDescription], " & _
                    "[OrdersLocationActive] " & _
                "FROM [OrdersLocation] " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            ' A server error from an invalid sort text surfaces through the wrapped
            ' ApplicationException below.
            Using cmdDatabase As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdDatabase.CommandTimeout = 15

                Using adpDatabase As New System.Data.SqlClient.SqlDataAdapter(cmdDatabase)
                    GetDataTableSort = New clsRalbetoDtOrdersLocation
                    adpDatabase.Fill(GetDataTableSort)
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.GetDataTable: Error retrieving data from table ""OrdersLocation"": " & excError.Message, excError)
        End Try
    End Function

    ' get all records in table matching parameter criteria into a data table
    Friend Shared Function GetDataTable _
    ( _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
        ParamArray ByVal aspParams() As System.Data.SqlClient.SqlParameter _
    ) As clsRalbetoDtOrdersLocation

        Try
            Dim strSQL As String
            Dim lstParams As New System.Collections.Generic.List(Of String)
            Dim prmParamIn As System.Data.SqlClient.SqlParameter

            strSQL = "SELECT " & _
                    "[OrdersLocationID], " & _
                    "[OrdersLocationDescription], " & _
                    "[OrdersLocationActive] " & _
                "FROM [OrdersLocation]"

            ' build dynamic where clause
            For Each prmParamIn In aspParams
                If Not prmParamIn.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParamIn.ParameterName)
                End If
                ' Each parameter turns into one '[column] = @column' condition built from its own
                ' name.
                lstParams.Add("[" & prmParamIn.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParamIn.ParameterName)
            Next prmParamIn

            If lstParams.Count > 0 Then
                ' No parameters means no WHERE, so the whole table is returned.
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            Using cmdDatabase As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdDatabase.CommandTimeout = 15

                ' add parameters
                cmdDatabase.Parameters.AddRange(aspParams)

                ' get the data
                Using adpDatabase As New System.Data.SqlClient.SqlDataAdapter(cmdDatabase)
                    GetDataTable = New clsRalbetoDtOrdersLocation
                    ' An empty but non-null table comes back when nothing matches.
                    adpDatabase.Fill(GetDataTable)
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.GetDataTable: Error retrieving data from table ""OrdersLocation"": " & excError.Message, excError)
        End Try

    End Function

    ' get all records in table matching parameter criteria into a data table
    Friend Shared Function GetDataTableSort _
    ( _
        ByVal strOrderBy As String, _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
        ParamArray ByVal aspParams() As System.Data.SqlClient.SqlParameter _
    ) As clsRalbetoDtOrdersLocation

        Try
            Dim strSQL As String
            Dim lstParams As New System.Collections.Generic.List(Of String)
            Dim prmParamIn As System.Data.SqlClient.SqlParameter

            strSQL = "SELECT " & _
                    "[OrdersLocationID], " & _
                    "[OrdersLocationDescription], " & _
                    "[OrdersLocationActive] " & _
                "FROM [OrdersLocation]"

            ' build dynamic where clause
            For Each prmParamIn In aspParams
                If Not prmParamIn.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParamIn.ParameterName)
                End If
                ' The conditions are equality-only in this overload, whatever the value types.
                lstParams.Add("[" & prmParamIn.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParamIn.ParameterName)
            Next prmParamIn

            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            ' ORDER BY is appended after any WHERE clause, as T-SQL requires, giving for example
            ' '... WHERE [OrdersLocationActive] = @OrdersLocationActive ORDER BY ' followed by the
            ' OrderByTerm text.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdDatabase As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdDatabase.CommandTimeout = 15

                ' add parameters
                cmdDatabase.Parameters.AddRange(aspParams)

                ' get the data
                Using adpDatabase As New System.Data.SqlClient.SqlDataAdapter(cmdDatabase)
                    GetDataTableSort = New clsRalbetoDtOrdersLocation
                    ' Rows arrive in the requested order and are stored in that order in the new
                    ' table.
                    adpDatabase.Fill(GetDataTableSort)
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.GetDataTable: Error retrieving data from table ""OrdersLocation"": " & excError.Message, excError)
        End Try

    End Function

    ' get all records in table matching parameter criteria into a data table
    Friend Shared Function GetDataTableLike _
    ( _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
        ParamArray ByVal aspParams() As System.Data.SqlClient.SqlParameter _
    ) As clsRalbetoDtOrdersLocation

        Try
            Dim strSQL As String
            Dim lstParams As New System.Collections.Generic.List(Of String)
            Dim prmParamIn As System.Data.SqlClient.SqlParameter

            strSQL = "SELECT " & _
                    "[OrdersLocationID], " & _
                    "[OrdersLocationDescription], " & _
                    "[OrdersLocationActive] " & _
                "FROM [OrdersLocation]"

            ' build dynamic where clause
            For Each prmParamIn In aspParams
                If Not prmParamIn.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParamIn.ParameterName)
                End If
                ' use LIKE if the parameter is a string
                If TypeOf prmParamIn.Value Is String Then
                    ' String values use LIKE with whatever wildcards the caller put into the
                    ' value; other values use '='.
                    lstParams.Add("[" & prmParamIn.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prmParamIn.ParameterName)
                Else
                    lstParams.Add("[" & prmParamIn.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParamIn.ParameterName)
                End If
            Next prmParamIn

            If lstParams.Count > 0 Then
                ' With no parameters every row is returned, just as in GetDataTable.
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            Using cmdDatabase As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdDatabase.CommandTimeout = 15

                ' add parameters
                cmdDatabase.Parameters.AddRange(aspParams)

                ' get the data
                Using adpDatabase As New System.Data.SqlClient.SqlDataAdapter(cmdDatabase)
                    GetDataTableLike = New clsRalbetoDtOrdersLocation
                    ' If no row satisfies all conditions, the table comes back empty.
                    adpDatabase.Fill(GetDataTableLike)
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.GetDataTable: Error retrieving data from table ""OrdersLocation"": " & excError.Message, excError)
        End Try

    End Function

    ' get all records in table matching parameter criteria into a data table
    Friend Shared Function GetDataTableLikeSort _
    ( _
        ByVal strOrderBy As String, _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
        ParamArray ByVal aspParams() As System.Data.SqlClient.SqlParameter _
    ) As clsRalbetoDtOrdersLocation

        Try
            Dim strSQL As String
            Dim lstParams As New System.Collections.Generic.List(Of String)
            Dim prmParamIn As System.Data.SqlClient.SqlParameter

            strSQL = "SELECT " & _
                    "[OrdersLocationID], " & _
                    "[OrdersLocationDescription], " & _
                    "[OrdersLocationActive] " & _
                "FROM [OrdersLocation]"

            ' build dynamic where clause
            For Each prmParamIn In aspParams
                If Not prmParamIn.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParamIn.ParameterName)
                End If
                ' use LIKE if the parameter is a string
                If TypeOf prmParamIn.Value Is String Then
                    ' '@OrdersLocationDescription' = 'A%' becomes '[OrdersLocationDescription]
                    ' LIKE @OrdersLocationDescription', while an Integer or Boolean value keeps
                    ' '='.
                    lstParams.Add("[" & prmParamIn.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & prmParamIn.ParameterName)
                Else
                    lstParams.Add("[" & prmParamIn.ParameterName.Trim(New Char() {"@"c}) & "] = " & prmParamIn.ParameterName)
                End If
            Next prmParamIn

            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            ' The sort is added only after the conditions, so a statement with no parameters
            ' becomes '... FROM [OrdersLocation] ORDER BY ' plus the OrderByTerm text.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdDatabase As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdDatabase.CommandTimeout = 15

                ' add parameters
                cmdDatabase.Parameters.AddRange(aspParams)

                ' get the data
                Using adpDatabase As New System.Data.SqlClient.SqlDataAdapter(cmdDatabase)
                    GetDataTableLikeSort = New clsRalbetoDtOrdersLocation
                    ' The filtered, sorted rows fill a fresh typed table owned by the caller.
                    adpDatabase.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.GetDataTable: Error retrieving data from table ""OrdersLocation"": " & excError.Message, excError)
        End Try

    End Function

    ' get the record for this primary key value into a data table
    Friend Shared Function GetDataTable _
    ( _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
        ByVal intOrdersLocationID As Integer _
    ) As clsRalbetoDtOrdersLocation

        Try
            ' This is the table-returning form of the key lookup; a missing key gives an empty
            ' table rather than Nothing.
            Dim strSQL As String = "SELECT " & _
                    "[OrdersLocationID], " & _
                    "[OrdersLocationDescription], " & _
                    "[OrdersLocationActive] " & _
                "FROM [OrdersLocation] " & _
                "WHERE [OrdersLocationID] = @OrdersLocationID"

            Using cmdDatabase As New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' The 15-second limit applies even though at most a key-filtered set of rows is
                ' read.
                cmdDatabase.CommandTimeout = 15
                cmdDatabase.Parameters.AddWithValue("@OrdersLocationID", intOrdersLocationID)

                Using adpDatabase As New System.Data.SqlClient.SqlDataAdapter(cmdDatabase)
                    GetDataTable = New clsRalbetoDtOrdersLocation
                    ' Fill loads the matching rows directly into the new typed table, which is
                    ' returned to the caller.
                    adpDatabase.Fill(GetDataTable)
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.GetDataTable: Error retrieving data from table ""OrdersLocation"": " & excError.Message, excError)
        End Try
    End Function

#End Region

End Class
