' Reads rows of the OrdersExtension table into the typed row, table and dataset classes, through
' Shared methods that differ in return shape, filter style and whether they sort. Each method
' builds a SELECT over the same three columns and opens its own connection from
' Connection.RalbetoConnectionString. It runs the query through a SqlDataAdapter with a 15-second
' timeout and disposes the connection before returning. Filters come either from a single
' OrderExtensionID or from caller-supplied SqlParameters whose names, minus the '@', also serve as
' column names. The Like variants compare string values with LIKE, the others use equality, and
' any failure other than a thread abort reaches the caller as an ApplicationException wrapping the
' original.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbOrdersExtension

    ''' <summary>
    ''' Returns the first row the filtered query yields, or Nothing when no row matches. No ORDER BY
    ''' is added, so with several matches the row picked depends on the order the server returns
    ''' them in. With no parameters there is no WHERE clause, and the first row of the whole table
    ''' comes back.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDrOrdersExtension

        Dim drRow As clsRalbetoDrOrdersExtension = Nothing

        Try
            Dim strSelect As String
            Dim asCriteria As New List(Of String)
            Dim spParam As System.Data.SqlClient.SqlParameter

            ' Fill maps result columns to the typed table's columns by name, so this list must
            ' stay in step with clsRalbetoDtOrdersExtension.
            strSelect = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension]"

            ' Each parameter name serves as both the column name and the placeholder:
            ' "@OrderSource" gives "[OrderSource]" and "@OrderSource". A name that matches no
            ' column therefore makes the query fail when it runs.
            For Each spParam In aspParams
                ' This check runs inside the Try, so its exception is caught by the general
                ' handler below and wrapped again with the method's error prefix.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values get LIKE so callers can pass wildcards, e.g. @OrderSource = "WEB%"
                ' yields "[OrderSource] LIKE @OrderSource". A Nothing or DBNull value is not a
                ' String and takes the equality branch, as numbers do.
                If TypeOf (spParam.Value) Is String Then
                    ' Trim strips '@' from both ends of the name, not only the leading one, while
                    ' the placeholder keeps the name exactly as given.
                    asCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    asCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Criteria are joined with AND, so @OrderID = 5 and @OrderSource = "W%" give "WHERE
            ' [OrderID] = @OrderID AND [OrderSource] LIKE @OrderSource". An empty list leaves the
            ' statement with no WHERE clause at all.
            If asCriteria.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(asCriteria.ToArray, " AND ")
            End If

            Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSelect, sqlConnection)
                    ' The timeout is in seconds, half the SqlCommand default of 30, and the same
                    ' value is used by every method here.
                    sqlCommand.CommandTimeout = 15

                    ' The caller's own SqlParameter objects are attached to this command. A
                    ' SqlParameter can sit in only one parameter collection, so callers pass fresh
                    ' parameter objects for each call.
                    sqlCommand.Parameters.AddRange(aspParams)

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        ' Filling the typed table is what makes its rows
                        ' clsRalbetoDrOrdersExtension instances, which the DirectCast below
                        ' depends on.
                        Using dtTable As New clsRalbetoDtOrdersExtension
                            sqlDataAdapter.Fill(dtTable)

                            If dtTable.Rows.Count > 0 Then
                                drRow = DirectCast(dtTable.Rows(0), clsRalbetoDrOrdersExtension)
                            End If
                        End Using
                    End Using
                End Using

                sqlConnection.Close()
            End Using
        Catch e As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so that the general handler below does not wrap
            ' it in an ApplicationException.
            Throw
        Catch ex As Exception
            ' The wrapper keeps the original as InnerException and prefixes its message, so
            ' callers get one exception type for connection, SQL and parameter-name errors alike.
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataRow: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try

        ' Nothing here means the query ran and matched no row; every failure throws before
        ' reaching this line.
        Return drRow
    End Function

    ''' <summary>
    ''' Looks up a row by OrderExtensionID and returns the first match, or Nothing if no row has
    ''' that id.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal intOrderExtensionID As Integer) As clsRalbetoDrOrdersExtension

        Dim drRow As clsRalbetoDrOrdersExtension = Nothing

        Try
            Dim strSelect As String

            strSelect = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension] WHERE [OrderExtensionID] = @OrderExtensionID"

            Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSelect, sqlConnection)
                    sqlCommand.CommandTimeout = 15

                    ' AddWithValue infers the parameter type from the Integer argument, so the
                    ' value is sent as an int rather than as text.
                    sqlCommand.Parameters.AddWithValue("@OrderExtensionID", intOrderExtensionID)

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        Using dtTable As New clsRalbetoDtOrdersExtension
                            sqlDataAdapter.Fill(dtTable)

                            If dtTable.Rows.Count > 0 Then
                                drRow = DirectCast(dtTable.Rows(0), clsRalbetoDrOrdersExtension)
                            End If
                        End Using
                    End Using
                End Using

                sqlConnection.Close()
            End Using
        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataRow: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try

        Return drRow
    End Function

    ''' <summary>
    ''' Returns every row of the table, unfiltered and in whatever order the server yields them. An
    ''' empty table, not Nothing, means the table has no rows.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsRalbetoDtOrdersExtension

        Dim dtTable As clsRalbetoDtOrdersExtension

        Try
            Dim strSelect As String

            strSelect = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension]"

            Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSelect, sqlConnection)
                    sqlCommand.CommandTimeout = 15

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        ' The table is created inside the adapter's Using block but is not itself
                        ' in a Using, because it is the value handed back to the caller.
                        dtTable = New clsRalbetoDtOrdersExtension
                        sqlDataAdapter.Fill(dtTable)
                    End Using
                End Using

                sqlConnection.Close()
            End Using
        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataTable: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try

        Return dtTable
    End Function

    ''' <summary>
    ''' Returns all rows, ordered by the text that OrderByTerm produces from strOrderBy. Nothing is
    ''' filtered.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDtOrdersExtension

        Dim dtTable As clsRalbetoDtOrdersExtension

        Try
            Dim strSelect As String

            ' strOrderBy is appended verbatim and must be a valid ORDER BY list, such as
            ' "[OrderID] DESC".
            strSelect = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension] ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSelect, sqlConnection)
                    sqlCommand.CommandTimeout = 15

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        dtTable = New clsRalbetoDtOrdersExtension
                        sqlDataAdapter.Fill(dtTable)
                    End Using
                End Using

                sqlConnection.Close()
            End Using
        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataTable: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try

        Return dtTable
    End Function

    ''' <summary>
    ''' Unlike the Like variants, every criterion here is an equality test, even for strings, so
    ''' "WEB%" matches only that literal text. Called with no parameters, it returns every row.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDtOrdersExtension

        Dim dtTable As clsRalbetoDtOrdersExtension

        Try
            Dim strSelect As String
            Dim asCriteria As New List(Of String)
            Dim spParam As System.Data.SqlClient.SqlParameter

            strSelect = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The column and placeholder both come from the parameter name, e.g. "@OrderID"
                ' gives "[OrderID] = @OrderID".
                asCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If asCriteria.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(asCriteria.ToArray, " AND ")
            End If

            Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSelect, sqlConnection)
                    sqlCommand.CommandTimeout = 15

                    ' The placeholders written into the WHERE text are resolved against these
                    ' parameters by name, so each name must match its placeholder exactly.
                    sqlCommand.Parameters.AddRange(aspParams)

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        dtTable = New clsRalbetoDtOrdersExtension
                        sqlDataAdapter.Fill(dtTable)
                    End Using
                End Using

                sqlConnection.Close()
            End Using
        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataTable: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try

        Return dtTable
    End Function

    ''' <summary>
    ''' Applies the same equality filter as GetDataTable with parameters, then sorts the result by
    ''' the given ORDER BY text.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDtOrdersExtension

        Dim dtTable As clsRalbetoDtOrdersExtension

        Try
            Dim strSelect As String
            Dim asCriteria As New List(Of String)
            Dim spParam As System.Data.SqlClient.SqlParameter

            strSelect = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                asCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If asCriteria.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(asCriteria.ToArray, " AND ")
            End If

            ' ORDER BY has to follow WHERE, so it is appended only after the criteria have been
            ' joined. With no parameters it follows FROM directly.
            strSelect = strSelect & " ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSelect, sqlConnection)
                    sqlCommand.CommandTimeout = 15

                    sqlCommand.Parameters.AddRange(aspParams)

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        dtTable = New clsRalbetoDtOrdersExtension
                        sqlDataAdapter.Fill(dtTable)
                    End Using
                End Using

                sqlConnection.Close()
            End Using
        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataTable: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try

        Return dtTable
    End Function

    ''' <summary>
    ''' Returns all matching rows, using LIKE for string values and equality for everything else, in
    ''' no set order.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDtOrdersExtension

        Dim dtTable As clsRalbetoDtOrdersExtension

        Try
            Dim strSelect As String
            Dim asCriteria As New List(Of String)
            Dim spParam As System.Data.SqlClient.SqlParameter

            strSelect = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A string without % or _ matches much as it would under equality. With wildcards,
                ' "W_B" lets any single character fill the _ position, and "W%" matches any text
                ' that starts with W.
                If TypeOf (spParam.Value) Is String Then
                    asCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    asCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If asCriteria.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(asCriteria.ToArray, " AND ")
            End If

            Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSelect, sqlConnection)
                    sqlCommand.CommandTimeout = 15

                    ' As in the other parameter-driven methods, these objects must carry the exact
                    ' names used in the criteria built above.
                    sqlCommand.Parameters.AddRange(aspParams)

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        dtTable = New clsRalbetoDtOrdersExtension
                        sqlDataAdapter.Fill(dtTable)
                    End Using
                End Using

                sqlConnection.Close()
            End Using
        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataTable: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try

        Return dtTable
    End Function

    ''' <summary>
    ''' Applies the LIKE-or-equality filter of GetDataTableLike, then sorts the result by the given
    ''' ORDER BY text.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDtOrdersExtension

        Dim dtTable As clsRalbetoDtOrdersExtension

        Try
            Dim strSelect As String
            Dim asCriteria As New List(Of String)
            Dim spParam As System.Data.SqlClient.SqlParameter

            strSelect = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf (spParam.Value) Is String Then
                    asCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    asCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If asCriteria.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(asCriteria.ToArray, " AND ")
            End If

            ' Appended after the WHERE clause when criteria exist, otherwise straight after FROM,
            ' so one call shape serves both filtered and unfiltered sorts.
            strSelect = strSelect & " ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSelect, sqlConnection)
                    sqlCommand.CommandTimeout = 15

                    sqlCommand.Parameters.AddRange(aspParams)

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        dtTable = New clsRalbetoDtOrdersExtension
                        sqlDataAdapter.Fill(dtTable)
                    End Using
                End Using

                sqlConnection.Close()
            End Using
        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataTable: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try

        Return dtTable
    End Function

    ''' <summary>
    ''' Returns the rows whose OrderExtensionID equals the argument as a table rather than a single
    ''' row. The table is empty, not Nothing, when no row matches.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal intOrderExtensionID As Integer) As clsRalbetoDtOrdersExtension

        Dim dtTable As clsRalbetoDtOrdersExtension

        Try
            Dim strSelect As String

            strSelect = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension] WHERE [OrderExtensionID] = @OrderExtensionID"

            Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSelect, sqlConnection)
                    sqlCommand.CommandTimeout = 15

                    ' The name here must match the @OrderExtensionID placeholder in the statement
                    ' text above.
                    sqlCommand.Parameters.AddWithValue("@OrderExtensionID", intOrderExtensionID)

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        dtTable = New clsRalbetoDtOrdersExtension
                        sqlDataAdapter.Fill(dtTable)
                    End Using
                End Using

                sqlConnection.Close()
            End Using
        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataTable: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try

        Return dtTable
    End Function

    ''' <summary>
    ''' Sorts the rows that match one OrderExtensionID. The ordering only has an effect when more
    ''' than one row shares that id.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intOrderExtensionID As Integer) As clsRalbetoDtOrdersExtension

        Dim dtTable As clsRalbetoDtOrdersExtension

        Try
            Dim strSelect As String

            ' The WHERE and ORDER BY parts are concatenated in the order SQL requires, with the
            ' parameter kept as a placeholder rather than being written into the text.
            strSelect = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension]" & _
                        " WHERE [OrderExtensionID] = @OrderExtensionID" & _
                        " ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSelect, sqlConnection)
                    sqlCommand.CommandTimeout = 15

                    sqlCommand.Parameters.AddWithValue("@OrderExtensionID", intOrderExtensionID)

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        dtTable = New clsRalbetoDtOrdersExtension
                        sqlDataAdapter.Fill(dtTable)
                    End Using
                End Using

                sqlConnection.Close()
            End Using
        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataTable: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try

        Return dtTable
    End Function

    ''' <summary>
    ''' Fills a new typed dataset with every row of the table and returns it.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsRalbetoDsOrdersExtension

        Dim dsDataSet As clsRalbetoDsOrdersExtension

        Try
            Dim strSelect As String

            strSelect = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension]"

            Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSelect, sqlConnection)
                    sqlCommand.CommandTimeout = 15

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        dsDataSet = New clsRalbetoDsOrdersExtension
                        ' Fill puts the rows into the dataset table named "OrdersExtension" and
                        ' creates that table if the dataset has none by that name, so callers look
                        ' the rows up under this name.
                        sqlDataAdapter.Fill(dsDataSet, "OrdersExtension")
                    End Using
                End Using

                sqlConnection.Close()
            End Using
        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataSet: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try

        Return dsDataSet
    End Function

    ''' <summary>
    ''' Returns a dataset holding all rows, ordered by the text OrderByTerm produces from
    ''' strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsOrdersExtension

        Dim dsDataSet As clsRalbetoDsOrdersExtension

        Try
            Dim strSelect As String

            strSelect = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension]" & _
                        " ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSelect, sqlConnection)
                    sqlCommand.CommandTimeout = 15

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        dsDataSet = New clsRalbetoDsOrdersExtension
                        ' Uses the same table name as the other dataset methods, so callers read
                        ' the result the same way.
                        sqlDataAdapter.Fill(dsDataSet, "OrdersExtension")
                    End Using
                End Using

                sqlConnection.Close()
            End Using
        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataSet: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try

        Return dsDataSet
    End Function

    ''' <summary>
    ''' Dataset form of the equality-filtered GetDataTable: every criterion uses "=", and no
    ''' parameters means every row.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDsOrdersExtension

        Dim dsDataSet As clsRalbetoDsOrdersExtension

        Try
            Dim strSelect As String
            Dim asCriteria As New List(Of String)
            Dim spParam As System.Data.SqlClient.SqlParameter

            strSelect = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Equality even for string values, so wildcard characters in a value are compared
                ' literally.
                asCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If asCriteria.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(asCriteria.ToArray, " AND ")
            End If

            Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSelect, sqlConnection)
                    sqlCommand.CommandTimeout = 15

                    ' Each placeholder in the WHERE text is bound to the caller's parameter object
                    ' of the same name.
                    sqlCommand.Parameters.AddRange(aspParams)

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        dsDataSet = New clsRalbetoDsOrdersExtension
                        sqlDataAdapter.Fill(dsDataSet, "OrdersExtension")
                    End Using
                End Using

                sqlConnection.Close()
            End Using
        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataSet: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try

        Return dsDataSet
    End Function

    ''' <summary>
    ''' Dataset form of the equality filter followed by a sort; ORDER BY is appended after any WHERE
    ''' clause.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDsOrdersExtension

        Dim dsDataSet As clsRalbetoDsOrdersExtension

        Try
            Dim strSelect As String
            Dim asCriteria As New List(Of String)
            Dim spParam As System.Data.SqlClient.SqlParameter

            strSelect = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                asCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If asCriteria.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(asCriteria.ToArray, " AND ")
            End If

            ' Placed after the joined criteria because SQL requires ORDER BY to come after WHERE.
            strSelect = strSelect & " ORDER BY " & OrderByTerm(strOrderBy)

            Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSelect, sqlConnection)
                    sqlCommand.CommandTimeout = 15

                    sqlCommand.Parameters.AddRange(aspParams)

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        dsDataSet = New clsRalbetoDsOrdersExtension
                        ' Rows land in the dataset table named "OrdersExtension", just as in the
                        ' unsorted dataset methods.
                        sqlDataAdapter.Fill(dsDataSet, "OrdersExtension")
                    End Using
                End Using

                sqlConnection.Close()
            End Using
        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataSet: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try

        Return dsDataSet
    End Function

    ''' <summary>
    ''' Dataset form of GetDataTableLike: string values are matched with LIKE, other values with
    ''' equality, and no parameters returns every row.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsRalbetoDsOrdersExtension

        Dim dsDataSet As clsRalbetoDsOrdersExtension

        Try
            Dim strSelect As String
            Dim asCriteria As New List(Of String)
            Dim spParam As System.Data.SqlClient.SqlParameter

            strSelect = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A Nothing or DBNull value is not a String, so it falls to the equality branch.
                If TypeOf (spParam.Value) Is String Then
                    asCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    asCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If asCriteria.Count > 0 Then
                strSelect = strSelect & " WHERE " & Join(asCriteria.ToArray, " AND ")
            End If

            Using sqlConnection As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSelect, sqlConnection)
                    sqlCommand.CommandTimeout = 15

                    sqlCommand.Parameters.AddRange(aspParams)

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        dsDataSet = New clsRalbetoDsOrdersExtension
                        ' The rows go to the dataset table named "OrdersExtension", which Fill
                        ' creates if the dataset lacks it.
                        sqlDataAdapter.Fill(dsDataSet, "OrdersExtension")
                    End Using
                End Using

                sqlConnection.Close()
            End Using
        Catch e As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataSet: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try

        ' The dataset is returned only after Fill has succeeded; any earlier failure leaves
        ' through the wrapped exception instead.
        Return dsDataSet
    End Function

End Class
