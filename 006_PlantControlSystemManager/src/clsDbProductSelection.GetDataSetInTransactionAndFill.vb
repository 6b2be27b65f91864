' Reads rows of the ProductSelection table (index, code and description columns) through
' SqlClient, either into a new clsDsProductSelection returned to the caller or into a
' caller-supplied DataSet under the table name "ProductSelection". Methods taking a connection and
' a transaction run inside the caller's unit of work. Most Fill variants open and close their own
' connection from Connection.PcsConnectionString, while the Fill and FillSort overloads taking a
' bare SqlConnection reuse the caller's. ParamArray variants build the WHERE clause from
' SqlParameter names, so each name must be "@" plus a column name; the Like variants turn string
' values into LIKE tests and the Sort variants append an ORDER BY term produced by OrderByTerm.
' Every method rethrows ThreadAbortException unchanged and wraps any other failure in an
' ApplicationException that keeps the original as InnerException.
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsDbProductSelection
    ''' <summary>
    ''' Returns a new clsDsProductSelection holding the rows that match every parameter, read on the
    ''' caller's connection inside the caller's transaction. With no parameters the WHERE clause is
    ''' omitted and all rows come back; with no matches the data set is returned with an empty
    ''' table, not Nothing.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductSelection
        Try
            Dim aspParam As SqlParameter
            Dim astrWhereClauses As New List(Of String)()

            'SQL select statement
            Dim strSQLSelect As String = "SELECT " & _
            "[fldProductSelectionIndex], " & _
            "[fldProductSelectionCode], " & _
            "[fldProductSelectionDescription] " & _
            "FROM [ProductSelection]"

            ' Each parameter names its own column: the name stripped of its '@' characters becomes
            ' the bracketed column and the full name is the placeholder. Example: a parameter
            ' "@fldProductSelectionCode" with value "AB%" yields "[fldProductSelectionCode] LIKE
            ' @fldProductSelectionCode".
            For Each aspParam In aspParams
                ' The check runs before any SQL is sent; the exception it throws is caught by the
                ' general Catch below, so the caller receives it as the InnerException of the
                ' wrapping ApplicationException.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Only String values get LIKE, so the caller controls matching by putting
                ' wildcards such as % or _ in the value; a string without wildcards behaves like
                ' an equality test. Any other value type, for instance an Int32 index or
                ' DBNull.Value, is compared with =.
                If TypeOf aspParam.Value Is String Then
                    astrWhereClauses.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    astrWhereClauses.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next aspParam

            ' Clauses are joined with AND in the order the parameters were passed, so a row must
            ' satisfy every one, e.g. "WHERE [fldProductSelectionIndex] =
            ' @fldProductSelectionIndex AND [fldProductSelectionCode] LIKE
            ' @fldProductSelectionCode".
            If astrWhereClauses.Count > 0 Then
                strSQLSelect += " WHERE " & Join(astrWhereClauses.ToArray(), " AND ")
            End If

            ' Passing stTransaction enlists the command in the caller's transaction, which must
            ' belong to scConnection; the caller owns the connection's lifetime and nothing here
            ' closes or disposes it.
            Using scCommand As New SqlCommand(strSQLSelect, scConnection, stTransaction)
                ' CommandTimeout is in seconds; a query running past 30 s throws a SqlException,
                ' which the Catch wraps like any other failure.
                scCommand.CommandTimeout = 30
                ' The caller's SqlParameter objects themselves go into the command, so their names
                ' match the placeholders written into the WHERE clause above; ADO.NET rejects a
                ' parameter that already belongs to another command's collection.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Execute the Query
                    GetDataSetLike = New clsDsProductSelection()
                    ' The result is assigned to the function name before Fill runs; if Fill fails
                    ' the Catch wraps the error and no partially filled data set reaches the
                    ' caller.
                    sdaAdapter.Fill(GetDataSetLike, "ProductSelection")
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            ' A ThreadAbortException is rethrown as is so it is not hidden inside an
            ' ApplicationException.
            Throw
        Catch Ex As Exception
            ' Ex.Message is folded into the text and Ex is kept as InnerException, so both a
            ' readable summary and the original stack trace reach the caller.
            Throw New ApplicationException("clsDbProductSelection.GetDataSet: " & _
                "Error retrieving data from table ""ProductSelection"": " & _
                Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Same filtering as GetDataSetLike, with the result rows ordered by the term OrderByTerm
    ''' builds from strOrderBy, all within the caller's transaction.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductSelection
        Try
            Dim aspParam As SqlParameter
            Dim astrWhereClauses As New List(Of String)()

            'SQL select statement
            Dim strSQLSelect As String = "SELECT " & _
            "[fldProductSelectionIndex], " & _
            "[fldProductSelectionCode], " & _
            "[fldProductSelectionDescription] " & _
            "FROM [ProductSelection]"

            ' Identical WHERE construction to GetDataSetLike: strings become LIKE tests, other
            ' values equality tests, all joined by AND.
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                If TypeOf aspParam.Value Is String Then
                    astrWhereClauses.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    astrWhereClauses.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next aspParam

            If astrWhereClauses.Count > 0 Then
                strSQLSelect += " WHERE " & Join(astrWhereClauses.ToArray(), " AND ")
            End If

            ' ORDER BY is appended only after the WHERE clause, as SQL requires. strOrderBy is
            ' used verbatim, e.g. "[fldProductSelectionCode] DESC".
            strSQLSelect += " ORDER BY " & OrderByTerm(strOrderBy)
            ' Timeout, parameters and transaction are handled exactly as in GetDataSetLike; only
            ' the command text differs by the trailing ORDER BY.
            Using scCommand As New SqlCommand(strSQLSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Execute the Query
                    GetDataSetLikeSort = New clsDsProductSelection()
                    sdaAdapter.Fill(GetDataSetLikeSort, "ProductSelection")
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbProductSelection.GetDataSet: " & _
                "Error retrieving data from table ""ProductSelection"": " & _
                Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Looks up rows by exact match on both index and code with fixed SQL rather than caller-named
    ''' parameters. A Nothing code gives a parameter with no value, which SqlClient reports as a
    ''' parameter not supplied, surfacing here as an ApplicationException.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intfldProductSelectionIndex As Int32, ByVal strfldProductSelectionCode As String) As clsDsProductSelection
        Try
            'SQL select statement
            Dim strSQLSelect As String = "SELECT " & _
            "[fldProductSelectionIndex], " & _
            "[fldProductSelectionCode], " & _
            "[fldProductSelectionDescription] " & _
            "FROM [ProductSelection] " & _
            "WHERE " & _
            "[fldProductSelectionIndex] = @fldProductSelectionIndex AND " & _
            "[fldProductSelectionCode] = @fldProductSelectionCode"

            'Create a new data adapter based on the specified query.
            Using scCommand As New SqlCommand(strSQLSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the .NET value: the Int32 maps to int and
                ' the String to nvarchar.
                scCommand.Parameters.AddWithValue("@fldProductSelectionIndex", intfldProductSelectionIndex)
                scCommand.Parameters.AddWithValue("@fldProductSelectionCode", strfldProductSelectionCode)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Execute the Query
                    GetDataSet = New clsDsProductSelection()
                    ' If no row has both values, the data set comes back with an empty
                    ' ProductSelection table.
                    sdaAdapter.Fill(GetDataSet, "ProductSelection")
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbProductSelection.GetDataSet: " & _
                "Error retrieving data from table ""ProductSelection"": " & _
                Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same two-column exact-match query as the GetDataSet overload above and returns a
    ''' new clsDsProductSelection; only the error message prefix differs.
    ''' </summary>
    Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intfldProductSelectionIndex As Int32, ByVal strfldProductSelectionCode As String) As clsDsProductSelection
        Try
            'SQL select statement
            Dim strSQLSelect As String = "SELECT " & _
            "[fldProductSelectionIndex], " & _
            "[fldProductSelectionCode], " & _
            "[fldProductSelectionDescription] " & _
            "FROM [ProductSelection] " & _
            "WHERE " & _
            "[fldProductSelectionIndex] = @fldProductSelectionIndex AND " & _
            "[fldProductSelectionCode] = @fldProductSelectionCode"

            'Create a new data adapter based on the specified query.
            Using scCommand As New SqlCommand(strSQLSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldProductSelectionIndex", intfldProductSelectionIndex)
                scCommand.Parameters.AddWithValue("@fldProductSelectionCode", strfldProductSelectionCode)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Execute the Query
                    GetRecord = New clsDsProductSelection()
                    sdaAdapter.Fill(GetRecord, "ProductSelection")
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbProductSelection.GetRecord: " & _
                "Error retrieving data from table ""ProductSelection"": " & _
                Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Unlike GetRecordLike, every parameter becomes an = test whatever its value type, so a string
    ''' such as "AB%" is matched literally, percent sign included.
    ''' </summary>
    Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductSelection
        Try
            Dim aspParam As SqlParameter
            Dim astrWhereClauses As New List(Of String)()

            'SQL select statement
            Dim strSQLSelect As String = "SELECT " & _
            "[fldProductSelectionIndex], " & _
            "[fldProductSelectionCode], " & _
            "[fldProductSelectionDescription] " & _
            "FROM [ProductSelection]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Example: "@fldProductSelectionIndex" with value 7 yields
                ' "[fldProductSelectionIndex] = @fldProductSelectionIndex"; no parameters means no
                ' WHERE and every row is returned.
                astrWhereClauses.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next aspParam

            If astrWhereClauses.Count > 0 Then
                strSQLSelect += " WHERE " & Join(astrWhereClauses.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSQLSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Execute the Query
                    GetRecord = New clsDsProductSelection()
                    ' Each call builds a fresh clsDsProductSelection, so results from different
                    ' calls never share a table.
                    sdaAdapter.Fill(GetRecord, "ProductSelection")
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbProductSelection.GetRecord: " & _
                "Error retrieving data from table ""ProductSelection"": " & _
                Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Same LIKE-for-strings filtering as GetDataSetLike, returned in a new clsDsProductSelection
    ''' within the caller's transaction.
    ''' </summary>
    Friend Overloads Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductSelection
        Try
            Dim aspParam As SqlParameter
            Dim astrWhereClauses As New List(Of String)()

            'SQL select statement
            Dim strSQLSelect As String = "SELECT " & _
            "[fldProductSelectionIndex], " & _
            "[fldProductSelectionCode], " & _
            "[fldProductSelectionDescription] " & _
            "FROM [ProductSelection]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' A value of DBNull.Value or any number is not a String, so it takes the = branch
                ' instead of LIKE.
                If TypeOf aspParam.Value Is String Then
                    astrWhereClauses.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    astrWhereClauses.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next aspParam

            If astrWhereClauses.Count > 0 Then
                strSQLSelect += " WHERE " & Join(astrWhereClauses.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSQLSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Execute the Query
                    GetRecordLike = New clsDsProductSelection()
                    sdaAdapter.Fill(GetRecordLike, "ProductSelection")
                End Using
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbProductSelection.GetRecord: " & _
                "Error retrieving data from table ""ProductSelection"": " & _
                Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Loads every row of ProductSelection into the caller's DataSet on a connection opened and
    ''' disposed here. Fill adds rows to an existing ProductSelection table instead of clearing it,
    ''' so repeated calls on one DataSet accumulate rows unless the table's primary key lets Fill
    ''' refresh matching ones.
    ''' </summary>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet)
        Try
            'The SQL select statement.
            Dim strSQLSelect As String = "SELECT " & _
            "[fldProductSelectionIndex], " & _
            "[fldProductSelectionCode], " & _
            "[fldProductSelectionDescription] " & _
            "FROM [ProductSelection]"

            'Create a new database connection.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' Opening explicitly keeps the connection open across the Fill; the adapter leaves
                ' an already open connection as it finds it.
                scConnection.Open()
                'Create a new data adapter based on the specified query.
                Using scCommand As New SqlCommand(strSQLSelect, scConnection)
                    scCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        'Execute the Query.
                        sdaAdapter.Fill(dsDataSet, "ProductSelection")
                    End Using
                End Using
                ' Close is reached only on success; when Fill throws, leaving the Using block
                ' still disposes, and so closes, the connection.
                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbProductSelection.Fill: " & _
                "Error retrieving data from table ""ProductSelection"": " & _
                Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads all rows ordered by the OrderByTerm result; with no WHERE clause the ORDER BY follows
    ''' FROM directly, as in "FROM [ProductSelection] ORDER BY ...".
    ''' </summary>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        Try
            'The SQL select statement.
            Dim strSQLSelect As String = "SELECT " & _
            "[fldProductSelectionIndex], " & _
            "[fldProductSelectionCode], " & _
            "[fldProductSelectionDescription] " & _
            "FROM [ProductSelection]" & _
            " ORDER BY " & OrderByTerm(strOrderBy)
            'Create a new database connection.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                'Create a new data adapter based on the specified query.
                Using scCommand As New SqlCommand(strSQLSelect, scConnection)
                    scCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        'Execute the Query.
                        sdaAdapter.Fill(dsDataSet, "ProductSelection")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbProductSelection.Fill: " & _
                "Error retrieving data from table ""ProductSelection"": " & _
                Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Exact-match filtering into the caller's DataSet on a private connection: every parameter
    ''' becomes an = test joined by AND, as in the ParamArray GetRecord.
    ''' </summary>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim aspParam As SqlParameter
            Dim astrWhereClauses As New List(Of String)()

            'The SQL select statement.
            Dim strSQLSelect As String = "SELECT " & _
            "[fldProductSelectionIndex], " & _
            "[fldProductSelectionCode], " & _
            "[fldProductSelectionDescription] " & _
            "FROM [ProductSelection]"

            For Each aspParam In aspParams
                ' Name validation happens before the connection below is opened, so a badly named
                ' parameter fails without any database round trip.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                astrWhereClauses.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next aspParam

            If astrWhereClauses.Count > 0 Then
                strSQLSelect += " WHERE " & Join(astrWhereClauses.ToArray(), " AND ")
            End If

            'Create a new database connection.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                'Create a new data adapter based on the specified query.
                Using scCommand As New SqlCommand(strSQLSelect, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The same parameter objects used to build the clauses are attached here,
                    ' keeping placeholder names and values in step.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        'Execute the Query.
                        sdaAdapter.Fill(dsDataSet, "ProductSelection")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbProductSelection.Fill: " & _
                "Error retrieving data from table ""ProductSelection"": " & _
                Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Equality filtering as in the ParamArray Fill, followed by ORDER BY; strOrderBy comes before
    ''' the ParamArray because a ParamArray must be the last parameter.
    ''' </summary>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim aspParam As SqlParameter
            Dim astrWhereClauses As New List(Of String)()

            'The SQL select statement.
            Dim strSQLSelect As String = "SELECT " & _
            "[fldProductSelectionIndex], " & _
            "[fldProductSelectionCode], " & _
            "[fldProductSelectionDescription] " & _
            "FROM [ProductSelection]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                astrWhereClauses.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next aspParam

            If astrWhereClauses.Count > 0 Then
                strSQLSelect += " WHERE " & Join(astrWhereClauses.ToArray(), " AND ")
            End If

            ' The ORDER BY is added after the optional WHERE, so the statement is valid both with
            ' and without filters.
            strSQLSelect += " ORDER BY " & OrderByTerm(strOrderBy)
            'Create a new database connection.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                'Create a new data adapter based on the specified query.
                Using scCommand As New SqlCommand(strSQLSelect, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        'Execute the Query.
                        sdaAdapter.Fill(dsDataSet, "ProductSelection")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbProductSelection.Fill: " & _
                "Error retrieving data from table ""ProductSelection"": " & _
                Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Filters like the ParamArray Fill except that String values are matched with LIKE, letting
    ''' the caller pass patterns such as "A%".
    ''' </summary>
    Friend Overloads Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim aspParam As SqlParameter
            Dim astrWhereClauses As New List(Of String)()

            'The SQL select statement.
            Dim strSQLSelect As String = "SELECT " & _
            "[fldProductSelectionIndex], " & _
            "[fldProductSelectionCode], " & _
            "[fldProductSelectionDescription] " & _
            "FROM [ProductSelection]"

            ' Example: parameters "@fldProductSelectionCode" = "A%" and
            ' "@fldProductSelectionIndex" = 3 give "[fldProductSelectionCode] LIKE
            ' @fldProductSelectionCode AND [fldProductSelectionIndex] =
            ' @fldProductSelectionIndex".
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                If TypeOf aspParam.Value Is String Then
                    astrWhereClauses.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    astrWhereClauses.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next aspParam

            If astrWhereClauses.Count > 0 Then
                strSQLSelect += " WHERE " & Join(astrWhereClauses.ToArray(), " AND ")
            End If

            'Create a new database connection.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                'Create a new data adapter based on the specified query.
                Using scCommand As New SqlCommand(strSQLSelect, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        'Execute the Query.
                        sdaAdapter.Fill(dsDataSet, "ProductSelection")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbProductSelection.Fill: " & _
                "Error retrieving data from table ""ProductSelection"": " & _
                Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Combines FillLike's LIKE-for-strings filter with an ORDER BY from OrderByTerm, on a
    ''' connection opened and closed here.
    ''' </summary>
    Friend Overloads Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim aspParam As SqlParameter
            Dim astrWhereClauses As New List(Of String)()

            'The SQL select statement.
            Dim strSQLSelect As String = "SELECT " & _
            "[fldProductSelectionIndex], " & _
            "[fldProductSelectionCode], " & _
            "[fldProductSelectionDescription] " & _
            "FROM [ProductSelection]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                If TypeOf aspParam.Value Is String Then
                    astrWhereClauses.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    astrWhereClauses.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next aspParam

            If astrWhereClauses.Count > 0 Then
                strSQLSelect += " WHERE " & Join(astrWhereClauses.ToArray(), " AND ")
            End If

            ' Appending after the WHERE keeps the statement valid when no parameters were given:
            ' it then reads "... FROM [ProductSelection] ORDER BY ...".
            strSQLSelect += " ORDER BY " & OrderByTerm(strOrderBy)
            'Create a new database connection.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                'Create a new data adapter based on the specified query.
                Using scCommand As New SqlCommand(strSQLSelect, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        'Execute the Query.
                        sdaAdapter.Fill(dsDataSet, "ProductSelection")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbProductSelection.Fill: " & _
                "Error retrieving data from table ""ProductSelection"": " & _
                Ex.Message, Ex)
        End Try
    End Sub


    ''' <summary>
    ''' Fills the caller's DataSet with rows matching both index and code exactly, using fixed SQL
    ''' with named parameters rather than names supplied by the caller.
    ''' </summary>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal intfldProductSelectionIndex As Int32, ByVal strfldProductSelectionCode As String)
        Try
            'The SQL select statement.
            Dim strSQLSelect As String = "SELECT " & _
            "[fldProductSelectionIndex], " & _
            "[fldProductSelectionCode], " & _
            "[fldProductSelectionDescription] " & _
            "FROM [ProductSelection] " & _
            "WHERE " & _
            "[fldProductSelectionIndex] = @fldProductSelectionIndex AND " & _
            "[fldProductSelectionCode] = @fldProductSelectionCode"

            'Create a new database connection.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                'Create a new data adapter based on the specified query.
                Using scCommand As New SqlCommand(strSQLSelect, scConnection)
                    scCommand.CommandTimeout = 30
                    ' These names must match the @fldProductSelectionIndex and
                    ' @fldProductSelectionCode placeholders in the text above; renaming one side
                    ' alone makes the query fail.
                    scCommand.Parameters.AddWithValue("@fldProductSelectionIndex", intfldProductSelectionIndex)
                    scCommand.Parameters.AddWithValue("@fldProductSelectionCode", strfldProductSelectionCode)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        'Execute the Query.
                        sdaAdapter.Fill(dsDataSet, "ProductSelection")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbProductSelection.Fill: " & _
                "Error retrieving data from table ""ProductSelection"": " & _
                Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same two-column exact match as the Fill overload above, with ORDER BY appended after the
    ''' WHERE; the ordering matters only when several rows share that index and code pair.
    ''' </summary>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal intfldProductSelectionIndex As Int32, ByVal strfldProductSelectionCode As String)
        Try
            'The SQL select statement.
            Dim strSQLSelect As String = "SELECT " & _
            "[fldProductSelectionIndex], " & _
            "[fldProductSelectionCode], " & _
            "[fldProductSelectionDescription] " & _
            "FROM [ProductSelection] " & _
            "WHERE " & _
            "[fldProductSelectionIndex] = @fldProductSelectionIndex AND " & _
            "[fldProductSelectionCode] = @fldProductSelectionCode" & _
            " ORDER BY " & OrderByTerm(strOrderBy)
            'Create a new database connection.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                'Create a new data adapter based on the specified query.
                Using scCommand As New SqlCommand(strSQLSelect, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldProductSelectionIndex", intfldProductSelectionIndex)
                    scCommand.Parameters.AddWithValue("@fldProductSelectionCode", strfldProductSelectionCode)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        'Execute the Query.
                        sdaAdapter.Fill(dsDataSet, "ProductSelection")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbProductSelection.Fill: " & _
                "Error retrieving data from table ""ProductSelection"": " & _
                Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads all rows through a caller-supplied connection with no transaction. The caller keeps
    ''' ownership: the connection is not disposed here, and if it is closed SqlDataAdapter.Fill
    ''' opens it for the query and closes it again.
    ''' </summary>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection)

        Try
            'SQL select statement
            Dim strSQLSelect As String = "SELECT " & _
            "[fldProductSelectionIndex], " & _
            "[fldProductSelectionCode], " & _
            "[fldProductSelectionDescription] " & _
            "FROM [ProductSelection]"

            ' No transaction is passed, so if scConnection has a pending local transaction
            ' SqlClient rejects the command; the transaction overloads cover that case.
            Using scCommand As New SqlCommand(strSQLSelect, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Execute the Query
                    sdaAdapter.Fill(dsDataSet, "ProductSelection")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbProductSelection.Fill: " & _
                "Error retrieving data from table ""ProductSelection"": " & _
                Ex.Message, Ex)
        End Try
    End Sub


    ''' <summary>
    ''' Ordered load of all rows over the caller's connection; connection ownership and transaction
    ''' rules are the same as in the Fill overload taking a SqlConnection.
    ''' </summary>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection)

        Try
            'SQL select statement
            Dim strSQLSelect As String = "SELECT " & _
            "[fldProductSelectionIndex], " & _
            "[fldProductSelectionCode], " & _
            "[fldProductSelectionDescription] " & _
            "FROM [ProductSelection]" & _
            " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSQLSelect, scConnection)
                scCommand.CommandTimeout = 30
                ' Ordering is done by the server, so rows are added to a new ProductSelection
                ' table in the order the query returns them.
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    'Execute the Query
                    sdaAdapter.Fill(dsDataSet, "ProductSelection")
                End Using
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbProductSelection.Fill: " & _
                "Error retrieving data from table ""ProductSelection"": " & _
                Ex.Message, Ex)
        End Try
    End Sub
End Class
