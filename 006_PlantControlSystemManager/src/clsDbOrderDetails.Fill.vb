Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbOrderDetails

    ''' <summary>
    ''' Fills a <see cref="DataSet"/> using the specified parameters as a WHERE filter and using wildcards for string comparisons, sorted by the specified sort criteria.
    ''' </summary>
    ''' <param name="dsDataSet">A <see cref="DataSet"/> to fill from the OrderDetails table in the database.</param>
    ''' <param name="strOrderBy">A parameter that identifies the column(s) to sort by.</param>
    ''' <param name="aspParams">One or more <see cref="SqlParameter"/> objects used to filter records from the database.</param>
    ''' <remarks>String comparisons use wildcards which could negativly impact performance.</remarks>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

        Try


            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstParams As New List(Of String)

            strSQL = ("SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails]")

            ' Each parameter name, minus its '@', becomes the filtered column, so names must match
            ' OrderDetails columns exactly, such as "@fldOrderID" for [fldOrderID]. An empty array
            ' adds no WHERE clause, and every row is returned.
            For Each spParam In aspParams
                ' Without the leading '@', the text after the operator would read as a column name
                ' instead of a placeholder.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only values whose runtime type is String get LIKE. Numbers, dates and
                ' DBNull.Value still use equality. A string with no pattern characters matches as
                ' if by equality, but any %, _ or [ inside it acts as a pattern.
                If TypeOf spParam.Value Is String Then
                    ' For "@fldProductCode" with value "AB%" this adds "[fldProductCode] LIKE
                    ' @fldProductCode", which matches every product code starting with AB.
                    lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next
            ' Filters are joined only with AND. For example, two parameters give "WHERE
            ' [fldOrderID] = @fldOrderID AND [fldProductCode] LIKE @fldProductCode".
            If lstParams.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstParams.ToArray, " AND ")
            End If
            ' strOrderBy is appended verbatim and must be a complete sort list such as
            ' "[fldProductCode] DESC".
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

            ' This overload owns its connection. The Using blocks dispose the adapter, command and
            ' connection even when Fill throws.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' 30 seconds, the same as the SqlCommand default.
                    scCommand.CommandTimeout = 30
                    ' The caller's SqlParameter objects are attached to this command. A
                    ' SqlParameter can belong to only one parameter collection at a time, so these
                    ' instances cannot be added to another command while this one holds them.
                    scCommand.Parameters.AddRange(aspParams)
                    Using daDataAdapater As New SqlDataAdapter(scCommand)
                        ' Rows go into the DataSet table named "OrderDetails", which is created if
                        ' absent. An existing table is appended to; rows merge by key only when
                        ' that table has a primary key, otherwise a second fill adds duplicates.
                        daDataAdapater.Fill(dsDataSet, "OrderDetails")
                    End Using
                End Using
                scConnection.Close()
            End Using


        Catch funcEx As ThreadAbortException
            ' Rethrown unchanged so a thread abort reaches the caller as itself, not wrapped in an
            ' ApplicationException.
            Throw
        Catch ex As Exception
            ' All other failures, including the '@' check above, are wrapped with the original
            ' kept as InnerException. Every overload reports under the name
            ' clsDbOrderDetails.Fill, so the inner exception and stack show which one failed.
            Throw New ApplicationException("clsDbOrderDetails.Fill: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills a <see cref="DataSet"/> using the specified parameters as a WHERE filter.
    ''' </summary>
    ''' <param name="dsDataSet">A <see cref="DataSet"/> to fill from the OrderDetails table in the database.</param>
    ''' <param name="lngfldOrderID">A Long representing the fldOrderID column value used as a filter for which records are selected.</param>
    ''' <param name="strfldProductCode">A String representing the fldProductCode column value used as a filter for which records are selected.</param>
    Friend Shared Sub Fill( _
        ByVal dsDataSet As DataSet, _
        ByVal lngfldOrderID As Long, _
        ByVal strfldProductCode As String _
        )


        Try


            Dim strSQL As String

            ' Both filters are exact matches and both are always applied; this overload does no
            ' wildcard handling.
            strSQL = ("SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails] WHERE [fldOrderID] = @fldOrderID AND [fldProductCode] = @fldProductCode")

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' A Long is sent as a bigint parameter.
                    scCommand.Parameters.AddWithValue("@fldOrderID", lngfldOrderID)
                    ' A Nothing product code leaves the parameter value null. SQL Server treats
                    ' that as a parameter that was not supplied and rejects the query, because no
                    ' DBNull is substituted here.
                    scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    Using daDataAdapater As New SqlDataAdapter(scCommand)
                        daDataAdapater.Fill(dsDataSet, "OrderDetails")
                    End Using
                End Using
                scConnection.Close()
            End Using


        Catch funcEx As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.Fill: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills a <see cref="DataSet"/> sorted by the specified sort criteria, and using the specified parameters as a WHERE filter.
    ''' </summary>
    ''' <param name="dsDataSet">A <see cref="DataSet"/> to fill from the OrderDetails table in the database.</param>
    ''' <param name="strOrderBy">A parameter that identifies the column(s) to sort by.</param>
    ''' <param name="lngfldOrderID">A Long representing the fldOrderID column value used as a filter for which records are selected.</param>
    ''' <param name="strfldProductCode">A String representing the fldProductCode column value used as a filter for which records are selected.</param>
    Friend Shared Sub FillSort( _
        ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal lngfldOrderID As Long, _
        ByVal strfldProductCode As String _
        )

        Try


            Dim strSQL As String

            ' strOrderBy is appended verbatim after the fixed WHERE clause, under the same rules
            ' as in FillLikeSort.
            strSQL = ("SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails] WHERE [fldOrderID] = @fldOrderID AND [fldProductCode] = @fldProductCode ORDER BY " & OrderByTerm(strOrderBy))

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldOrderID", lngfldOrderID)
                    scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    Using daDataAdapater As New SqlDataAdapter(scCommand)
                        daDataAdapater.Fill(dsDataSet, "OrderDetails")
                    End Using
                End Using
                scConnection.Close()
            End Using


        Catch funcEx As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.Fill: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills a <see cref="DataSet"/>.
    ''' </summary>
    ''' <param name="scConnection">An existing <see cref="SqlConnection"/> to use when filling the DataSet.</param>
    ''' <param name="dsDataSet">A <see cref="DataSet"/> to fill from the OrderDetails table in the database.</param>
    Friend Shared Sub Fill( _
        ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection _
        )


        Try


            Dim strSQL As String

            ' There is no WHERE clause, so every row of OrderDetails is read.
            strSQL = ("SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails]")

            ' The caller's connection is neither opened nor closed here. SqlDataAdapter.Fill opens
            ' a closed connection and closes it again afterwards, and leaves an open one open, so
            ' the connection ends in the state it arrived in.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                Using daDataAdapater As New SqlDataAdapter(scCommand)
                    daDataAdapater.Fill(dsDataSet, "OrderDetails")
                End Using
            End Using


        Catch funcEx As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.Fill: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills a <see cref="DataSet"/> sorted by the specified sort criteria.
    ''' </summary>
    ''' <param name="scConnection">An existing <see cref="SqlConnection"/> to use when filling the DataSet.</param>
    ''' <param name="dsDataSet">A <see cref="DataSet"/> to fill from the OrderDetails table in the database.</param>
    ''' <param name="strOrderBy">A parameter that identifies the column(s) to sort by.</param>
    Friend Shared Sub FillSort( _
        ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection _
        )


        Try


            Dim strSQL As String

            strSQL = ("SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails] ORDER BY " & OrderByTerm(strOrderBy))

            ' As in the other shared-connection overloads, the connection's state is left as the
            ' caller passed it.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                Using daDataAdapater As New SqlDataAdapter(scCommand)
                    daDataAdapater.Fill(dsDataSet, "OrderDetails")
                End Using
            End Using


        Catch funcEx As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.Fill: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills a <see cref="DataSet"/> using the specified parameters as a WHERE filter.
    ''' </summary>
    ''' <param name="scConnection">An existing <see cref="SqlConnection"/> to use when filling the DataSet.</param>
    ''' <param name="dsDataSet">A <see cref="DataSet"/> to fill from the OrderDetails table in the database.</param>
    ''' <param name="aspParams">One or more <see cref="SqlParameter"/> objects used to filter records from the database.</param>
    Friend Shared Sub Fill( _
        ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter _
        )


        Try


            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstParams As New List(Of String)

            strSQL = ("SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails]")

            ' Each name minus its '@' must be an OrderDetails column. No parameters means no WHERE
            ' clause and all rows.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' This overload uses equality for every value, strings included, so % and _ are
                ' compared literally.
                lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstParams.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            ' SqlDataAdapter.Fill opens the connection only if it is closed, and closes only what
            ' it opened.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daDataAdapater As New SqlDataAdapter(scCommand)
                    daDataAdapater.Fill(dsDataSet, "OrderDetails")
                End Using
            End Using


        Catch funcEx As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.Fill: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills a <see cref="DataSet"/> sorted by the specified sort criteria, and using the specified parameters as a WHERE filter.
    ''' </summary>
    ''' <param name="scConnection">An existing <see cref="SqlConnection"/> to use when filling the DataSet.</param>
    ''' <param name="dsDataSet">A <see cref="DataSet"/> to fill from the OrderDetails table in the database.</param>
    ''' <param name="strOrderBy">A parameter that identifies the column(s) to sort by.</param>
    ''' <param name="aspParams">One or more <see cref="SqlParameter"/> objects used to filter records from the database.</param>
    Friend Shared Sub FillSort( _
        ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter _
        )


        Try

            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstParams As New List(Of String)

            strSQL = ("SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails]")

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Equality for every value, strings included; unlike FillLikeSort, no LIKE is
                ' produced.
                lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstParams.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstParams.ToArray, " AND ")
            End If
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daDataAdapater As New SqlDataAdapter(scCommand)
                    daDataAdapater.Fill(dsDataSet, "OrderDetails")
                End Using
            End Using


        Catch funcEx As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.Fill: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills a <see cref="DataSet"/> using the specified parameters as a WHERE filter and using wildcards for string comparisons.
    ''' </summary>
    ''' <param name="scConnection">An existing <see cref="SqlConnection"/> to use when filling the DataSet.</param>
    ''' <param name="dsDataSet">A <see cref="DataSet"/> to fill from the OrderDetails table in the database.</param>
    ''' <param name="aspParams">One or more <see cref="SqlParameter"/> objects used to filter records from the database.</param>
    ''' <remarks>String comparisons use wildcards which could negativly impact performance.</remarks>
    Friend Shared Sub FillLike( _
        ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter _
        )


        Try


            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstParams As New List(Of String)

            strSQL = ("SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails]")

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only String values get LIKE; DBNull.Value and non-string values use equality.
                If TypeOf spParam.Value Is String Then
                    lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next
            If lstParams.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            ' The connection is used as passed; Fill restores it to closed only if it opened it.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daDataAdapater As New SqlDataAdapter(scCommand)
                    daDataAdapater.Fill(dsDataSet, "OrderDetails")
                End Using
            End Using


        Catch funcEx As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.Fill: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills a <see cref="DataSet"/> using the specified parameters as a WHERE filter and using wildcards for string comparisons, sorted by the specified sort criteria.
    ''' </summary>
    ''' <param name="scConnection">An existing <see cref="SqlConnection"/> to use when filling the DataSet.</param>
    ''' <param name="dsDataSet">A <see cref="DataSet"/> to fill from the OrderDetails table in the database.</param>
    ''' <param name="strOrderBy">A parameter that identifies the column(s) to sort by.</param>
    ''' <param name="aspParams">One or more <see cref="SqlParameter"/> objects used to filter records from the database.</param>
    ''' <remarks>String comparisons use wildcards which could negativly impact performance.</remarks>
    Friend Shared Sub FillLikeSort( _
        ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter _
        )


        Try


            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstParams As New List(Of String)

            strSQL = ("SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails]")

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next
            If lstParams.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstParams.ToArray, " AND ")
            End If
            ' The sort clause follows the optional WHERE clause, and strOrderBy is appended
            ' verbatim.
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using daDataAdapater As New SqlDataAdapter(scCommand)
                    daDataAdapater.Fill(dsDataSet, "OrderDetails")
                End Using
            End Using


        Catch funcEx As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.Fill: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills a <see cref="DataSet"/> using the specified parameters as a WHERE filter.
    ''' </summary>
    ''' <param name="scConnection">An existing <see cref="SqlConnection"/> to use when filling the DataSet.</param>
    ''' <param name="dsDataSet">A <see cref="DataSet"/> to fill from the OrderDetails table in the database.</param>
    ''' <param name="lngfldOrderID">A Long representing the fldOrderID column value used as a filter for which records are selected.</param>
    ''' <param name="strfldProductCode">A String representing the fldProductCode column value used as a filter for which records are selected.</param>
    Friend Shared Sub Fill( _
        ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal lngfldOrderID As Long, _
        ByVal strfldProductCode As String _
        )


        Try


            Dim strSQL As String

            ' Both columns are matched exactly; a Nothing product code is sent as an unsupplied
            ' parameter and rejected by SQL Server.
            strSQL = ("SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails] WHERE [fldOrderID] = @fldOrderID AND [fldProductCode] = @fldProductCode")

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldOrderID", lngfldOrderID)
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                Using daDataAdapater As New SqlDataAdapter(scCommand)
                    daDataAdapater.Fill(dsDataSet, "OrderDetails")
                End Using
            End Using


        Catch funcEx As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.Fill: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills a <see cref="DataSet"/> sorted by the specified sort criteria, and using the specified parameters as a WHERE filter.
    ''' </summary>
    ''' <param name="scConnection">An existing <see cref="SqlConnection"/> to use when filling the DataSet.</param>
    ''' <param name="dsDataSet">A <see cref="DataSet"/> to fill from the OrderDetails table in the database.</param>
    ''' <param name="strOrderBy">A parameter that identifies the column(s) to sort by.</param>
    ''' <param name="lngfldOrderID">A Long representing the fldOrderID column value used as a filter for which records are selected.</param>
    ''' <param name="strfldProductCode">A String representing the fldProductCode column value used as a filter for which records are selected.</param>
    Friend Shared Sub FillSort( _
        ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal lngfldOrderID As Long, _
        ByVal strfldProductCode As String _
        )


        Try


            Dim strSQL As String

            strSQL = ("SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails] WHERE [fldOrderID] = @fldOrderID AND [fldProductCode] = @fldProductCode ORDER BY " & OrderByTerm(strOrderBy))

            ' The connection is used as passed.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldOrderID", lngfldOrderID)
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                Using daDataAdapater As New SqlDataAdapter(scCommand)
                    daDataAdapater.Fill(dsDataSet, "OrderDetails")
                End Using
            End Using


        Catch funcEx As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.Fill: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills a <see cref="DataSet"/>.
    ''' </summary>
    ''' <param name="scConnection">An existing <see cref="SqlConnection"/> to use when filling the DataSet.</param>
    ''' <param name="stTransaction">The <see cref="SqlTransaction"/> currently running and used to obtain any locks required against rows in the database.</param>
    ''' <param name="dsDataSet">A <see cref="DataSet"/> to fill from the OrderDetails table in the database.</param>
    Friend Shared Sub Fill( _
        ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction _
        )


        Try


            Dim strSQL As String

            strSQL = ("SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails]")

            ' While a transaction is pending on the connection, SqlCommand requires that
            ' transaction to be set on it, or execution throws InvalidOperationException. The
            ' transaction must belong to scConnection. Rows read this way include the
            ' transaction's own uncommitted changes.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using daDataAdapater As New SqlDataAdapter(scCommand)
                    daDataAdapater.Fill(dsDataSet, "OrderDetails")
                End Using
            End Using


        Catch funcEx As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.Fill: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills a <see cref="DataSet"/> sorted by the specified sort criteria.
    ''' </summary>
    ''' <param name="scConnection">An existing <see cref="SqlConnection"/> to use when filling the DataSet.</param>
    ''' <param name="stTransaction">The <see cref="SqlTransaction"/> currently running and used to obtain any locks required against rows in the database.</param>
    ''' <param name="dsDataSet">A <see cref="DataSet"/> to fill from the OrderDetails table in the database.</param>
    ''' <param name="strOrderBy">A parameter that identifies the column(s) to sort by.</param>
    Friend Shared Sub FillSort( _
        ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction _
        )


        Try


            Dim strSQL As String

            strSQL = ("SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails] ORDER BY " & OrderByTerm(strOrderBy))

            ' Same transaction rule as the unsorted overload.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using daDataAdapater As New SqlDataAdapter(scCommand)
                    daDataAdapater.Fill(dsDataSet, "OrderDetails")
                End Using
            End Using


        Catch funcEx As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.Fill: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fills a <see cref="DataSet"/> using the specified parameters as a WHERE filter.
    ''' </summary>
    ''' <param name="scConnection">An existing <see cref="SqlConnection"/> to use when filling the DataSet.</param>
    ''' <param name="stTransaction">The <see cref="SqlTransaction"/> currently running and used to obtain any locks required against rows in the database.</param>
    ''' <param name="dsDataSet">A <see cref="DataSet"/> to fill from the OrderDetails table in the database.</param>
    ''' <param name="aspParams">One or more <see cref="SqlParameter"/> objects used to filter records from the database.</param>
    Friend Shared Sub Fill( _
        ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
        )


        Try


            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim lstParams As New List(Of String)

            strSQL = ("SELECT [fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax] FROM [OrderDetails]")

            ' Each name minus its '@' must be an OrderDetails column. An empty array reads every
            ' row inside the transaction.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Equality for every value, strings included.
                lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstParams.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' These SqlParameter objects stay attached to this command's collection, so the
                ' same instances cannot be reused in another command while it holds them.
                scCommand.Parameters.AddRange(aspParams)
                Using daDataAdapater As New SqlDataAdapter(scCommand)
                    daDataAdapater.Fill(dsDataSet, "OrderDetails")
                End Using
            End Using


        Catch funcEx As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.Fill: Error retrieving data from table ""OrderDetails"": " & ex.Message, ex)
        End Try

    End Sub

End Class
