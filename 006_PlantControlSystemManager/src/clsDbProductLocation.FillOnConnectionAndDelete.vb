Imports System.Data.SqlClient
Imports System.Text.RegularExpressions


Partial Friend NotInheritable Class clsDbProductLocation

#Region "clsDbProductLocation: SQL SELECT Command Methods"

    ''' <summary>
    ''' Ensure the ORDER BY text holds only column names, brackets, commas and sort keywords.
    ''' </summary>
    ''' <param name="strOrderBy">Comma-delimited list of columns used to order rows returned</param>
    Private Shared Function CheckedOrderBy(ByVal strOrderBy As String) As String
        ' Nothing skips the pattern test, because Regex.IsMatch throws ArgumentNullException
        ' on a null input. The pattern allows only column names, each with an optional ASC or
        ' DESC. So "[fldProductLocationDescription] DESC,
        ' ProductLocation.fldProductLocationID" passes, while text holding a semicolon, quote,
        ' dash, parenthesis or "@" is rejected.
        If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' This throw happens inside the caller's Try. The caller therefore reports it
            ' wrapped in its own retrieval ApplicationException, with this exception as the
            ' inner one, and no query is sent.
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
        ' The text comes back unchanged, with no brackets added. Column names must already be
        ' written as the query should read them.
        Return OrderByTerm(strOrderBy)
    End Function

    ''' <summary>
    ''' Retrieve all rows from the "ProductLocation" table.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object to fill</param>
    ''' <param name="scConnection">SQL Connection object</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
        Try
            Dim strSql As String
            ' Every overload selects these three columns in this order, so results from any of
            ' them fit the same "ProductLocation" DataTable.
            strSql = "SELECT [fldProductLocationID], " _
                & "[fldProductLocationDescription], " _
                & "[fldProductLocationActive] " _
                & "FROM [ProductLocation]"

            Using scCommand As New SqlCommand(strSql, scConnection)
                ' Thirty seconds; a slower query raises SqlException, which reaches the
                ' handler below.
                scCommand.CommandTimeout = 30
                Using sdaAdapater As New SqlDataAdapter(scCommand)
                    ' Fill opens a closed connection for the call and closes it again, but
                    ' leaves an already open connection open. Rows go into the DataSet table
                    ' named "ProductLocation", which is created if missing. Repeated calls add
                    ' to the rows already there, or refresh matching rows when the table has a
                    ' primary key.
                    sdaAdapater.Fill(dsDataSet, "ProductLocation")
                End Using
            End Using

        Catch UnusedExceptionVariable As Threading.ThreadAbortException
            ' Rethrowing keeps a thread abort as its own type instead of letting the general
            ' handler below wrap it in ApplicationException. The runtime would raise it again
            ' at the end of the catch anyway.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped with the table name and the original message, and
            ' the original is kept as the inner exception. This includes a command that runs
            ' past the 30-second timeout.
            Throw New ApplicationException("clsDbProductLocation.Fill: Error retrieving data from table " & Chr(34) & "ProductLocation" & Chr(34) _
                & ": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieve rows from the "ProductLocation" table using the specified order.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object to fill</param>
    ''' <param name="strOrderBy">Comma-delimited list of columns used to order rows returned</param>
    ''' <param name="scConnection">SQL Connection object</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection)
        Try
            Dim strSql As String
            strSql = "SELECT [fldProductLocationID], " _
                & "[fldProductLocationDescription], " _
                & "[fldProductLocationActive] " _
                & "FROM [ProductLocation]" _
                & " ORDER BY " & CheckedOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapater As New SqlDataAdapter(scCommand)
                    sdaAdapater.Fill(dsDataSet, "ProductLocation")
                End Using
            End Using

        Catch UnusedExceptionVariable As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.Fill: Error retrieving data from table " & Chr(34) & "ProductLocation" & Chr(34) _
                & ": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieve rows from the "ProductLocation" table using the specified filter.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object to fill</param>
    ''' <param name="scConnection">SQL Connection object</param>
    ''' <param name="aspParams">Array of SQL parameters</param>
    ''' <remarks>This one uses an "="-type test</remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSql As String
            Dim colWhere As New List(Of String)
            Dim spParam As SqlParameter

            'Use this line for Fill All
            strSql = "SELECT [fldProductLocationID], " _
                & "[fldProductLocationDescription], " _
                & "[fldProductLocationActive] " _
                & "FROM [ProductLocation]"

            For Each spParam In aspParams
                ' The column name is taken from the parameter name, so
                ' "@fldProductLocationActive" yields "[fldProductLocationActive] =
                ' @fldProductLocationActive". A name without "@" is refused here, before any
                ' SQL is sent. A Nothing entry in the array fails on this line and is reported
                ' wrapped like any other error.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                        & spParam.ParameterName)
                End If
                ' Trim removes "@" from both ends of the name. The bracketed form is the
                ' column SQL Server compares, and the untouched name is the placeholder the
                ' value binds to.
                colWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If colWhere.Count > 0 Then
                ' Conditions are joined with AND, so a row must match every parameter. With no
                ' parameters there is no WHERE clause and every row is read.
                strSql &= " WHERE " & Join(colWhere.ToArray(), " AND ")
            End If
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' The caller's own SqlParameter objects are added here. Their names must match
                ' the placeholders built above, one for one.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapater As New SqlDataAdapter(scCommand)
                    sdaAdapater.Fill(dsDataSet, "ProductLocation")
                End Using
            End Using

        Catch UnusedExceptionVariable As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.Fill: Error retrieving data from table " & Chr(34) _
                & "ProductLocation" & Chr(34) & ": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieve rows from the "ProductLocation" table using the specified filter and order.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object to fill</param>
    ''' <param name="strOrderBy">Comma-delimited list of columns used to order rows returned</param>
    ''' <param name="scConnection">SQL Connection object</param>
    ''' <param name="aspParams">Array of SQL parameters</param>
    ''' <remarks>This one uses an "="-type test</remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSql As String
            Dim colWhere As New List(Of String)
            Dim spParam As SqlParameter

            'Use this line for Fill All
            strSql = "SELECT [fldProductLocationID], " _
                & "[fldProductLocationDescription], " _
                & "[fldProductLocationActive] " _
                & "FROM [ProductLocation]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                        & spParam.ParameterName)
                End If
                ' Each parameter becomes a bracketed column test, as in the unsorted overload.
                colWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If colWhere.Count > 0 Then
                strSql &= " WHERE " & Join(colWhere.ToArray(), " AND ")
            End If
            ' ORDER BY must follow WHERE, so the sort text is appended only after the filter
            ' conditions.
            strSql &= " ORDER BY " & CheckedOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapater As New SqlDataAdapter(scCommand)
                    sdaAdapater.Fill(dsDataSet, "ProductLocation")
                End Using
            End Using

        Catch UnusedExceptionVariable As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.Fill: Error retrieving data from table " & Chr(34) _
                & "ProductLocation" & Chr(34) & ": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Retrieve rows from the "ProductLocation" table using the specified filter.
    ''' Use a "LIKE"-type test if column is a string type.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object to fill</param>
    ''' <param name="scConnection">SQL Connection object</param>
    ''' <param name="aspParams">Array of SQL parameters</param>
    ''' <remarks>This one uses a "LIKE"-type test if column is a string type</remarks>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSql As String
            Dim colWhere As New List(Of String)
            Dim spParam As SqlParameter

            'Use this line for Fill All
            strSql = "SELECT [fldProductLocationID], " _
                & "[fldProductLocationDescription], " _
                & "[fldProductLocationActive] " _
                & "FROM [ProductLocation]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                        & spParam.ParameterName)
                End If
                ' Only a value that is a String at call time gets LIKE. The caller supplies
                ' any "%" or "_" wildcards; without them the whole value must match. Numbers,
                ' dates and booleans keep "=", and so does a value of Nothing, since TypeOf
                ' Nothing Is String is False.
                If TypeOf (spParam.Value) Is String Then
                    colWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " _
                        & spParam.ParameterName)
                Else
                    colWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " _
                        & spParam.ParameterName)
                End If
            Next
            If colWhere.Count > 0 Then
                ' Every condition must hold, whether it is LIKE or "=". An empty array reads
                ' the whole table.
                strSql &= " WHERE " & Join(colWhere.ToArray(), " AND ")
            End If
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapater As New SqlDataAdapter(scCommand)
                    sdaAdapater.Fill(dsDataSet, "ProductLocation")
                End Using
            End Using

        Catch UnusedExceptionVariable As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.Fill: Error retrieving data from table " & Chr(34) _
                & "ProductLocation" & Chr(34) & ": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieve rows from the "ProductLocation" table using the specified filter and order.
    ''' Use a "LIKE"-type test if column is a string type.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object to fill</param>
    ''' <param name="strOrderBy">Comma-delimited list of columns used to order rows returned</param>
    ''' <param name="scConnection">SQL Connection object</param>
    ''' <param name="aspParams">Array of SQL parameters</param>
    ''' <remarks>This one uses a "LIKE"-type test if column is a string type</remarks>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSql As String
            Dim colWhere As New List(Of String)
            Dim spParam As SqlParameter

            'Use this line for Fill All
            strSql = "SELECT [fldProductLocationID], " _
                & "[fldProductLocationDescription], " _
                & "[fldProductLocationActive] " _
                & "FROM [ProductLocation]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                        & spParam.ParameterName)
                End If
                ' String values get LIKE and all others get "=", as in FillLike.
                If TypeOf (spParam.Value) Is String Then
                    colWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " _
                        & spParam.ParameterName)
                Else
                    colWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " _
                        & spParam.ParameterName)
                End If
            Next
            If colWhere.Count > 0 Then
                strSql &= " WHERE " & Join(colWhere.ToArray(), " AND ")
            End If
            ' ORDER BY is appended after the WHERE clause; rejected sort text throws before
            ' the command is built.
            strSql &= " ORDER BY " & CheckedOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapater As New SqlDataAdapter(scCommand)
                    sdaAdapater.Fill(dsDataSet, "ProductLocation")
                End Using
            End Using

        Catch UnusedExceptionVariable As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.Fill: Error retrieving data from table " & Chr(34) _
                & "ProductLocation" & Chr(34) & ": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Retrieve a single row from the "ProductLocation" table with the specified primary key.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object to fill</param>
    ''' <param name="scConnection">SQL Connection object</param>
    ''' <param name="lngfldProductLocationID">Value for column fldProductLocationID to use in WHERE clause to filter rows</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
        ByVal lngfldProductLocationID As Long)

        Try
            Dim strSql As String
            strSql = "SELECT [fldProductLocationID], " _
                & "[fldProductLocationDescription], " _
                & "[fldProductLocationActive] " _
                & "FROM [ProductLocation]" _
                & " WHERE [fldProductLocationID] = @fldProductLocationID"

            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' AddWithValue with a Long sends the ID as a bigint parameter.
                scCommand.Parameters.AddWithValue("@fldProductLocationID", lngfldProductLocationID)
                Using sdaAdapater As New SqlDataAdapter(scCommand)
                    sdaAdapater.Fill(dsDataSet, "ProductLocation")
                End Using
            End Using

        Catch UnusedExceptionVariable As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.Fill: Error retrieving data from table " & Chr(34) & "ProductLocation" & Chr(34) _
                & ": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieve a single row from the "ProductLocation" table with the specified primary key.
    ''' The resulting rows are returned in the specified order.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object to fill</param>
    ''' <param name="strOrderBy">Comma-delimited list of columns used to order rows returned</param>
    ''' <param name="scConnection">SQL Connection object</param>
    ''' <param name="lngfldProductLocationID">Value for column fldProductLocationID to use in WHERE clause to filter rows</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, ByVal lngfldProductLocationID As Long)

        Try
            Dim strSql As String
            strSql = "SELECT [fldProductLocationID], " _
                & "[fldProductLocationDescription], " _
                & "[fldProductLocationActive] " _
                & "FROM [ProductLocation]" _
                & " WHERE [fldProductLocationID] = @fldProductLocationID" _
                & " ORDER BY " & CheckedOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' The ID is sent as a bigint parameter, never placed in the SQL text.
                scCommand.Parameters.AddWithValue("@fldProductLocationID", lngfldProductLocationID)
                Using sdaAdapater As New SqlDataAdapter(scCommand)
                    sdaAdapater.Fill(dsDataSet, "ProductLocation")
                End Using
            End Using

        Catch UnusedExceptionVariable As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.Fill: Error retrieving data from table " & Chr(34) & "ProductLocation" & Chr(34) _
                & ": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieve all rows from the "ProductLocation" table.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object to fill</param>
    ''' <param name="scConnection">SQL Connection object</param>
    ''' <param name="stTransaction">SQL Transaction to participate in</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction)

        Try
            Dim strSql As String
            strSql = "SELECT [fldProductLocationID], " _
                & "[fldProductLocationDescription], " _
                & "[fldProductLocationActive] " _
                & "FROM [ProductLocation]"

            ' SqlClient refuses a command that lacks the transaction while a local transaction
            ' is pending on its connection, so stTransaction is attached here. It must belong
            ' to scConnection, which stays open for the transaction's life.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapater As New SqlDataAdapter(scCommand)
                    sdaAdapater.Fill(dsDataSet, "ProductLocation")
                End Using
            End Using

        Catch UnusedExceptionVariable As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.Fill: Error retrieving data from table " & Chr(34) & "ProductLocation" & Chr(34) _
                & ": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieve rows from the "ProductLocation" table using the specified order.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object to fill</param>
    ''' <param name="strOrderBy">Comma-delimited list of columns used to order rows returned</param>
    ''' <param name="scConnection">SQL Connection object</param>
    ''' <param name="stTransaction">SQL Transaction to participate in</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

        Try
            Dim strSql As String
            strSql = "SELECT [fldProductLocationID], " _
                & "[fldProductLocationDescription], " _
                & "[fldProductLocationActive] " _
                & "FROM [ProductLocation]" _
                & " ORDER BY " & CheckedOrderBy(strOrderBy)
            ' The command carries stTransaction, so the read sees that transaction's
            ' uncommitted changes.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapater As New SqlDataAdapter(scCommand)
                    sdaAdapater.Fill(dsDataSet, "ProductLocation")
                End Using
            End Using

        Catch UnusedExceptionVariable As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.Fill: Error retrieving data from table " & Chr(34) & "ProductLocation" & Chr(34) _
                & ": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieve rows from the "ProductLocation" table using the specified filter.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object to fill</param>
    ''' <param name="scConnection">SQL Connection object</param>
    ''' <param name="stTransaction">SQL Transaction to participate in</param>
    ''' <param name="aspParams">Array of SQL parameters</param>
    ''' <remarks>This one uses an "="-type test</remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSql As String
            Dim colWhere As New List(Of String)
            Dim spParam As SqlParameter

            'Use this line for Fill All
            strSql = "SELECT [fldProductLocationID], " _
                & "[fldProductLocationDescription], " _
                & "[fldProductLocationActive] " _
                & "FROM [ProductLocation]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                        & spParam.ParameterName)
                End If
                ' Each parameter becomes a bracketed column test, as in the overload without a
                ' transaction.
                colWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If colWhere.Count > 0 Then
                strSql &= " WHERE " & Join(colWhere.ToArray(), " AND ")
            End If
            ' The command carries stTransaction, so the filter also sees rows changed earlier
            ' in that transaction.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapater As New SqlDataAdapter(scCommand)
                    sdaAdapater.Fill(dsDataSet, "ProductLocation")
                End Using
            End Using

        Catch UnusedExceptionVariable As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.Fill: Error retrieving data from table " & Chr(34) _
                & "ProductLocation" & Chr(34) & ": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieve rows from the "ProductLocation" table using the specified filter and order.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object to fill</param>
    ''' <param name="strOrderBy">Comma-delimited list of columns used to order rows returned</param>
    ''' <param name="scConnection">SQL Connection object</param>
    ''' <param name="stTransaction">SQL Transaction to participate in</param>
    ''' <param name="aspParams">Array of SQL parameters</param>
    ''' <remarks>This one uses an "="-type test</remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSql As String
            Dim colWhere As New List(Of String)
            Dim spParam As SqlParameter

            'Use this line for Fill All
            strSql = "SELECT [fldProductLocationID], " _
                & "[fldProductLocationDescription], " _
                & "[fldProductLocationActive] " _
                & "FROM [ProductLocation]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                        & spParam.ParameterName)
                End If
                ' Each parameter becomes a bracketed column test, as in the overload without a
                ' transaction.
                colWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If colWhere.Count > 0 Then
                strSql &= " WHERE " & Join(colWhere.ToArray(), " AND ")
            End If
            ' ORDER BY is appended last, after the WHERE clause.
            strSql &= " ORDER BY " & CheckedOrderBy(strOrderBy)
            ' The command carries stTransaction, as required while it is pending on the
            ' connection.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapater As New SqlDataAdapter(scCommand)
                    sdaAdapater.Fill(dsDataSet, "ProductLocation")
                End Using
            End Using

        Catch UnusedExceptionVariable As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.Fill: Error retrieving data from table " & Chr(34) _
                & "ProductLocation" & Chr(34) & ": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Retrieve rows from the "ProductLocation" table using the specified filter.
    ''' Use a "LIKE"-type test if column is a string type.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object to fill</param>
    ''' <param name="scConnection">SQL Connection object</param>
    ''' <param name="stTransaction">SQL Transaction to participate in</param>
    ''' <param name="aspParams">Array of SQL parameters</param>
    ''' <remarks>This one uses a "LIKE"-type test if column is a string type</remarks>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSql As String
            Dim colWhere As New List(Of String)
            Dim spParam As SqlParameter

            'Use this line for Fill All
            strSql = "SELECT [fldProductLocationID], " _
                & "[fldProductLocationDescription], " _
                & "[fldProductLocationActive] " _
                & "FROM [ProductLocation]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                        & spParam.ParameterName)
                End If
                ' String values get LIKE and all others get "=". The caller supplies any
                ' wildcards.
                If TypeOf (spParam.Value) Is String Then
                    colWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " _
                        & spParam.ParameterName)
                Else
                    colWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " _
                        & spParam.ParameterName)
                End If
            Next
            If colWhere.Count > 0 Then
                strSql &= " WHERE " & Join(colWhere.ToArray(), " AND ")
            End If
            ' The command carries stTransaction, as required while it is pending on the
            ' connection.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapater As New SqlDataAdapter(scCommand)
                    sdaAdapater.Fill(dsDataSet, "ProductLocation")
                End Using
            End Using

        Catch UnusedExceptionVariable As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.Fill: Error retrieving data from table " & Chr(34) _
                & "ProductLocation" & Chr(34) & ": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieve rows from the "ProductLocation" table using the specified filter and order.
    ''' Use a "LIKE"-type test if column is a string type.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object to fill</param>
    ''' <param name="strOrderBy">Comma-delimited list of columns used to order rows returned</param>
    ''' <param name="scConnection">SQL Connection object</param>
    ''' <param name="stTransaction">SQL Transaction to participate in</param>
    ''' <param name="aspParams">Array of SQL parameters</param>
    ''' <remarks>This one uses a "LIKE"-type test if column is a string type</remarks>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSql As String
            Dim colWhere As New List(Of String)
            Dim spParam As SqlParameter

            'Use this line for Fill All
            strSql = "SELECT [fldProductLocationID], " _
                & "[fldProductLocationDescription], " _
                & "[fldProductLocationActive] " _
                & "FROM [ProductLocation]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                        & spParam.ParameterName)
                End If
                ' String values get LIKE and all others get "=". The caller supplies any
                ' wildcards.
                If TypeOf (spParam.Value) Is String Then
                    colWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " _
                        & spParam.ParameterName)
                Else
                    colWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " _
                        & spParam.ParameterName)
                End If
            Next
            If colWhere.Count > 0 Then
                strSql &= " WHERE " & Join(colWhere.ToArray(), " AND ")
            End If
            ' ORDER BY is appended last, after the WHERE clause.
            strSql &= " ORDER BY " & CheckedOrderBy(strOrderBy)
            ' The command carries stTransaction, as required while it is pending on the
            ' connection.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapater As New SqlDataAdapter(scCommand)
                    sdaAdapater.Fill(dsDataSet, "ProductLocation")
                End Using
            End Using

        Catch UnusedExceptionVariable As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.Fill: Error retrieving data from table " & Chr(34) _
                & "ProductLocation" & Chr(34) & ": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Retrieve a single row from the "ProductLocation" table with the specified primary key.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet object to fill</param>
    ''' <param name="scConnection">SQL Connection object</param>
    ''' <param name="stTransaction">SQL Transaction to participate in</param>
    ''' <param name="lngfldProductLocationID">Value for column fldProductLocationID to use in WHERE clause to filter rows</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, ByVal lngfldProductLocationID As Long)

        Try
            Dim strSql As String
            strSql = "SELECT [fldProductLocationID], " _
                & "[fldProductLocationDescription], " _
                & "[fldProductLocationActive] " _
                & "FROM [ProductLocation]" _
                & " WHERE [fldProductLocationID] = @fldProductLocationID"

            ' The command carries stTransaction, so the row is read as the transaction
            ' currently sees it.
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The ID is sent as a bigint parameter, never placed in the SQL text.
                scCommand.Parameters.AddWithValue("@fldProductLocationID", lngfldProductLocationID)
                Using sdaAdapater As New SqlDataAdapter(scCommand)
                    sdaAdapater.Fill(dsDataSet, "ProductLocation")
                End Using
            End Using

        Catch UnusedExceptionVariable As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.Fill: Error retrieving data from table " & Chr(34) & "ProductLocation" & Chr(34) _
                & ": " & ex.Message, ex)
        End Try
    End Sub

#End Region


#Region "clsDbProductLocation: SQL DELETE Command Methods"

    ''' <summary>
    ''' Delete row from the "ProductLocation" table with the specified primary key.
    ''' </summary>
    ''' <param name="lngfldProductLocationID">Value for column fldProductLocationID to use in WHERE clause to filter rows</param>
    Friend Shared Sub Delete(ByVal lngfldProductLocationID As Long)
        Try
            Dim strSql As String
            strSql = "DELETE FROM [ProductLocation]" _
                & " WHERE [fldProductLocationID] = @fldProductLocationID"

            ' This overload opens its own connection. The delete therefore runs outside any
            ' transaction the caller holds and is committed on its own as soon as it executes.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The ID is sent as a bigint parameter, never placed in the SQL text.
                    scCommand.Parameters.AddWithValue("@fldProductLocationID", lngfldProductLocationID)
                    ' The affected row count is not read, so an ID with no matching row
                    ' completes without error.
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch UnusedExceptionVariable As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.Delete: " _
                & "Error deleting data from table " & Chr(34) _
                & "ProductLocation" & Chr(34) & ": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Delete rows from the "ProductLocation" table using the specified filters.
    ''' </summary>
    ''' <param name="aspParams">Array of SQL parameters</param>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim colWhere As New List(Of String)
            Dim spParam As SqlParameter

            'Use this line for deleting all records
            strSql = "DELETE FROM [ProductLocation]"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' The connection is opened before the parameter names are checked. A refused
                ' name still leaves through the Using block, which disposes the connection.
                scConnection.Open()

                For Each spParam In aspParams
                    If Not spParam.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                            & spParam.ParameterName)
                    End If
                    ' The same name-to-column rule as the Fill overloads applies.
                    ' "@fldProductLocationActive" deletes rows where
                    ' [fldProductLocationActive] equals the parameter's value.
                    colWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                Next
                ' With no parameters the statement has no WHERE clause and removes every row
                ' of the table.
                If colWhere.Count > 0 Then
                    strSql &= " WHERE " & Join(colWhere.ToArray(), " AND ")
                End If
                Using scCommand As New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The parameters are attached only after the statement text is complete. A
                    ' name refused above has already thrown by now, so nothing is deleted.
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch UnusedExceptionVariable As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.Delete: " _
                & "Error deleting data from table " & Chr(34) _
                & "ProductLocation" & Chr(34) & ": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Delete row from the "ProductLocation" table with the specified primary key.
    ''' </summary>
    ''' <param name="scConnection">SQL Connection object</param>
    ''' <param name="lngfldProductLocationID">Value for column fldProductLocationID to use in WHERE clause to filter rows</param>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngfldProductLocationID As Long)
        Try
            Dim strSql As String
            strSql = "DELETE FROM [ProductLocation]" _
                & " WHERE [fldProductLocationID] = @fldProductLocationID"

            ' ExecuteNonQuery needs the caller's connection to be open already; unlike the
            ' adapter in the Fill overloads, it does not open it.
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' The ID is sent as a bigint parameter, never placed in the SQL text.
                scCommand.Parameters.AddWithValue("@fldProductLocationID", lngfldProductLocationID)
                ' A missing row is not reported, as in the other delete overloads.
                scCommand.ExecuteNonQuery()
            End Using

        Catch UnusedExceptionVariable As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProductLocation.Delete: " _
                & "Error deleting data from table " & Chr(34) _
                & "ProductLocation" & Chr(34) & ": " & ex.Message, ex)
        End Try
    End Sub

#End Region

End Class
