Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosReceipts

    ''' <summary>
    ''' Reads the PosReceipts table through a connection and optional transaction supplied by the
    ''' caller, and returns one typed row, a typed table or a typed data set. The parameter-array
    ''' methods turn each SqlParameter name into a column condition, join the conditions with AND,
    ''' and bind the same parameter objects to the command, so each name doubles as a column name.
    ''' The Like variants compare String values with LIKE, and the other filters use =. The Sort
    ''' variants append ORDER BY with text from OrderByTerm(strOrderBy). Each call builds and
    ''' disposes its own command and adapter, and no state is shared between calls.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrPosReceipts

        ' Declared outside the Try so that the Return at the end can see it. It stays Nothing when
        ' the query finds no rows.
        Dim drReturn As clsDrPosReceipts = Nothing
        Try
            Dim strSQL As String
            ' Holds one condition string per parameter, in the order the caller passed them. The
            ' WHERE clause lists them in that order.
            Dim aParams As New Generic.List(Of String)
            Dim spParam As SqlClient.SqlParameter

            strSQL = _
                "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] " & _
                "FROM [PosReceipts]"

            For Each spParam In aspParams
                ' This throw is inside the Try, so the general Catch below wraps it again. The
                ' caller then sees an ApplicationException whose InnerException is this name
                ' check.
                If Not spParam.ParameterName.StartsWith("@"c) Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' A value of Nothing or DBNull is not a String, so it gets = rather than LIKE.
                If TypeOf spParam.Value Is String Then
                    ' Trim strips '@' from both ends of the name, so "@ReceiptName" gives
                    ' "[ReceiptName] LIKE @ReceiptName".
                    aParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' A non-string value, for example the Integer 3 under "@ReceiptSortOrder",
                    ' gives "[ReceiptSortOrder] = @ReceiptSortOrder".
                    aParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Conditions are joined with AND, so a row must satisfy all of them. An empty list
            ' adds no WHERE clause at all.
            If aParams.Count > 0 Then _
                strSQL &= " WHERE " & Join(aParams.ToArray, " AND ")

            ' The transaction must be passed whenever the connection has one open, because
            ' SqlCommand will not run on that connection without it. It may be Nothing when no
            ' transaction is in progress.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Timeout is in seconds. A slower query raises an error that is wrapped below.
                scCommand.CommandTimeout = 30
                ' Each parameter object joins this command's collection. ADO.NET refuses a
                ' parameter that already belongs to another command's collection, so build new
                ' parameter objects for each call.
                scCommand.Parameters.AddRange(aspParams)

                ' The adapter runs scCommand as its select command. Fill opens a closed connection
                ' and closes it again when done, and it leaves an already open connection open.
                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' A new table is filled on each call, so rows from earlier calls never appear
                    ' in the result.
                    Using dtReturn As New clsDtPosReceipts
                        ' When no row matches, Fill leaves the table empty, the test below fails,
                        ' and drReturn stays Nothing.
                        daAdapter.Fill(dtReturn)
                        ' Only the first row is kept. Without an ORDER BY, which row comes first
                        ' when several match is not fixed.
                        If dtReturn.Rows.Count > 0 Then _
                            drReturn = CType(dtReturn.Rows(0), clsDrPosReceipts)
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' An abort is rethrown as is so it is not wrapped. Every other error is wrapped in
            ' ApplicationException with the original as InnerException.
            Throw
        Catch ex As Exception
            ' The text of the original error is put into the new message and the original is kept
            ' as InnerException, so SqlException details such as the error number stay reachable.
            Throw New ApplicationException( _
                "clsDbPosReceipts.GetDataRow: Error retrieving data from table ""PosReceipts"": " & ex.Message, ex)
        End Try

        ' This is reached only when no exception occurred. The result is the first matching row,
        ' or Nothing when no row matched.
        Return drReturn

    End Function

    ''' <summary>
    ''' Exact lookup by name. Returns Nothing when no row has this name, and the first row if
    ''' several do.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal strReceiptName As String) As clsDrPosReceipts

        ' Starts as Nothing, so a name with no matching row gives Nothing instead of an exception.
        Dim drReturn As clsDrPosReceipts = Nothing
        Try
            Dim strSQL As String

            ' The name is sent only as the value of @ReceiptName and never becomes part of the SQL
            ' text, so quotes or '%' in it are compared as literal characters.
            strSQL = _
                "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] " & _
                "FROM [PosReceipts] " & _
                "WHERE [ReceiptName] = @ReceiptName"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' AddWithValue takes the SQL type from the .NET value, so a String is sent as
                ' nvarchar.
                scCommand.Parameters.AddWithValue("@ReceiptName", strReceiptName)

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtReturn As New clsDtPosReceipts
                        daAdapter.Fill(dtReturn)
                        ' When several rows share the name, only Rows(0) is returned and the other
                        ' rows are dropped with the table.
                        If dtReturn.Rows.Count > 0 Then _
                            drReturn = CType(dtReturn.Rows(0), clsDrPosReceipts)
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' This Catch must stay above the general Catch. The clauses are tried in order, so the
            ' general one would otherwise catch the abort and wrap it.
            Throw
        Catch ex As Exception
            ' The message names GetDataRow, the same prefix the LIKE row lookup above uses, so the
            ' prefix alone does not show which overload failed.
            Throw New ApplicationException( _
                "clsDbPosReceipts.GetDataRow: Error retrieving data from table ""PosReceipts"": " & ex.Message, ex)
        End Try

        ' Nothing means no row has this exact name. A database error never reaches this line
        ' because it is thrown above.
        Return drReturn

    End Function

    ''' <summary>
    ''' Reads every receipt layout, unfiltered and unsorted.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDtPosReceipts

        ' No local result variable is used. The function name serves as the return value and is
        ' assigned inside the Using blocks.
        Try
            Dim strSQL As String

            ' With no WHERE and no ORDER BY, every row comes back in whatever order the server
            ' returns them.
            strSQL = _
                "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] " & _
                "FROM [PosReceipts]"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' If Fill fails, the error is wrapped and thrown, so a partly filled table is
                    ' never returned to the caller.
                    GetDataTable = New clsDtPosReceipts
                    ' Fill adds rows to whatever the table already holds. The table was created
                    ' empty one line above, so the result holds exactly the rows of this query.
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPosReceipts.GetDataTable: Error retrieving data from table ""PosReceipts"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' strOrderBy is appended to the SQL as text, not as a parameter, so it must be a valid ORDER
    ''' BY list such as "[ReceiptSortOrder], [ReceiptName]". An empty string leaves the rows unsorted.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDtPosReceipts

        Try
            Dim strSQL As String

            ' The ORDER BY text comes from OrderByTerm and not from a parameter, so whatever it
            ' returns becomes part of the SQL sent to the server.
            strSQL = _
                "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] " & _
                "FROM [PosReceipts] " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDtPosReceipts
                    ' The adapter adds the rows to the table in the order the server sends them,
                    ' which is the ORDER BY order.
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPosReceipts.GetDataTable: Error retrieving data from table ""PosReceipts"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Exact-match counterpart of GetDataTableLike. Every parameter compares with =, strings
    ''' included, so a '%' in a value is matched literally rather than as a wildcard.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPosReceipts

        Try
            Dim strSQL As String
            ' Collects the equality conditions. Unlike the Like methods, no condition here depends
            ' on the type of a value.
            Dim aParams As New Generic.List(Of String)
            Dim spParam As SqlClient.SqlParameter

            strSQL = _
                "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] " & _
                "FROM [PosReceipts]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Two parameters named "@ReceiptName" and "@ReceiptSortOrder" give "WHERE
                ' [ReceiptName] = @ReceiptName AND [ReceiptSortOrder] = @ReceiptSortOrder", so a
                ' row is returned only when both columns match.
                aParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If aParams.Count > 0 Then _
                strSQL &= " WHERE " & Join(aParams.ToArray, " AND ")

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The parameters added here are the same objects whose names built the WHERE text
                ' above, so every placeholder in the SQL has a value bound under the same name.
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTable = New clsDtPosReceipts
                    ' An empty parameter array adds no WHERE clause, so this overload then returns
                    ' every row, as the overload without parameters does.
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPosReceipts.GetDataTable: Error retrieving data from table ""PosReceipts"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Filters with = on every parameter as GetDataTable does, then sorts by strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPosReceipts

        Try
            Dim strSQL As String
            ' The conditions are built exactly as in the exact-match GetDataTable, so both methods
            ' return the same rows and differ only in order.
            Dim aParams As New Generic.List(Of String)
            Dim spParam As SqlClient.SqlParameter

            strSQL = _
                "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] " & _
                "FROM [PosReceipts]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' A String value compares with = here as well. For example, "Till%" matches only a
                ' name that is literally "Till%".
                aParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If aParams.Count > 0 Then _
                strSQL &= " WHERE " & Join(aParams.ToArray, " AND ")

            ' ORDER BY must follow the WHERE clause, so it is appended only after the filters are
            ' built.
            strSQL &= _
                " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The parameters must be added after the SQL text is final. The order of AddRange
                ' and the ORDER BY append does not matter, since ORDER BY adds no placeholders.
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDtPosReceipts
                    ' The table returned holds every row that met all the conditions, sorted by
                    ' the ORDER BY clause.
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPosReceipts.GetDataTable: Error retrieving data from table ""PosReceipts"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Builds the same filter as GetDataRowLike but returns every matching row, not just the first.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPosReceipts

        Try
            Dim strSQL As String
            ' Collects conditions whose operator depends on the type of each value, LIKE for
            ' String values and = for all others.
            Dim aParams As New Generic.List(Of String)
            Dim spParam As SqlClient.SqlParameter

            strSQL = _
                "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] " & _
                "FROM [PosReceipts]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' For example, "Till%" under "@ReceiptName" gives "[ReceiptName] LIKE
                ' @ReceiptName" and matches every name that starts with "Till". A string with no
                ' wildcard characters matches only that exact text.
                If TypeOf spParam.Value Is String Then
                    aParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If aParams.Count > 0 Then _
                strSQL &= " WHERE " & Join(aParams.ToArray, " AND ")

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' A String value is sent to the server unchanged. Wildcards such as '%' and '_' in
                ' it therefore act as LIKE patterns, and the caller has to supply them.
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableLike = New clsDtPosReceipts
                    ' The table holds every row that met all the conditions. It is empty, not
                    ' Nothing, when none did.
                    daAdapter.Fill(GetDataTableLike)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPosReceipts.GetDataTable: Error retrieving data from table ""PosReceipts"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Filters as GetDataTableLike does, then sorts by strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPosReceipts

        Try
            Dim strSQL As String
            Dim aParams As New Generic.List(Of String)
            Dim spParam As SqlClient.SqlParameter

            strSQL = _
                "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] " & _
                "FROM [PosReceipts]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    ' The mix of operators is decided per parameter. A String name with the
                    ' Integer sort order gives "[ReceiptName] LIKE @ReceiptName AND
                    ' [ReceiptSortOrder] = @ReceiptSortOrder".
                    aParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If aParams.Count > 0 Then _
                strSQL &= " WHERE " & Join(aParams.ToArray, " AND ")

            ' The ORDER BY is appended after the WHERE clause, whether or not any conditions were
            ' built, so the sort applies to the whole table when no parameters are passed.
            strSQL &= _
                " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableLikeSort = New clsDtPosReceipts
                    ' The rows are filled in the order the server returns them, which follows the
                    ' ORDER BY.
                    daAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPosReceipts.GetDataTable: Error retrieving data from table ""PosReceipts"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns every row with this exact name as a table. The table is empty rather than Nothing
    ''' when none match.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal strReceiptName As String) As clsDtPosReceipts

        Try
            Dim strSQL As String

            ' This is the same fixed exact-name query as in GetDataRow, but every matching row is
            ' kept instead of only the first.
            strSQL = _
                "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] " & _
                "FROM [PosReceipts] " & _
                "WHERE [ReceiptName] = @ReceiptName"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The single named parameter is bound here, so this overload does not need '@'
                ' name checks.
                scCommand.Parameters.AddWithValue("@ReceiptName", strReceiptName)

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTable = New clsDtPosReceipts
                    ' No matching name leaves the new table empty, and the empty table is returned
                    ' to the caller.
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPosReceipts.GetDataTable: Error retrieving data from table ""PosReceipts"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' The name filter is exact, so the sort only decides the order among rows that share this
    ''' name.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal strReceiptName As String) As clsDtPosReceipts

        Try
            Dim strSQL As String

            ' The WHERE clause comes before the ORDER BY text in this fixed string, which keeps
            ' the order SQL requires.
            strSQL = _
                "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] " & _
                "FROM [PosReceipts] " & _
                "WHERE [ReceiptName] = @ReceiptName " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The name is bound as a value, while the sort text is already in the SQL string.
                scCommand.Parameters.AddWithValue("@ReceiptName", strReceiptName)

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDtPosReceipts
                    ' The table holds the rows with this name, in the order set by
                    ' OrderByTerm(strOrderBy).
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPosReceipts.GetDataTable: Error retrieving data from table ""PosReceipts"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Data-set form of GetDataTable: all rows, unfiltered and unsorted.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDsPosReceipts

        Try
            Dim strSQL As String

            ' This is the same query as the GetDataTable overload without parameters. Only the
            ' container returned differs.
            strSQL = _
                "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] " & _
                "FROM [PosReceipts]"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' A new data set is created on each call, so only the rows of this query are
                    ' in it.
                    GetDataSet = New clsDsPosReceipts
                    ' Rows go into the set's table named "PosReceipts". Fill adds a new table if
                    ' the set has none by that name, so this name must match the typed set's
                    ' table.
                    daAdapter.Fill(GetDataSet, "PosReceipts")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPosReceipts.GetDataSet: Error retrieving data from table ""PosReceipts"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Data-set form of GetDataTableSort: all rows in strOrderBy order.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDsPosReceipts

        Try
            Dim strSQL As String

            ' The ORDER BY is part of the fixed text, so the rows reach the data set already
            ' sorted.
            strSQL = _
                "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] " & _
                "FROM [PosReceipts] " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSetSort = New clsDsPosReceipts
                    ' The rows go into the data set's table named "PosReceipts", the same table
                    ' the unsorted GetDataSet fills.
                    daAdapter.Fill(GetDataSetSort, "PosReceipts")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPosReceipts.GetDataSet: Error retrieving data from table ""PosReceipts"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Data-set form of the exact-match filter. Every parameter compares with =, and no parameters
    ''' returns all rows.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPosReceipts

        Try
            Dim strSQL As String
            ' The conditions are built as in the exact-match GetDataTable. Only the container the
            ' rows are returned in differs.
            Dim aParams As New Generic.List(Of String)
            Dim spParam As SqlClient.SqlParameter

            strSQL = _
                "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] " & _
                "FROM [PosReceipts]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Every value compares with =, so a String value containing '%' matches only that
                ' literal text.
                aParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If aParams.Count > 0 Then _
                strSQL &= " WHERE " & Join(aParams.ToArray, " AND ")

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' Each parameter name must also be a column of PosReceipts, because the name is
                ' used both as the placeholder and as the column in the WHERE text.
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSet = New clsDsPosReceipts
                    ' With no parameters, no WHERE clause is built and the "PosReceipts" table in
                    ' the set receives every row.
                    daAdapter.Fill(GetDataSet, "PosReceipts")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPosReceipts.GetDataSet: Error retrieving data from table ""PosReceipts"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Exact-match filter as in GetDataSet, then sorted by strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPosReceipts

        Try
            Dim strSQL As String
            Dim aParams As New Generic.List(Of String)
            Dim spParam As SqlClient.SqlParameter

            strSQL = _
                "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] " & _
                "FROM [PosReceipts]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Builds the same equality conditions as GetDataSet, so this method returns the
                ' same rows, only sorted.
                aParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If aParams.Count > 0 Then _
                strSQL &= " WHERE " & Join(aParams.ToArray, " AND ")

            ' This append comes last, so the ORDER BY always follows the WHERE clause, whether or
            ' not that clause was built.
            strSQL &= _
                " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSetSort = New clsDsPosReceipts
                    ' The sorted rows fill the set's "PosReceipts" table.
                    daAdapter.Fill(GetDataSetSort, "PosReceipts")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPosReceipts.GetDataSet: Error retrieving data from table ""PosReceipts"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Data-set form of GetDataTableLike. String values compare with LIKE and others with =.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPosReceipts

        Try
            Dim strSQL As String
            Dim aParams As New Generic.List(Of String)
            Dim spParam As SqlClient.SqlParameter

            strSQL = _
                "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] " & _
                "FROM [PosReceipts]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The type of the value decides the operator here, exactly as in GetDataTableLike.
                ' A String uses LIKE, and any other value uses =.
                If TypeOf spParam.Value Is String Then
                    aParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If aParams.Count > 0 Then _
                strSQL &= " WHERE " & Join(aParams.ToArray, " AND ")

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The String patterns are bound as values, so any wildcards in them take effect
                ' only through LIKE on the server.
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSetLike = New clsDsPosReceipts
                    ' The matching rows, in the order the server returns them, go into the set's
                    ' "PosReceipts" table.
                    daAdapter.Fill(GetDataSetLike, "PosReceipts")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPosReceipts.GetDataSet: Error retrieving data from table ""PosReceipts"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Filters as GetDataSetLike does, then sorts by strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPosReceipts

        Try
            Dim strSQL As String
            Dim aParams As New Generic.List(Of String)
            Dim spParam As SqlClient.SqlParameter

            strSQL = _
                "SELECT [ReceiptName], [ReceiptSortOrder], [ReceiptXslt] " & _
                "FROM [PosReceipts]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    ' The same LIKE-or-= choice is made for each parameter as in GetDataSetLike.
                    aParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If aParams.Count > 0 Then _
                strSQL &= " WHERE " & Join(aParams.ToArray, " AND ")

            ' Appended after the conditions, so the ORDER BY follows any WHERE clause.
            strSQL &= _
                " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSetLikeSort = New clsDsPosReceipts
                    ' The filtered, sorted rows fill the set's "PosReceipts" table.
                    daAdapter.Fill(GetDataSetLikeSort, "PosReceipts")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The GetDataSet prefix is shared by every data-set reader in this class, so the inner
            ' exception is the way to tell which failure occurred.
            Throw New ApplicationException( _
                "clsDbPosReceipts.GetDataSet: Error retrieving data from table ""PosReceipts"": " & ex.Message, ex)
        End Try

    End Function

End Class
