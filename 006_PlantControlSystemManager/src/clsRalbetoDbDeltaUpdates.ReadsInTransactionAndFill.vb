' Reads rows of the DeltaUpdates table (DeltaID, UpdatedTable, PrimaryKey, Operation) into the
' typed containers clsRalbetoDtDeltaUpdates and clsRalbetoDsDeltaUpdates. All methods except Fill
' and FillSort take the caller's connection and transaction, so their reads run inside that unit
' of work; Fill and FillSort open a connection of their own from
' modGlobals.Connection.RalbetoConnectionString. Filtered variants build a WHERE clause with one
' condition per SqlParameter, using the parameter name without its '@' as the column name, and the
' Like variants switch string values to LIKE. Sort variants append ORDER BY followed by whatever
' OrderByTerm returns. Every failure inside a Try except a thread abort is rewrapped as an
' ApplicationException that keeps the original as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbDeltaUpdates

    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtDeltaUpdates
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            ' Collects one condition text per parameter, in argument order, so the WHERE clause
            ' lists the conditions in the same order the caller passed them.
            Dim alParams As New Generic.List(Of String)

            'start with normal select
            strSQL = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates]"

            'add parameters
            For Each spParam In aspParams
                ' The check runs before any SQL is sent. Because it sits inside the Try, the
                ' caller receives it wrapped in a second ApplicationException, with this message
                ' kept on the inner exception.
                If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only a value whose runtime type is String selects LIKE, so % and _ inside it act
                ' as wildcards, and a string with neither still matches only equal text. Integers,
                ' dates, DBNull and Nothing all fall through to "=".
                If TypeOf (spParam.Value) Is String Then
                    ' Trim("@") strips '@' from both ends of the name, so "@Operation" yields the
                    ' column [Operation]. The remaining name must be a real DeltaUpdates column,
                    ' or SQL Server rejects the statement when it runs.
                    alParams.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    alParams.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next

            'complete where clause
            If alParams.Count > 0 Then strSQL &= " WHERE " & Join(alParams.ToArray, " AND ")

            'get the data
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The limit is 15 seconds per execution. A slower query ends in a SqlException,
                ' which the catch below wraps like any other error.
                scCommand.CommandTimeout = 15

                ' These are the same objects whose names were written into the WHERE text, so
                ' every placeholder has a matching value. A SqlParameter can belong to only one
                ' parameter collection, so callers need fresh parameter objects for each call.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'fill the dataset
                    GetDataTableLike = New clsRalbetoDtDeltaUpdates
                    ' Fill appends the result rows to the DataTable. Because the table was created
                    ' just above, it holds exactly the matched rows, possibly zero, and is never
                    ' Nothing when the call succeeds.
                    sdaAdapter.Fill(GetDataTableLike)
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged rather than wrapped, so the abort keeps its own
            ' type for the code that handles it.
            Throw 'just ignore
        Catch exError As Exception
            ' Wrapping adds the table name and the source text to the message, while
            ' InnerException still carries the original SqlException or validation error for
            ' callers that need details.
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataTable: Error retrieving data from table ""DeltaUpdates"": " & exError.Message, exError)
        End Try

    End Function

    ''' <summary>
    ''' Filters like GetDataTableLike. strOrderBy is added to the SQL exactly as written, so it must
    ''' be a valid ORDER BY list of these columns such as "[DeltaID] DESC"; an empty string leaves
    ''' the rows unsorted.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtDeltaUpdates
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim alParams As New Generic.List(Of String)

            'start with normal select
            strSQL = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates]"

            'add parameters
            For Each spParam In aspParams
                ' Validation and the LIKE-or-equals choice below behave exactly as in
                ' GetDataTableLike. Only the ORDER BY suffix differs.
                If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf (spParam.Value) Is String Then
                    alParams.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    alParams.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next

            'complete where clause
            If alParams.Count > 0 Then strSQL &= " WHERE " & Join(alParams.ToArray, " AND ")

            'add sort expression
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            'get the data
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The timeout covers the sorted query as a whole, so sorting a large unfiltered
                ' table counts against the same 15 seconds.
                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'fill the dataset
                    GetDataTableLikeSort = New clsRalbetoDtDeltaUpdates
                    ' Fill adds rows in the order SQL Server returns them, so the table's row
                    ' order follows the ORDER BY text. Sorting the table again on the client is
                    ' only needed for a different order.
                    sdaAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw 'just ignore
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataTable: Error retrieving data from table ""DeltaUpdates"": " & exError.Message, exError)
        End Try

    End Function

    ''' <summary>
    ''' Reads the rows whose DeltaID equals intDeltaID into a new typed DataTable. If no row has
    ''' that ID, the table comes back empty rather than Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intDeltaID As Integer) As clsRalbetoDtDeltaUpdates
        Try
            'create the command object
            Const strSQL As String = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates] WHERE [DeltaID] = @DeltaID"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                ' AddWithValue infers the SQL type from the Integer argument, so @DeltaID is sent
                ' as int and compared as a number with [DeltaID].
                scCommand.Parameters.AddWithValue("@DeltaID", intDeltaID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'fill the dataset
                    GetDataTable = New clsRalbetoDtDeltaUpdates
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw 'just ignore
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataTable: Error retrieving data from table ""DeltaUpdates"": " & exError.Message, exError)
        End Try

    End Function

    ''' <summary>
    ''' Uses the same DeltaID filter as GetDataTable, with an ORDER BY appended. Whatever
    ''' OrderByTerm returns becomes part of the SQL text rather than a parameter, so it must be a
    ''' valid sort list for these four columns.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intDeltaID As Integer) As clsRalbetoDtDeltaUpdates
        Try
            'create the command object
            Dim strSQL As String
            strSQL = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates] WHERE [DeltaID] = @DeltaID" & " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddWithValue("@DeltaID", intDeltaID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'fill the dataset
                    GetDataTableSort = New clsRalbetoDtDeltaUpdates
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw 'just ignore
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataTable: Error retrieving data from table ""DeltaUpdates"": " & exError.Message, exError)
        End Try

    End Function

    ''' <summary>
    ''' Reads the whole table, unfiltered and unsorted, into a new typed DataSet.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDsDeltaUpdates
        Try
            'create the command object
            Const strSQL As String = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates]"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'fill the dataset
                    GetDataSet = New clsRalbetoDsDeltaUpdates
                    ' The table name "DeltaUpdates" maps the result into the dataset table of that
                    ' name. If the dataset had no such table, Fill would create one.
                    sdaAdapter.Fill(GetDataSet, "DeltaUpdates")
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw 'just ignore
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataSet: Error retrieving data from table ""DeltaUpdates"": " & exError.Message, exError)
        End Try

    End Function

    ''' <summary>
    ''' Reads the whole table into a new typed DataSet, in the order produced by
    ''' OrderByTerm(strOrderBy).
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDsDeltaUpdates
        Try
            'create the command object
            Dim strSQL As String
            strSQL = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates] ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'fill the dataset
                    GetDataSetSort = New clsRalbetoDsDeltaUpdates
                    sdaAdapter.Fill(GetDataSetSort, "DeltaUpdates")
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw 'just ignore
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataSet: Error retrieving data from table ""DeltaUpdates"": " & exError.Message, exError)
        End Try

    End Function

    ''' <summary>
    ''' Exact-match variant: every parameter, strings included, is compared with "=", so the value
    ''' "Tank%" matches only the literal text Tank%. A call with just the connection and transaction
    ''' binds to the two-argument GetDataSet overload, and a single Integer argument binds to the
    ''' DeltaID overload, so this method runs only when SqlParameter objects are passed.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsDeltaUpdates
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim alParams As New Generic.List(Of String)

            'start with normal select
            strSQL = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates]"

            'add parameters
            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Equality is used whatever the value's type, unlike the Like variants, which test
                ' for String first.
                alParams.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
            Next

            'complete where clause
            If alParams.Count > 0 Then strSQL &= " WHERE " & Join(alParams.ToArray, " AND ")

            'get the data
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Same 15-second limit as the other reads, so a caller can rely on one bound for
                ' every query built here.
                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'fill the dataset
                    GetDataSet = New clsRalbetoDsDeltaUpdates
                    sdaAdapter.Fill(GetDataSet, "DeltaUpdates")
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw 'just ignore
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataSet: Error retrieving data from table ""DeltaUpdates"": " & exError.Message, exError)
        End Try

    End Function

    ''' <summary>
    ''' Combines the exact-match filter of GetDataSet with an ORDER BY. With no parameters it
    ''' returns the whole table, sorted.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsDeltaUpdates
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim alParams As New Generic.List(Of String)

            'start with normal select
            strSQL = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates]"

            'add parameters
            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                alParams.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
            Next

            'complete where clause
            If alParams.Count > 0 Then strSQL &= " WHERE " & Join(alParams.ToArray, " AND ")

            'add sort expression
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            'get the data
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                ' The parameters are attached only after the SQL text is complete, since the
                ' command is created from that finished text.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'fill the dataset
                    GetDataSetSort = New clsRalbetoDsDeltaUpdates
                    sdaAdapter.Fill(GetDataSetSort, "DeltaUpdates")
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw 'just ignore
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataSet: Error retrieving data from table ""DeltaUpdates"": " & exError.Message, exError)
        End Try

    End Function

    ''' <summary>
    ''' Works like GetDataTableLike but returns a typed DataSet: string values are compared with
    ''' LIKE, other values with "=", and all conditions must hold.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsDeltaUpdates
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim alParams As New Generic.List(Of String)

            'start with normal select
            strSQL = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates]"

            'add parameters
            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf (spParam.Value) Is String Then
                    alParams.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    alParams.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next

            'complete where clause
            If alParams.Count > 0 Then strSQL &= " WHERE " & Join(alParams.ToArray, " AND ")

            'get the data
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'fill the dataset
                    GetDataSetLike = New clsRalbetoDsDeltaUpdates
                    ' The rows land in the dataset's "DeltaUpdates" table. Any other tables in the
                    ' new dataset stay empty.
                    sdaAdapter.Fill(GetDataSetLike, "DeltaUpdates")
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw 'just ignore
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataSet: Error retrieving data from table ""DeltaUpdates"": " & exError.Message, exError)
        End Try

    End Function

    ''' <summary>
    ''' Like filter plus sort. This is the only DataSet variant that offers both wildcard matching
    ''' and a caller-chosen order.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsDeltaUpdates
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim alParams As New Generic.List(Of String)

            'start with normal select
            strSQL = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates]"

            'add parameters
            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf (spParam.Value) Is String Then
                    alParams.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    alParams.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next

            'complete where clause
            If alParams.Count > 0 Then strSQL &= " WHERE " & Join(alParams.ToArray, " AND ")

            'add sort expression
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            'get the data
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                ' Placeholders in the WHERE text and parameters in the collection come from the
                ' same array, so they always correspond one to one.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'fill the dataset
                    GetDataSetLikeSort = New clsRalbetoDsDeltaUpdates
                    sdaAdapter.Fill(GetDataSetLikeSort, "DeltaUpdates")
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw 'just ignore
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataSet: Error retrieving data from table ""DeltaUpdates"": " & exError.Message, exError)
        End Try

    End Function

    ''' <summary>
    ''' Uses the same query as GetDataTable(intDeltaID) but returns a typed DataSet. A missing ID
    ''' leaves the DeltaUpdates table with zero rows.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intDeltaID As Integer) As clsRalbetoDsDeltaUpdates
        Try
            'create the command object
            Const strSQL As String = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates] WHERE [DeltaID] = @DeltaID"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                ' The value is bound as an int parameter rather than concatenated into the SQL, so
                ' the constant statement text never changes.
                scCommand.Parameters.AddWithValue("@DeltaID", intDeltaID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'fill the dataset
                    GetDataSet = New clsRalbetoDsDeltaUpdates
                    sdaAdapter.Fill(GetDataSet, "DeltaUpdates")
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw 'just ignore
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetDataSet: Error retrieving data from table ""DeltaUpdates"": " & exError.Message, exError)
        End Try

    End Function

    ''' <summary>
    ''' Runs the same query as GetDataSet(intDeltaID) and returns the same kind of typed DataSet.
    ''' The caller finds the row, if any, in its DeltaUpdates table.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intDeltaID As Integer) As clsRalbetoDsDeltaUpdates
        Try
            'create the command object
            Const strSQL As String = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates] WHERE [DeltaID] = @DeltaID"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                ' If DeltaID holds duplicates, every matching row is returned. Nothing here limits
                ' the result to one row.
                scCommand.Parameters.AddWithValue("@DeltaID", intDeltaID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'fill the dataset
                    GetRecord = New clsRalbetoDsDeltaUpdates
                    sdaAdapter.Fill(GetRecord, "DeltaUpdates")
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw 'just ignore
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetRecord: Error retrieving data from table ""DeltaUpdates"": " & exError.Message, exError)
        End Try

    End Function

    ''' <summary>
    ''' Exact-match lookup by any columns, equivalent to GetDataSet with parameters. Every condition
    ''' uses "=" and all must hold.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsDeltaUpdates
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim alParams As New Generic.List(Of String)

            'start with normal select
            strSQL = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates]"

            'add parameters
            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' For example, @Operation and @UpdatedTable together produce WHERE [Operation] =
                ' @Operation AND [UpdatedTable] = @UpdatedTable.
                alParams.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
            Next

            'complete where clause
            If alParams.Count > 0 Then strSQL &= " WHERE " & Join(alParams.ToArray, " AND ")

            'get the data
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'fill the dataset
                    GetRecord = New clsRalbetoDsDeltaUpdates
                    sdaAdapter.Fill(GetRecord, "DeltaUpdates")
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw 'just ignore
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetRecord: Error retrieving data from table ""DeltaUpdates"": " & exError.Message, exError)
        End Try

    End Function

    ''' <summary>
    ''' Wildcard lookup returning a typed DataSet. String values use LIKE, so a pattern can match
    ''' several rows even though the name suggests a single record.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsDeltaUpdates
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim alParams As New Generic.List(Of String)

            'start with normal select
            strSQL = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates]"

            'add parameters
            For Each spParam In aspParams
                If (Not spParam.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf (spParam.Value) Is String Then
                    alParams.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    alParams.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next

            'complete where clause
            If alParams.Count > 0 Then strSQL &= " WHERE " & Join(alParams.ToArray, " AND ")

            'get the data
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                ' As in the other filtered reads, the caller's parameter objects become part of
                ' this command's collection.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'fill the dataset
                    GetRecordLike = New clsRalbetoDsDeltaUpdates
                    sdaAdapter.Fill(GetRecordLike, "DeltaUpdates")
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw 'just ignore
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.GetRecord: Error retrieving data from table ""DeltaUpdates"": " & exError.Message, exError)
        End Try

    End Function

    ''' <summary>
    ''' Loads the whole table into a dataset the caller supplies. It opens its own connection and
    ''' does not join any caller transaction, so it reads only committed data, not changes pending
    ''' in another open transaction. Rows already in the dataset's DeltaUpdates table remain, and if
    ''' that table has a primary key, incoming rows with matching keys update the existing ones
    ''' instead of being added.
    ''' </summary>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet)
        Try
            'create the command object
            Const strSQL As String = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates]"

            ' A new connection is created for each call, and the Using disposes it even when Open
            ' or Fill throws.
            Using cnConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                ' The connection is opened before the adapter runs, so Fill uses it as it is and
                ' leaves it open for the explicit Close below.
                cnConnection.Open()

                Using scCommand As New SqlCommand(strSQL, cnConnection)
                    scCommand.CommandTimeout = 15

                    ' With no transaction on the command, the read is a stand-alone statement
                    ' outside any caller transaction.
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        'fill the dataset
                        sdaAdapter.Fill(dsDataSet, "DeltaUpdates")
                    End Using
                End Using

                ' Close ends the connection on the normal path. On an exception, the enclosing
                ' Using still disposes it before the catch rewraps the error.
                cnConnection.Close()
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw 'just ignore
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.Fill: Error retrieving data from table ""DeltaUpdates"": " & exError.Message, exError)
        End Try

    End Sub

    ''' <summary>
    ''' Sorted counterpart of Fill. Note that the dataset comes first and the order text second
    ''' here, unlike the transaction-based sort methods, which take strOrderBy first.
    ''' </summary>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        Try
            'create the command object
            Dim strSQL As String
            ' The sort text is built before the connection opens, so an exception from OrderByTerm
            ' is wrapped by the catch below without a connection ever being opened.
            strSQL = "SELECT [DeltaID], [UpdatedTable], [PrimaryKey], [Operation] FROM [DeltaUpdates] ORDER BY " & OrderByTerm(strOrderBy)

            Using cnConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnConnection.Open()

                Using scCommand As New SqlCommand(strSQL, cnConnection)
                    scCommand.CommandTimeout = 15

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        'fill the dataset
                        sdaAdapter.Fill(dsDataSet, "DeltaUpdates")
                    End Using
                End Using

                ' Same close-then-dispose pattern as Fill, so the connection is released on both
                ' the normal path and the exception path.
                cnConnection.Close()
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw 'just ignore
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbDeltaUpdates.Fill: Error retrieving data from table ""DeltaUpdates"": " & exError.Message, exError)
        End Try

    End Sub

End Class
