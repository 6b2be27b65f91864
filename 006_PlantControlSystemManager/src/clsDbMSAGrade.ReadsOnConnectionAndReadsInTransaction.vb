' Reads rows of the MSAGrade table into typed ADO.NET containers: a clsDsMSAGrade data set, a
' clsDtMSAGrade table, or one clsDrMSAGrade row. Each method builds a single SELECT over the same
' three columns. It can filter by a record ID or by caller-supplied SqlParameters whose names also
' serve as column names, and it can sort through OrderByTerm. A SqlDataAdapter then fills the
' result. The three GetRecord/GetRecordLike methods run on the connection alone, while every other
' method also enlists its command in a caller-owned transaction. Every method wraps failures in an
' ApplicationException naming the MSAGrade table, but lets ThreadAbortException pass through
' unchanged.
Partial Friend NotInheritable Class clsDbMSAGrade

#Region "Methods"

#Region "Get Record"

    ''' <summary cref="clsDbMSAGrade.GetRecord(SqlClient.SqlConnection, Int64)">
    ''' Returns a single record (as a .NET DataSet strong type) for the row with the specified unique
    ''' record ID.  If the record is not found, no rows are returned.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
                                               ByVal lngfldMSAGradeID As Long) As clsDsMSAGrade

        ' The Try covers building the SQL, running the query and filling the result. A failure at
        ' any of these steps, including a missing or broken connection, reaches the caller only as
        ' the wrapped ApplicationException below.
        Try

            ' The SQL text is fixed and the ID reaches the server only as the @fldMSAGradeID
            ' parameter value. For example, an ID of 42 runs the same text with the parameter set
            ' to 42.
            Const strSql As String = "SELECT [fldMSAGradeID], " & _
                                            "[fldMSAGradeDescription], " & _
                                            "[fldMSAGradeActive] " & _
                                     "FROM [MSAGrade] " & _
                                     "WHERE [fldMSAGradeID] = @fldMSAGradeID"

            ' No transaction is given to this command. If the connection has a pending local
            ' transaction, SqlClient refuses to run it, so callers holding a transaction should
            ' use the GetDataRow, GetDataTable or GetDataSet overloads instead.
            Using scCommand As New SqlClient.SqlCommand( _
                cmdText:=strSql, _
                connection:=scConnection)
                ' The timeout is in seconds. A query running past 30 seconds raises a
                ' SqlException, which the Catch below turns into an ApplicationException.
                scCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long argument, so the ID is sent as a
                ' bigint.
                scCommand.Parameters.AddWithValue("@fldMSAGradeID", lngfldMSAGradeID)
                ' SqlDataAdapter.Fill opens the connection if it is closed and closes it again
                ' afterwards. An already open connection is left open, so the caller keeps
                ' ownership of the connection's state.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(selectCommand:=scCommand)
                    ' The function name acts as the result variable and is set before Fill. If
                    ' Fill throws, the caller gets the exception rather than a half-filled data
                    ' set.
                    GetRecord = New clsDsMSAGrade
                    ' srcTable names the table inside the data set that receives the rows. It must
                    ' match the typed set's MSAGrade table for the typed rows to be filled. When
                    ' the ID is not found, that table is simply left with zero rows.
                    sdaAdapter.Fill(dataSet:=GetRecord, srcTable:="MSAGrade")
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' ThreadAbortException is rethrown as it stands, so an aborting thread is not
            ' disguised as an ordinary data error by the wrapper below.
            Throw
        Catch excError As Exception
            ' Any other error is wrapped with the table name and the inner message, and the
            ' original exception is kept as InnerException for the full stack and any SqlException
            ' details.
            Throw New ApplicationException("clsDbMSAGrade.GetRecord: Error retrieving data from table ""MSAGrade"": " & excError.Message, excError)
        End Try

    End Function

    ''' <summary cref="clsDbMSAGrade.GetRecord(SqlClient.SqlConnection, SqlClient.SqlParameter())">
    ''' Returns a collection of records (as a .NET DataSet strong type) for the rows matching the given 
    ''' parameter values.  If no records are found, no rows are returned (default .NET DataSet behaviour).
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
                                               ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsMSAGrade

        Try

            ' Each entry becomes one "column = @name" condition, and the entries are later joined
            ' with AND.
            Dim lstCriteria As New Generic.List(Of String)
            Dim strSql As String = "SELECT [fldMSAGradeID], " & _
                                          "[fldMSAGradeDescription], " & _
                                          "[fldMSAGradeActive] " & _
                                   "FROM [MSAGrade]"

            ' The column name is taken from the parameter name itself. For example, a parameter
            ' named "@fldMSAGradeActive" filters on the [fldMSAGradeActive] column, so parameter
            ' names must match real column names of MSAGrade or the server rejects the query.
            For Each spCol As SqlClient.SqlParameter In aspParams
                ' A name without the leading "@" stops the method before any SQL is sent. This
                ' ApplicationException is then wrapped again by the Catch below.
                If Not spCol.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                    "Parameter name missing leading '@'. " & _
                    "Parameter: " & spCol.ParameterName)
                ' Trim("@"c) removes "@" from both ends of the name. "@fldMSAGradeID" yields the
                ' condition "[fldMSAGradeID] = @fldMSAGradeID".
                lstCriteria.Add( _
                    "[" & spCol.ParameterName.Trim("@"c) & "] " & _
                    "= " & spCol.ParameterName)
            Next
            ' With no parameters, the list stays empty, no WHERE clause is added, and every row of
            ' the table is returned. With two parameters, say ID and Active, the text ends in
            ' "WHERE [fldMSAGradeID] = @fldMSAGradeID AND [fldMSAGradeActive] =
            ' @fldMSAGradeActive".
            If lstCriteria.Count > 0 Then strSql &= " " & _
                "WHERE " & Join(lstCriteria.ToArray, " AND ")

            Using scCommand As New SqlClient.SqlCommand( _
                cmdText:=strSql, _
                connection:=scConnection)
                scCommand.CommandTimeout = 30
                ' The caller's SqlParameter objects are added to this command, so their values,
                ' types and sizes are sent exactly as the caller set them.
                scCommand.Parameters.AddRange(values:=aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(selectCommand:=scCommand)
                    GetRecord = New clsDsMSAGrade
                    ' If nothing matches, the MSAGrade table in the returned set has zero rows. No
                    ' exception is raised.
                    sdaAdapter.Fill(dataSet:=GetRecord, srcTable:="MSAGrade")
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbMSAGrade.GetRecord: Error retrieving data from table ""MSAGrade"": " & excError.Message, excError)
        End Try

    End Function

    ''' <summary cref="clsDbMSAGrade.GetRecordLike(SqlClient.SqlConnection, SqlClient.SqlParameter())">
    ''' Returns a collection of records (as a .NET DataSet strong type) for the rows matching the given 
    ''' parameter values.  If no records are found, no rows are returned (default .NET DataSet behaviour).
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, _
                                                   ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsMSAGrade

        Try

            Dim lstCriteria As New Generic.List(Of String)
            Dim strSql As String = "SELECT [fldMSAGradeID], " & _
                                          "[fldMSAGradeDescription], " & _
                                          "[fldMSAGradeActive] " & _
                                   "FROM [MSAGrade]"

            ' Unlike GetRecord, each parameter is checked for its value type so that text values
            ' can be matched by pattern.
            For Each spCol As SqlClient.SqlParameter In aspParams
                If Not spCol.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                    "Parameter name missing leading '@'. " & _
                    "Parameter: " & spCol.ParameterName)
                ' Only a String value yields LIKE. The value is used as the pattern exactly as
                ' given, so the caller must include wildcards such as "%" (e.g. "Grade%"); without
                ' them, LIKE behaves like an equality test.
                If TypeOf spCol.Value Is String Then
                    lstCriteria.Add( _
                        "[" & spCol.ParameterName.Trim("@"c) & "] " & _
                        "LIKE " & spCol.ParameterName)
                Else
                    ' Non-string values, including Nothing and DBNull, use "=". Under the default
                    ' ANSI_NULLS setting, "= NULL" matches no rows.
                    lstCriteria.Add( _
                        "[" & spCol.ParameterName.Trim("@"c) & "] " & _
                        "= " & spCol.ParameterName)
                End If
            Next
            ' Mixed criteria combine with AND. For example, a String "@fldMSAGradeDescription" of
            ' "A%" plus a Boolean "@fldMSAGradeActive" yields "WHERE [fldMSAGradeDescription] LIKE
            ' @fldMSAGradeDescription AND [fldMSAGradeActive] = @fldMSAGradeActive".
            If lstCriteria.Count > 0 Then strSql &= " " & _
                "WHERE " & Join(lstCriteria.ToArray, " AND ")

            Using scCommand As New SqlClient.SqlCommand( _
                cmdText:=strSql, _
                connection:=scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(values:=aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(selectCommand:=scCommand)
                    GetRecordLike = New clsDsMSAGrade
                    sdaAdapter.Fill(dataSet:=GetRecordLike, srcTable:="MSAGrade")
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbMSAGrade.GetRecord: Error retrieving data from table ""MSAGrade"": " & excError.Message, excError)
        End Try

    End Function

#End Region
#Region "Get Single Data Row"

    ''' <summary cref="clsDbMSAGrade.GetDataRow(SqlClient.SqlConnection, SqlClient.SqlTransaction)">
    ''' Returns the first data row (as a .NET strong type) in the table.
    ''' If the table is empty, Nothing is returned instead with no exception.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
                                                ByVal stTransaction As SqlClient.SqlTransaction) As clsDrMSAGrade

        Try

            ' Without a WHERE or ORDER BY, which row the server returns first is not fixed, so
            ' "first row" means whichever row arrives first.
            Const strSql As String = "SELECT [fldMSAGradeID], " & _
                                            "[fldMSAGradeDescription], " & _
                                            "[fldMSAGradeActive] " & _
                                     "FROM [MSAGrade]"

            ' Passing the transaction lets this read run inside the caller's open transaction and
            ' see its uncommitted changes. The connection must be the one that owns that
            ' transaction.
            Using scCommand As New SqlClient.SqlCommand( _
                cmdText:=strSql, _
                connection:=scConnection, _
                transaction:=stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(selectCommand:=scCommand)
                    ' The table is filled here only to pick out one row. Every row of MSAGrade is
                    ' still fetched before the first is taken.
                    Using TableMSAGrade As New clsDtMSAGrade
                        sdaAdapter.Fill(dataTable:=TableMSAGrade)
                        ' An empty result gives Nothing rather than an exception, so callers must
                        ' test for Nothing before using the row.
                        If TableMSAGrade.Rows.Count > 0 Then
                            ' Rows(0) is cast to the typed row class generated for clsDtMSAGrade.
                            ' Any further rows that were fetched are dropped.
                            GetDataRow = CType(TableMSAGrade.Rows(0), clsDrMSAGrade)
                        Else
                            GetDataRow = Nothing
                        End If
                    End Using
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbMSAGrade.GetDataRow: Error retrieving data from table ""MSAGrade"": " & excError.Message, excError)
        End Try

    End Function

    ''' <summary cref="clsDbMSAGrade.GetDataRow(SqlClient.SqlConnection, SqlClient.SqlTransaction, SqlClient.SqlParameter())">
    ''' Returns a data row (as a .NET strong type) for the row with the specified primary key parameter 
    ''' values.  If no record is found, Nothing is returned instead with no exception.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
                                                ByVal stTransaction As SqlClient.SqlTransaction, _
                                                ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrMSAGrade

        Try

            ' Builds the same "column = @name" criteria as GetRecord, joined with AND.
            Dim lstCriteria As New Generic.List(Of String)
            Dim strSql As String = "SELECT [fldMSAGradeID], " & _
                                          "[fldMSAGradeDescription], " & _
                                          "[fldMSAGradeActive] " & _
                                   "FROM [MSAGrade]"

            ' As elsewhere, each parameter name without its "@" must be a column of MSAGrade.
            For Each spCol As SqlClient.SqlParameter In aspParams
                If Not spCol.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                    "Parameter name missing leading '@'. " & _
                    "Parameter: " & spCol.ParameterName)
                lstCriteria.Add( _
                    "[" & spCol.ParameterName.Trim("@"c) & "] " & _
                    "= " & spCol.ParameterName)
            Next
            ' With no parameters there is no WHERE clause, and the method then returns an
            ' arbitrary first row of the whole table, as the overload without parameters does.
            If lstCriteria.Count > 0 Then strSql &= " " & _
                "WHERE " & Join(lstCriteria.ToArray, " AND ")

            Using scCommand As New SqlClient.SqlCommand( _
                cmdText:=strSql, _
                connection:=scConnection, _
                transaction:=stTransaction)
                scCommand.CommandTimeout = 30
                ' The parameters passed in are the ones added to the command, so their names must
                ' match the placeholders written into the criteria.
                scCommand.Parameters.AddRange(values:=aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(selectCommand:=scCommand)
                    Using TableMSAGrade As New clsDtMSAGrade
                        sdaAdapter.Fill(dataTable:=TableMSAGrade)
                        ' When the criteria match several rows, only the first one returned is
                        ' kept. Passing the full key gives at most one row.
                        If TableMSAGrade.Rows.Count > 0 Then
                            GetDataRow = CType(TableMSAGrade.Rows(0), clsDrMSAGrade)
                        Else
                            GetDataRow = Nothing
                        End If
                    End Using
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbMSAGrade.GetDataRow: Error retrieving data from table ""MSAGrade"": " & excError.Message, excError)
        End Try

    End Function

    ''' <summary cref="clsDbMSAGrade.GetDataRowLike(SqlClient.SqlConnection, SqlClient.SqlTransaction, SqlClient.SqlParameter())">
    ''' Returns a data row (as a .NET strong type) for the row with the specified primary key parameter 
    ''' values.  If no record is found, Nothing is returned instead with no exception.
    ''' </summary>
    Friend Overloads Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, _
                                                    ByVal stTransaction As SqlClient.SqlTransaction, _
                                                    ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrMSAGrade

        Try

            Dim lstCriteria As New Generic.List(Of String)
            Dim strSql As String = "SELECT [fldMSAGradeID], " & _
                                          "[fldMSAGradeDescription], " & _
                                          "[fldMSAGradeActive] " & _
                                   "FROM [MSAGrade]"

            ' The criteria rules are the same as in GetRecordLike: String values use LIKE and all
            ' other values use "=".
            For Each spCol As SqlClient.SqlParameter In aspParams
                If Not spCol.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                    "Parameter name missing leading '@'. " & _
                    "Parameter: " & spCol.ParameterName)
                ' For example, "@fldMSAGradeDescription" set to "B%" finds descriptions starting
                ' with "B", and only the first match is returned.
                If TypeOf spCol.Value Is String Then
                    lstCriteria.Add( _
                        "[" & spCol.ParameterName.Trim("@"c) & "] " & _
                        "LIKE " & spCol.ParameterName)
                Else
                    lstCriteria.Add( _
                        "[" & spCol.ParameterName.Trim("@"c) & "] " & _
                        "= " & spCol.ParameterName)
                End If
            Next
            ' Conditions are joined with AND. An empty parameter list leaves the table unfiltered.
            If lstCriteria.Count > 0 Then strSql &= " " & _
                "WHERE " & Join(lstCriteria.ToArray, " AND ")

            Using scCommand As New SqlClient.SqlCommand( _
                cmdText:=strSql, _
                connection:=scConnection, _
                transaction:=stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(values:=aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(selectCommand:=scCommand)
                    Using TableMSAGrade As New clsDtMSAGrade
                        sdaAdapter.Fill(dataTable:=TableMSAGrade)
                        If TableMSAGrade.Rows.Count > 0 Then
                            ' Of several pattern matches, only the first returned by the server is
                            ' kept, and their order is not fixed.
                            GetDataRowLike = CType(TableMSAGrade.Rows(0), clsDrMSAGrade)
                        Else
                            GetDataRowLike = Nothing
                        End If
                    End Using
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbMSAGrade.GetDataRow: Error retrieving data from table ""MSAGrade"": " & excError.Message, excError)
        End Try

    End Function

    ''' <summary cref="clsDbMSAGrade.GetDataRow(SqlClient.SqlConnection, SqlClient.SqlTransaction, Int64)">
    ''' Returns a data row (as a .NET strong type) for the row with the specified unique
    ''' record ID.  If the record is not found, Nothing is returned instead with no exception.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
                                                ByVal stTransaction As SqlClient.SqlTransaction, _
                                                ByVal lngfldMSAGradeID As Long) As clsDrMSAGrade

        Try

            ' The ID is the only filter, so at most the one row with that ID is expected.
            Const strSql As String = "SELECT [fldMSAGradeID], " & _
                                            "[fldMSAGradeDescription], " & _
                                            "[fldMSAGradeActive] " & _
                                     "FROM [MSAGrade] " & _
                                     "WHERE [fldMSAGradeID] = @fldMSAGradeID"

            Using scCommand As New SqlClient.SqlCommand( _
                cmdText:=strSql, _
                connection:=scConnection, _
                transaction:=stTransaction)
                scCommand.CommandTimeout = 30
                ' The Long ID is sent as a bigint parameter value, never spliced into the SQL
                ' text.
                scCommand.Parameters.AddWithValue("@fldMSAGradeID", lngfldMSAGradeID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(selectCommand:=scCommand)
                    Using TableMSAGrade As New clsDtMSAGrade
                        sdaAdapter.Fill(dataTable:=TableMSAGrade)
                        ' No match gives Nothing with no exception. A match gives that single
                        ' typed row.
                        If TableMSAGrade.Rows.Count > 0 Then
                            GetDataRow = CType(TableMSAGrade.Rows(0), clsDrMSAGrade)
                        Else
                            GetDataRow = Nothing
                        End If
                    End Using
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbMSAGrade.GetDataRow: Error retrieving data from table ""MSAGrade"": " & excError.Message, excError)
        End Try

    End Function

#End Region
#Region "Get Single Data Table"

    ''' <summary cref="clsDbMSAGrade.GetDataTable(SqlClient.SqlConnection, SqlClient.SqlTransaction)">
    ''' Returns all records/rows (as a .NET strong type) in the table, with no set order.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
                                                  ByVal stTransaction As SqlClient.SqlTransaction) As clsDtMSAGrade

        Try

            ' Without ORDER BY, the row order in the returned table is whatever the server
            ' produces.
            Const strSql As String = "SELECT [fldMSAGradeID], " & _
                                            "[fldMSAGradeDescription], " & _
                                            "[fldMSAGradeActive] " & _
                                     "FROM [MSAGrade]"

            Using scCommand As New SqlClient.SqlCommand( _
                cmdText:=strSql, _
                connection:=scConnection, _
                transaction:=stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(selectCommand:=scCommand)
                    ' The new table is the return value. If nothing is found, an empty typed table
                    ' is returned rather than Nothing.
                    GetDataTable = New clsDtMSAGrade
                    sdaAdapter.Fill(dataTable:=GetDataTable)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbMSAGrade.GetDataTable: Error retrieving data from table ""MSAGrade"": " & excError.Message, excError)
        End Try

    End Function

    ''' <summary cref="clsDbMSAGrade.GetDataTableSort(String, SqlClient.SqlConnection, SqlClient.SqlTransaction)">
    ''' Returns all records/rows (as a .NET strong type) in the table, with the given order by clause.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                                      ByVal scConnection As SqlClient.SqlConnection, _
                                                      ByVal stTransaction As SqlClient.SqlTransaction) As clsDtMSAGrade

        Try

            ' strOrderBy is inserted as SQL text exactly as given, so it must be a valid ORDER BY
            ' list such as "[fldMSAGradeDescription] DESC".
            Dim strSql As String = "SELECT [fldMSAGradeID], " & _
                                          "[fldMSAGradeDescription], " & _
                                          "[fldMSAGradeActive] " & _
                                   "FROM [MSAGrade] " & _
                                   "ORDER BY " & OrderByTerm(strOrderBy)

            ' The command runs inside the caller's transaction on the caller's connection.
            Using scCommand As New SqlClient.SqlCommand( _
                cmdText:=strSql, _
                connection:=scConnection, _
                transaction:=stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(selectCommand:=scCommand)
                    GetDataTableSort = New clsDtMSAGrade
                    ' Rows are added to the table in the order the sort clause produced.
                    sdaAdapter.Fill(dataTable:=GetDataTableSort)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbMSAGrade.GetDataTable: Error retrieving data from table ""MSAGrade"": " & excError.Message, excError)
        End Try

    End Function

    ''' <summary cref="clsDbMSAGrade.GetDataTable(SqlClient.SqlConnection, SqlClient.SqlTransaction, SqlClient.SqlParameter())">
    ''' Returns a collection of records/rows (as a .NET strong type) for the rows matching the given 
    ''' parameter values, with no set order (though will generally follow the primary key).
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
                                                  ByVal stTransaction As SqlClient.SqlTransaction, _
                                                  ParamArray aspParams() As SqlClient.SqlParameter) As clsDtMSAGrade

        Try

            Dim lstCriteria As New Generic.List(Of String)
            ' Same equality criteria as the other parameter overloads. Nothing is sorted here; see
            ' GetDataTableSort for ordering.
            Dim strSql As String = "SELECT [fldMSAGradeID], " & _
                                          "[fldMSAGradeDescription], " & _
                                          "[fldMSAGradeActive] " & _
                                   "FROM [MSAGrade]"

            ' A bad parameter name throws before the query runs, so no partial table is returned.
            For Each spCol As SqlClient.SqlParameter In aspParams
                If Not spCol.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                    "Parameter name missing leading '@'. " & _
                    "Parameter: " & spCol.ParameterName)
                lstCriteria.Add( _
                    "[" & spCol.ParameterName.Trim("@"c) & "] " & _
                    "= " & spCol.ParameterName)
            Next
            ' No parameters means no WHERE clause, which makes this behave like the overload
            ' without parameters.
            If lstCriteria.Count > 0 Then strSql &= " " & _
                "WHERE " & Join(lstCriteria.ToArray, " AND ")

            Using scCommand As New SqlClient.SqlCommand( _
                cmdText:=strSql, _
                connection:=scConnection, _
                transaction:=stTransaction)
                scCommand.CommandTimeout = 30
                ' The placeholder in each condition is the parameter's own name, so each
                ' condition's value comes from the parameter that produced it.
                scCommand.Parameters.AddRange(values:=aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(selectCommand:=scCommand)
                    GetDataTable = New clsDtMSAGrade
                    sdaAdapter.Fill(dataTable:=GetDataTable)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbMSAGrade.GetDataTable: Error retrieving data from table ""MSAGrade"": " & excError.Message, excError)
        End Try

    End Function

    ''' <summary cref="clsDbMSAGrade.GetDataTableSort(String, SqlClient.SqlConnection, SqlClient.SqlTransaction, SqlClient.SqlParameter())">
    ''' Returns a collection of records/rows (as a .NET strong type) for the rows matching the given 
    ''' parameter values, ordered by the given order by clause.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                                      ByVal scConnection As SqlClient.SqlConnection, _
                                                      ByVal stTransaction As SqlClient.SqlTransaction, _
                                                      ParamArray aspParams() As SqlClient.SqlParameter) As clsDtMSAGrade

        Try

            Dim lstCriteria As New Generic.List(Of String)
            Dim strSql As String = "SELECT [fldMSAGradeID], " & _
                                          "[fldMSAGradeDescription], " & _
                                          "[fldMSAGradeActive] " & _
                                   "FROM [MSAGrade]"

            ' Equality criteria are built exactly as in GetDataTable with parameters, and the sort
            ' is added after them.
            For Each spCol As SqlClient.SqlParameter In aspParams
                If Not spCol.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                    "Parameter name missing leading '@'. " & _
                    "Parameter: " & spCol.ParameterName)
                lstCriteria.Add( _
                    "[" & spCol.ParameterName.Trim("@"c) & "] " & _
                    "= " & spCol.ParameterName)
            Next
            If lstCriteria.Count > 0 Then strSql &= " " & _
                "WHERE " & Join(lstCriteria.ToArray, " AND ")

            ' ORDER BY must follow the WHERE clause, so it is appended only after the criteria.
            ' For example, one ID parameter gives "... WHERE [fldMSAGradeID] = @fldMSAGradeID
            ' ORDER BY " followed by OrderByTerm's result.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand( _
                cmdText:=strSql, _
                connection:=scConnection, _
                transaction:=stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(values:=aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(selectCommand:=scCommand)
                    ' An empty match still returns an empty typed table.
                    GetDataTableSort = New clsDtMSAGrade
                    sdaAdapter.Fill(dataTable:=GetDataTableSort)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbMSAGrade.GetDataTable: Error retrieving data from table ""MSAGrade"": " & excError.Message, excError)
        End Try

    End Function

    ''' <summary cref="clsDbMSAGrade.GetDataTableLike(SqlClient.SqlConnection, SqlClient.SqlTransaction, SqlClient.SqlParameter())">
    ''' Returns a collection of records/rows (as a .NET strong type) for the rows matching the given 
    ''' parameter values, with no set order (though will generally follow the primary key).
    ''' </summary>
    Friend Overloads Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, _
                                                      ByVal stTransaction As SqlClient.SqlTransaction, _
                                                      ParamArray aspParams() As SqlClient.SqlParameter) As clsDtMSAGrade

        Try

            Dim lstCriteria As New Generic.List(Of String)
            Dim strSql As String = "SELECT [fldMSAGradeID], " & _
                                          "[fldMSAGradeDescription], " & _
                                          "[fldMSAGradeActive] " & _
                                   "FROM [MSAGrade]"

            ' The loop chooses LIKE or "=" for each parameter from the type of its value.
            For Each spCol As SqlClient.SqlParameter In aspParams
                If Not spCol.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                    "Parameter name missing leading '@'. " & _
                    "Parameter: " & spCol.ParameterName)
                ' Only String values become patterns, and wildcards must already be in the value.
                If TypeOf spCol.Value Is String Then
                    lstCriteria.Add( _
                        "[" & spCol.ParameterName.Trim("@"c) & "] " & _
                        "LIKE " & spCol.ParameterName)
                Else
                    lstCriteria.Add( _
                        "[" & spCol.ParameterName.Trim("@"c) & "] " & _
                        "= " & spCol.ParameterName)
                End If
            Next
            ' The pattern and equality conditions all combine with AND, so a row must satisfy
            ' every one of them.
            If lstCriteria.Count > 0 Then strSql &= " " & _
                "WHERE " & Join(lstCriteria.ToArray, " AND ")

            Using scCommand As New SqlClient.SqlCommand( _
                cmdText:=strSql, _
                connection:=scConnection, _
                transaction:=stTransaction)
                scCommand.CommandTimeout = 30
                ' The parameters carry the pattern text and the values that the LIKE and "="
                ' conditions refer to.
                scCommand.Parameters.AddRange(values:=aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(selectCommand:=scCommand)
                    GetDataTableLike = New clsDtMSAGrade
                    sdaAdapter.Fill(dataTable:=GetDataTableLike)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbMSAGrade.GetDataTable: Error retrieving data from table ""MSAGrade"": " & excError.Message, excError)
        End Try

    End Function

    ''' <summary cref="clsDbMSAGrade.GetDataTableLikeSort(String, SqlClient.SqlConnection, SqlClient.SqlTransaction, SqlClient.SqlParameter())">
    ''' Returns a collection of records/rows (as a .NET strong type) for the rows matching the given 
    ''' parameter values, ordered by the given order by clause.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                                          ByVal scConnection As SqlClient.SqlConnection, _
                                                          ByVal stTransaction As SqlClient.SqlTransaction, _
                                                          ParamArray aspParams() As SqlClient.SqlParameter) As clsDtMSAGrade

        Try

            Dim lstCriteria As New Generic.List(Of String)
            Dim strSql As String = "SELECT [fldMSAGradeID], " & _
                                          "[fldMSAGradeDescription], " & _
                                          "[fldMSAGradeActive] " & _
                                   "FROM [MSAGrade]"

            ' Criteria are built as in GetDataTableLike, then the sort is appended.
            For Each spCol As SqlClient.SqlParameter In aspParams
                If Not spCol.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                    "Parameter name missing leading '@'. " & _
                    "Parameter: " & spCol.ParameterName)
                If TypeOf spCol.Value Is String Then
                    lstCriteria.Add( _
                        "[" & spCol.ParameterName.Trim("@"c) & "] " & _
                        "LIKE " & spCol.ParameterName)
                Else
                    lstCriteria.Add( _
                        "[" & spCol.ParameterName.Trim("@"c) & "] " & _
                        "= " & spCol.ParameterName)
                End If
            Next
            ' The WHERE clause is added only when at least one criterion was built.
            If lstCriteria.Count > 0 Then strSql &= " " & _
                "WHERE " & Join(lstCriteria.ToArray, " AND ")

            ' The sort always goes after any WHERE clause, or directly after FROM when there are
            ' no criteria.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand( _
                cmdText:=strSql, _
                connection:=scConnection, _
                transaction:=stTransaction)
                scCommand.CommandTimeout = 30
                ' The parameters are added after the final SQL text is built, and their names must
                ' match the placeholders in the criteria.
                scCommand.Parameters.AddRange(values:=aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(selectCommand:=scCommand)
                    GetDataTableLikeSort = New clsDtMSAGrade
                    sdaAdapter.Fill(dataTable:=GetDataTableLikeSort)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbMSAGrade.GetDataTable: Error retrieving data from table ""MSAGrade"": " & excError.Message, excError)
        End Try

    End Function

    ''' <summary cref="clsDbMSAGrade.GetDataTable(SqlClient.SqlConnection, SqlClient.SqlTransaction, Int64)">
    ''' Returns a data table (as a .NET strong type) holding the row with the specified unique
    ''' record ID.  If the record is not found, the table is empty.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
                                                  ByVal stTransaction As SqlClient.SqlTransaction, _
                                                  ByVal lngfldMSAGradeID As Long) As clsDtMSAGrade

        Try

            ' The fixed text filters on the ID alone, so the table holds at most the rows with
            ' that ID.
            Const strSql As String = "SELECT [fldMSAGradeID], " & _
                                            "[fldMSAGradeDescription], " & _
                                            "[fldMSAGradeActive] " & _
                                     "FROM [MSAGrade] " & _
                                     "WHERE [fldMSAGradeID] = @fldMSAGradeID"

            Using scCommand As New SqlClient.SqlCommand( _
                cmdText:=strSql, _
                connection:=scConnection, _
                transaction:=stTransaction)
                scCommand.CommandTimeout = 30
                ' The ID is sent as a typed bigint parameter.
                scCommand.Parameters.AddWithValue("@fldMSAGradeID", lngfldMSAGradeID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(selectCommand:=scCommand)
                    GetDataTable = New clsDtMSAGrade
                    ' When the ID is not found, an empty typed table is returned rather than
                    ' Nothing.
                    sdaAdapter.Fill(dataTable:=GetDataTable)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbMSAGrade.GetDataTable: Error retrieving data from table ""MSAGrade"": " & excError.Message, excError)
        End Try

    End Function

    ''' <summary cref="clsDbMSAGrade.GetDataTableSort(String, SqlClient.SqlConnection, SqlClient.SqlTransaction, Int64)">
    ''' Returns a data table (as a .NET strong type) holding the row with the specified unique
    ''' record ID, ordered by the given order by clause.  If the record is not found, the table is empty.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                                      ByVal scConnection As SqlClient.SqlConnection, _
                                                      ByVal stTransaction As SqlClient.SqlTransaction, _
                                                      ByVal lngfldMSAGradeID As Long) As clsDtMSAGrade

        Try

            ' Here the sort is appended directly after the fixed ID filter, with OrderByTerm
            ' deciding the sort text.
            Dim strSql As String = "SELECT [fldMSAGradeID], " & _
                                          "[fldMSAGradeDescription], " & _
                                          "[fldMSAGradeActive] " & _
                                   "FROM [MSAGrade] " & _
                                   "WHERE [fldMSAGradeID] = @fldMSAGradeID" & _
                                   " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand( _
                cmdText:=strSql, _
                connection:=scConnection, _
                transaction:=stTransaction)
                scCommand.CommandTimeout = 30
                ' The parameter name must match the placeholder in the text above.
                scCommand.Parameters.AddWithValue("@fldMSAGradeID", lngfldMSAGradeID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(selectCommand:=scCommand)
                    GetDataTableSort = New clsDtMSAGrade
                    sdaAdapter.Fill(dataTable:=GetDataTableSort)
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbMSAGrade.GetDataTable: Error retrieving data from table ""MSAGrade"": " & excError.Message, excError)
        End Try

    End Function

#End Region
#Region "Get Single Data Set"

    ''' <summary cref="clsDbMSAGrade.GetDataSet(SqlClient.SqlConnection, SqlClient.SqlTransaction)">
    ''' Returns all records/rows (as a .NET strong type) in the table, with no set order.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
                                                ByVal stTransaction As SqlClient.SqlTransaction) As clsDsMSAGrade

        Try

            ' Every row is read, with no filter and no set order.
            Const strSql As String = "SELECT [fldMSAGradeID], " & _
                                            "[fldMSAGradeDescription], " & _
                                            "[fldMSAGradeActive] " & _
                                     "FROM [MSAGrade]"

            ' This is the transaction-aware way to get a whole typed data set. GetRecord offers
            ' only the filtered, non-transactional form.
            Using scCommand As New SqlClient.SqlCommand( _
                cmdText:=strSql, _
                connection:=scConnection, _
                transaction:=stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(selectCommand:=scCommand)
                    ' The function name holds the new data set, and Fill adds its rows to it.
                    GetDataSet = New clsDsMSAGrade
                    ' The srcTable of "MSAGrade" sends the rows into the typed set's table of that
                    ' name. An empty source table leaves that table with zero rows.
                    sdaAdapter.Fill(dataSet:=GetDataSet, srcTable:="MSAGrade")
                End Using
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            ' The same wrapping applies here: the table name, the inner message and the original
            ' exception as InnerException.
            Throw New ApplicationException("clsDbMSAGrade.GetDataSet: Error retrieving data from table ""MSAGrade"": " & excError.Message, excError)
        End Try

    End Function

#End Region

#End Region

End Class
