' Reads rows of the OrderDetails table into datasets. Every query selects the same thirteen
' columns, and the methods differ only in how the WHERE and ORDER BY clauses are built and which
' connection runs the query. The GetDataSet, GetRecord and Like variants run on a connection and
' transaction the caller supplies, and each returns a new clsDsOrderDetails. The Fill variants
' open their own connection from Connection.PcsConnectionString and load rows into a dataset the
' caller already owns. Parameter-array overloads turn each SqlParameter into a column condition
' named after the parameter, and join the conditions with AND.
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Text.RegularExpressions
Partial Friend NotInheritable Class clsDbOrderDetails

#Region "  Public Functions  "

#Region " Get DataSet "
    ''' <summary>
    ''' Filters by any number of equality conditions and runs on the caller's connection inside the
    ''' caller's transaction, so the read sees changes that transaction has not yet committed. A
    ''' supplied transaction implies the connection is already open; with stTransaction Nothing the
    ''' command runs outside any transaction. Returns a new dataset whose OrderDetails table holds
    ''' the matching rows, and the table is empty when nothing matches.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsOrderDetails
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            ' Holds one condition string per parameter, in the order the parameters were passed.
            Dim arlWhereParams As New List(Of String)

            strSQL = "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails]"

            'Check for WHERE params
            For Each spParam In aspParams
                ' The column name is derived from the parameter name, so the name must start with
                ' '@'. This exception is raised inside the Try, so the caller receives it wrapped
                ' in the ApplicationException built in the Catch below.
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim strips '@' from both ends, so @fldOrderID yields [fldOrderID] =
                ' @fldOrderID. Passing @fldOrderID and @fldProductCode ends the query in WHERE
                ' [fldOrderID] = @fldOrderID AND [fldProductCode] = @fldProductCode. With no
                ' parameters no WHERE is added and every row comes back. A DBNull Value produces =
                ' NULL, which matches no rows under the default ANSI_NULLS behaviour.
                arlWhereParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            'Append WHERE
            If arlWhereParams.Count > 0 Then strSQL &= " WHERE " & Join(arlWhereParams.ToArray, " AND ")

            'Get the records
            Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Thirty seconds per command; a slower query raises a timeout SqlException, which
                ' the Catch then wraps.
                cmdToExecute.CommandTimeout = 30
                ' The same parameter objects give both the column names above and the values here,
                ' so placeholders and parameters always agree. A SqlParameter can belong to only
                ' one parameter collection, so callers need fresh parameter objects for each call.
                cmdToExecute.Parameters.AddRange(aspParams)
                ' The adapter uses this command as its select command. Fill leaves the caller's
                ' connection in the open or closed state it found it in.
                Using daAdapter As New SqlDataAdapter(cmdToExecute)

                    ' Assigning to the function name sets the return value. A new dataset on each
                    ' call keeps rows from earlier calls out of the result.
                    GetDataSet = New clsDsOrderDetails
                    ' If the dataset already defines a table named OrderDetails, the rows go into
                    ' it. Otherwise Fill adds a new table with that name.
                    daAdapter.Fill(GetDataSet, "OrderDetails")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged, so a thread abort reaches the caller as itself and not as a
            ' data-access error.
            Throw
        Catch ex As Exception
            ' Any other failure, including the '@' check and SQL errors, is rethrown with a method
            ' and table prefix, and the original is kept as InnerException.
            Throw New ApplicationException("clsDbOrderDetails.GetDataSet: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Uses the same equality filtering as the parameter-array GetDataSet and adds an ORDER BY
    ''' clause. SQL requires ORDER BY to follow WHERE, which is why it is appended only after the
    ''' conditions are joined. The text returned by CheckOrderBy(strOrderBy) is concatenated into
    ''' the query verbatim.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsOrderDetails
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim arlWhereParams As New List(Of String)

            strSQL = "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails]"

            'Check for WHERE params
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Example: passing only @fldOrderID gives WHERE [fldOrderID] = @fldOrderID ORDER
                ' BY, followed by whatever CheckOrderBy returns for the first argument.
                arlWhereParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            'Append WHERE
            If arlWhereParams.Count > 0 Then strSQL &= " WHERE " & Join(arlWhereParams.ToArray, " AND ")
            'Append Order by
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            'Get the records
            Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' Parameters are attached only after the SQL text is final, and their names match
                ' the placeholders written into the WHERE clause.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    GetDataSetSort = New clsDsOrderDetails
                    ' Rows arrive in the order the ORDER BY clause gives them.
                    daAdapter.Fill(GetDataSetSort, "OrderDetails")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.GetDataSet: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Works like the parameter-array GetDataSet, but picks the operator for each parameter from
    ''' the runtime type of its Value. String values are compared with LIKE, so the caller puts any
    ''' wildcards in the value itself. Every other value uses equality.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsOrderDetails
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim arlWhereParams As New List(Of String)

            strSQL = "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails]"

            'Check for WHERE params
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Example: @fldProductCode with Value "AB%" and @fldOrderID with Value 12 produce
                ' WHERE [fldProductCode] LIKE @fldProductCode AND [fldOrderID] = @fldOrderID. In a
                ' string without wildcards, the characters %, _ and [ are still read as pattern
                ' syntax.
                If TypeOf spParam.Value Is String Then
                    arlWhereParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Nothing and DBNull values take this branch, because TypeOf ... Is String is
                    ' False for both.
                    arlWhereParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            'Append WHERE
            If arlWhereParams.Count > 0 Then strSQL &= " WHERE " & Join(arlWhereParams.ToArray, " AND ")

            'Get the records
            Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' These are the same objects that chose LIKE or = above, so each operator lines up
                ' with its value.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdToExecute)

                    GetDataSetLike = New clsDsOrderDetails
                    daAdapter.Fill(GetDataSetLike, "OrderDetails")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.GetDataSet: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Combines the LIKE-or-equality choice of GetDataSetLike with the ORDER BY clause of
    ''' GetDataSetSort. The order text is appended after the joined conditions.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsOrderDetails
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim arlWhereParams As New List(Of String)

            strSQL = "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails]"

            'Check for WHERE params
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    ' Only the operator changes with the value's type; the column is still taken
                    ' from the parameter name with '@' trimmed.
                    arlWhereParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    arlWhereParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            'Append WHERE
            If arlWhereParams.Count > 0 Then strSQL &= " WHERE " & Join(arlWhereParams.ToArray, " AND ")
            'Append Order by
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            'Get the records
            Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdToExecute)

                    GetDataSetLikeSort = New clsDsOrderDetails
                    daAdapter.Fill(GetDataSetLikeSort, "OrderDetails")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.GetDataSet: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Looks up rows by the two key columns with fixed SQL, so the parameter-name rules of the
    ''' overloads above do not apply. AddWithValue infers parameter types from the arguments, so
    ''' Int64 becomes bigint and String becomes nvarchar.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldOrderID As Int64, ByVal strfldProductCode As String) As clsDsOrderDetails
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails] WHERE [fldOrderID] = @fldOrderID AND [fldProductCode] = @fldProductCode"

            'Get the records
            Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldOrderID", lngfldOrderID)
                ' A Nothing product code leaves this parameter without a value. SQL Server then
                ' reports the parameter as not supplied, and that error reaches the caller wrapped
                ' by the Catch.
                cmdToExecute.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                Using daAdapter As New SqlDataAdapter(cmdToExecute)

                    GetDataSet = New clsDsOrderDetails
                    ' The result is a dataset and not a row. An empty OrderDetails table means no
                    ' row has this order ID and product code.
                    daAdapter.Fill(GetDataSet, "OrderDetails")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.GetDataSet: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region " Get Record "
    ''' <summary>
    ''' Runs the same two-key query as the key-based GetDataSet overload and returns rows the same
    ''' way. Only the prefix of the wrapped error message differs.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldOrderID As Int64, ByVal strfldProductCode As String) As clsDsOrderDetails
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails] WHERE [fldOrderID] = @fldOrderID AND [fldProductCode] = @fldProductCode"

            'Get the records
            Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldOrderID", lngfldOrderID)
                cmdToExecute.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                Using daAdapter As New SqlDataAdapter(cmdToExecute)

                    GetRecord = New clsDsOrderDetails
                    daAdapter.Fill(GetRecord, "OrderDetails")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.GetRecord: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' The equality-only search has the same effect as the parameter-array GetDataSet. Nothing here
    ''' limits the result to one row, so a filter that matches several rows returns all of them.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsOrderDetails
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim arlWhereParams As New List(Of String)

            strSQL = "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails]"

            'Check for WHERE params
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Example: a single @fldProductCode parameter gives WHERE [fldProductCode] =
                ' @fldProductCode, which can match detail lines on many orders.
                arlWhereParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            'Append WHERE
            If arlWhereParams.Count > 0 Then strSQL &= " WHERE " & Join(arlWhereParams.ToArray, " AND ")

            'Get the records
            Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdToExecute)

                    GetRecord = New clsDsOrderDetails
                    daAdapter.Fill(GetRecord, "OrderDetails")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.GetRecord: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Uses the same rule as GetDataSetLike, LIKE for string values and = otherwise. As with
    ''' GetRecord, every matching row is returned.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsOrderDetails
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim arlWhereParams As New List(Of String)

            strSQL = "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails]"

            'Check for WHERE params
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    arlWhereParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    arlWhereParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            'Append WHERE
            If arlWhereParams.Count > 0 Then strSQL &= " WHERE " & Join(arlWhereParams.ToArray, " AND ")

            'Get the records
            Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdToExecute)

                    GetRecordLike = New clsDsOrderDetails
                    daAdapter.Fill(GetRecordLike, "OrderDetails")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.GetRecord: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try

    End Function
#End Region

#Region " Fill "
    ''' <summary>
    ''' Loads every OrderDetails row into a dataset the caller owns. It runs on its own connection
    ''' built from Connection.PcsConnectionString, so it neither joins nor sees any transaction the
    ''' caller has open. Fill adds rows to the existing OrderDetails table. If that table has a
    ''' primary key, rows with a matching key are refreshed in place; without one, a second call
    ''' duplicates every row.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails]"

            'Get the records
            Using cnDBConnection As New SqlConnection(Connection.PcsConnectionString)
                ' Opened explicitly for the one query. The Using block still disposes the
                ' connection if Fill throws.
                cnDBConnection.Open()
                Using cmdToExecute As New SqlCommand(strSQL, cnDBConnection)
                    cmdToExecute.CommandTimeout = 30
                    Using daAdapter As New SqlDataAdapter(cmdToExecute)
                        ' The rows appear through the caller's own dataset reference, since this
                        ' Sub returns nothing.
                        daAdapter.Fill(dsDataSet, "OrderDetails")
                    End Using
                End Using
                ' End Using would also close the connection, and that covers the exception path
                ' that skips this line.
                cnDBConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.Fill: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Works like Fill but appends an ORDER BY built from CheckOrderBy(strOrderBy) to the
    ''' unfiltered query. New rows are added in the order read, but rows refreshed in place by key
    ''' keep their existing position in the table.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails] ORDER BY " & CheckOrderBy(strOrderBy)

            'Get the records
            Using cnDBConnection As New SqlConnection(Connection.PcsConnectionString)
                cnDBConnection.Open()
                Using cmdToExecute As New SqlCommand(strSQL, cnDBConnection)
                    cmdToExecute.CommandTimeout = 30
                    Using daAdapter As New SqlDataAdapter(cmdToExecute)
                        daAdapter.Fill(dsDataSet, "OrderDetails")
                    End Using
                End Using
                cnDBConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.Fill: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' A filtered Fill that uses the equality-per-parameter rule of GetDataSet, but runs on its own
    ''' connection and loads the caller's dataset.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim arlWhereParams As New List(Of String)

            strSQL = "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails]"

            'Check for WHERE params
            For Each spParam In aspParams
                ' The same '@' rule applies here, and the Catch below wraps this exception before
                ' it reaches the caller.
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                arlWhereParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            'Append WHERE
            If arlWhereParams.Count > 0 Then strSQL &= " WHERE " & Join(arlWhereParams.ToArray, " AND ")

            'Get the records
            Using cnDBConnection As New SqlConnection(Connection.PcsConnectionString)
                cnDBConnection.Open()
                Using cmdToExecute As New SqlCommand(strSQL, cnDBConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' A SqlParameter can be attached to only one command, so the objects passed
                    ' here cannot be reused for another call.
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmdToExecute)
                        daAdapter.Fill(dsDataSet, "OrderDetails")
                    End Using
                End Using
                cnDBConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.Fill: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Filters by equality as the parameter-array Fill does, then orders by
    ''' CheckOrderBy(strOrderBy). strOrderBy comes before the parameters because a ParamArray must
    ''' be the last argument.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim arlWhereParams As New List(Of String)

            strSQL = "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails]"

            'Check for WHERE params
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Example: @fldOrderID with Value 7 gives WHERE [fldOrderID] = @fldOrderID, and
                ' the ORDER BY text follows it.
                arlWhereParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            'Append WHERE
            If arlWhereParams.Count > 0 Then strSQL &= " WHERE " & Join(arlWhereParams.ToArray, " AND ")
            'Append Order by
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            'Get the records
            Using cnDBConnection As New SqlConnection(Connection.PcsConnectionString)
                cnDBConnection.Open()
                Using cmdToExecute As New SqlCommand(strSQL, cnDBConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' The parameter values are bound here, after the WHERE and ORDER BY text is
                    ' complete.
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmdToExecute)
                        daAdapter.Fill(dsDataSet, "OrderDetails")
                    End Using
                End Using
                cnDBConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.Fill: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the LIKE-for-strings rule of GetDataSetLike on its own connection and adds the
    ''' matches to the caller's dataset.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim arlWhereParams As New List(Of String)

            strSQL = "SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails]"

            'Check for WHERE params
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Example: a String Value "%12" on @fldProductCode gives [fldProductCode] LIKE
                ' @fldProductCode and matches codes ending in 12. An Int64 Value on @fldOrderID
                ' still gives =.
                If TypeOf spParam.Value Is String Then
                    arlWhereParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    arlWhereParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            'Append WHERE
            If arlWhereParams.Count > 0 Then strSQL &= " WHERE " & Join(arlWhereParams.ToArray, " AND ")

            'Get the records
            Using cnDBConnection As New SqlConnection(Connection.PcsConnectionString)
                cnDBConnection.Open()
                Using cmdToExecute As New SqlCommand(strSQL, cnDBConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmdToExecute)
                        ' Matches are added to whatever the caller's OrderDetails table already
                        ' holds, following the same key-refresh rule as Fill.
                        daAdapter.Fill(dsDataSet, "OrderDetails")
                    End Using
                End Using
                ' The connection is released here or at End Using. It is never shared with other
                ' methods.
                cnDBConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.Fill: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try
    End Sub


#End Region

#End Region


End Class
