' Reads rows of the OrdersDetails table, either into a new clsRalbetoDsOrdersDetails on a
' connection and transaction the caller supplies (the Get functions), or into a DataSet the caller
' passes in, on a connection opened from Connection.RalbetoConnectionString (the Fill subs). The
' filtered variants build the WHERE clause from the caller's SqlParameter objects, deriving each
' column name from the parameter name. The Like variants compare string values with LIKE and all
' others with =. The Sort variants check an ORDER BY list against a regular expression before
' passing it through OrderByTerm. Apart from a thread abort, every failure leaves as an
' ApplicationException with the original as its inner exception.
Partial Friend NotInheritable Class clsRalbetoDbOrdersDetails

#Region " Regular Get Methods (inline SQL) "

    ''' <summary>
    ''' Returns the rows where every given parameter equals its column; called with no parameters it
    ''' returns the whole table. scConnection and stTransaction belong to the caller: stTransaction
    ''' has to be the transaction pending on that connection, or Nothing when none is, because
    ''' SqlClient refuses a command on a connection with a pending transaction it was not given.
    ''' </summary>
    Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter _
            ) As clsRalbetoDsOrdersDetails

        'Retrieves ALL of the data from the table using inline SQL building.
        '--------------------------------------------------------------------
        'NOTE: This method returns a new instance of the data as a typed
        '      dataset for it use within the Business Object.
        '--------------------------------------------------------------------

        Dim strSQL As String
        Dim spParam As SqlClient.SqlParameter

        ' The parameter checks below run inside this Try as well, so a badly named parameter
        ' reaches the caller wrapped by the final Catch, not as the bare exception.
        Try

            'Build the SQL SELECT statement, one clause for each parameter.
            Dim arrClauses As New List(Of String)
            ' Fill matches these columns to the typed table by name, not by position. A column
            ' renamed here but not in clsRalbetoDsOrdersDetails is added to the table as an extra
            ' untyped column instead of filling the typed one.
            strSQL = "SELECT [OrderID], " & _
                "[ProductID], " & _
                "[OrderItemType], " & _
                "[ItemUnitPrice], " & _
                "[ItemQuantity], " & _
                "[OrderItemWeight], " & _
                "[ProductPick], " & _
                "[PriceChangeReason], " & _
                "[OrderItemWeightBased], " & _
                "[InPickingList], " & _
                "[OrderItemNote], " & _
                "[OrderItemQuantity], " & _
                "[OrderDetailsID], " & _
                "[OrderItemPickInfo], " & _
                "[OrderItemStatusCode], " & _
                    "[OrderItemReady] " & _
                    "FROM [OrdersDetails]"

            'Check for parameters, adding WHERE and AND as needed.
            For Each spParam In aspParams

                ' The name is used twice, stripped as the column and whole as the placeholder. A
                ' name such as "OrderID" would leave a placeholder the server cannot bind, so it
                ' is refused here.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Trim strips every '@' from both ends, so "@ProductID" gives "[ProductID] =
                    ' @ProductID". The column comes only from the name, so it must be a real
                    ' OrdersDetails column or the server reports an invalid column, which arrives
                    ' wrapped.
                    arrClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next spParam

            ' With no clauses the SELECT stays unfiltered. With @OrderID and @ProductID, Join
            ' gives " WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID".
            If arrClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(arrClauses.ToArray(), " AND ")
            End If

            'Execute the query and return the results.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, _
                    scConnection, _
                    stTransaction)
                ' Fifteen seconds is half the SqlCommand default of thirty. A slower query raises
                ' a timeout SqlException, which the Catch below wraps.
                Const cnstTimeoutSeconds As Integer = 15
                cmdCommand.CommandTimeout = cnstTimeoutSeconds

                ' The caller's own parameter objects are attached and bound by name to the
                ' placeholders built above. ADO.NET rejects a parameter already held by another
                ' command's collection, so pass fresh objects on each call.
                cmdCommand.Parameters.AddRange(aspParams)

                ' The adapter opens scConnection if it is closed and closes it again afterwards.
                ' An open connection, as a live transaction requires, is left open.
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)

                    ' A new typed dataset on each call keeps results from separate calls apart.
                    ' The table name given to Fill maps the result onto the typed OrdersDetails
                    ' table.
                    Dim dsDataSet As New clsRalbetoDsOrdersDetails()

                    daAdapter.Fill(dsDataSet, "OrdersDetails")

                    Return dsDataSet

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Rethrown unchanged so the abort keeps its own type and is not hidden inside an
            ' ApplicationException.
            Throw

        Catch ex As Exception

            ' The message names the table and repeats the inner message, so one line of a log
            ' shows both the method and the server's error.
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataSet: Error retrieving data from table ""OrdersDetails"": " & _
                ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' The same equality filter as GetDataSet, followed by an ORDER BY built from strOrderBy. The
    ''' WHERE text is built first so that ORDER BY is appended after it, as SQL requires.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter _
            ) As clsRalbetoDsOrdersDetails

        'Retrieves ALL of the data from the table using inline SQL building.
        'The data is returned according to the value passed in for the field(s)
        'to order the data by.
        '--------------------------------------------------------------------
        'NOTE: This method returns a new instance of the data as a typed
        '      dataset for it use within the Business Object.
        '--------------------------------------------------------------------

        Dim strSQL As String
        Dim spParam As SqlClient.SqlParameter

        Try

            'Build the SQL SELECT statement, one clause for each parameter.
            Dim arrClauses As New List(Of String)
            ' This column list must stay in step with the other copies in this class, since they
            ' all fill the same typed table.
            strSQL = "SELECT [OrderID], " & _
                "[ProductID], " & _
                "[OrderItemType], " & _
                "[ItemUnitPrice], " & _
                "[ItemQuantity], " & _
                "[OrderItemWeight], " & _
                "[ProductPick], " & _
                "[PriceChangeReason], " & _
                "[OrderItemWeightBased], " & _
                "[InPickingList], " & _
                "[OrderItemNote], " & _
                "[OrderItemQuantity], " & _
                "[OrderDetailsID], " & _
                "[OrderItemPickInfo], " & _
                "[OrderItemStatusCode], " & _
                    "[OrderItemReady] " & _
                    "FROM [OrdersDetails]"

            'Check for parameters, adding WHERE and AND as needed.
            For Each spParam In aspParams

                ' The '@' rule and clause building are the same as in GetDataSet.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    arrClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next spParam

            ' As in GetDataSet, no parameters means no WHERE, and the sort then applies to the
            ' whole table.
            If arrClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(arrClauses.ToArray(), " AND ")
            End If

            'Only column names with an optional sort direction are accepted.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                ' The pattern accepts a comma list of names with optional brackets, an optional
                ' single qualifier and an optional ASC or DESC in any case. "ProductID DESC,
                ' [OrderID]" passes, while "LEN(OrderItemNote)" or "OrderID;" fails and lands
                ' here.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            ' A Nothing strOrderBy skips the check above and reaches OrderByTerm unchanged. An
            ' empty string fails the pattern, which needs at least one word character per item, so
            ' it throws instead.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Execute the query and return the results.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, _
                    scConnection, _
                    stTransaction)
                ' The same fifteen-second limit as the other queries here.
                Const cnstTimeoutSeconds As Integer = 15
                cmdCommand.CommandTimeout = cnstTimeoutSeconds

                ' The sort text adds no placeholders, so the parameter list matches the WHERE
                ' clauses one for one.
                cmdCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)

                    Dim dsDataSet As New clsRalbetoDsOrdersDetails()

                    ' Rows arrive in the order the server returned them, so the typed table keeps
                    ' that sort until the caller re-sorts a view.
                    daAdapter.Fill(dsDataSet, "OrdersDetails")

                    Return dsDataSet

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' An "Invalid sort order" exception thrown above also passes through here, so its text
            ' appears after this prefix.
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataSet: Error retrieving data from table ""OrdersDetails"": " & _
                ex.Message, ex)

        End Try

    End Function

#Region " Regular Get Methods with LIKE comparison (inline SQL) "

    Friend Shared Function GetDataSetLike( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter _
            ) As clsRalbetoDsOrdersDetails

        'Retrieves ALL of the data from the table using inline SQL building.
        '--------------------------------------------------------------------
        'NOTE: This method returns a new instance of the data as a typed
        '      dataset for it use within the Business Object.
        '--------------------------------------------------------------------

        Dim strSQL As String
        Dim spParam As SqlClient.SqlParameter

        Try

            'Build the SQL SELECT statement, one clause for each parameter.
            Dim arrClauses As New List(Of String)
            strSQL = "SELECT [OrderID], " & _
                "[ProductID], " & _
                "[OrderItemType], " & _
                "[ItemUnitPrice], " & _
                "[ItemQuantity], " & _
                "[OrderItemWeight], " & _
                "[ProductPick], " & _
                "[PriceChangeReason], " & _
                "[OrderItemWeightBased], " & _
                "[InPickingList], " & _
                "[OrderItemNote], " & _
                "[OrderItemQuantity], " & _
                "[OrderDetailsID], " & _
                "[OrderItemPickInfo], " & _
                "[OrderItemStatusCode], " & _
                    "[OrderItemReady] " & _
                    "FROM [OrdersDetails]"

            'Check for parameters, adding WHERE and AND as needed.
            For Each spParam In aspParams

                ' Same '@' rule as the equality variants.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The choice depends on the runtime type of Value, not on the parameter's
                    ' SqlDbType. A value of Nothing or DBNull.Value takes the = branch, and under
                    ' SQL Server's default ANSI_NULLS setting = NULL matches no row.
                    If TypeOf spParam.Value Is String Then
                        ' SQL Server treats % and _ in the value as wildcards. A string without
                        ' them matches much as equality would, and a literal % has to be escaped
                        ' by the caller.
                        arrClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        ' Numbers, dates and Booleans keep exact comparison.
                        arrClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If

            Next spParam

            If arrClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(arrClauses.ToArray(), " AND ")
            End If

            'Execute the query and return the results.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, _
                    scConnection, _
                    stTransaction)
                Const cnstTimeoutSeconds As Integer = 15
                cmdCommand.CommandTimeout = cnstTimeoutSeconds

                ' The LIKE clauses use the same placeholders, so the caller's pattern values bind
                ' unchanged.
                cmdCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)

                    Dim dsDataSet As New clsRalbetoDsOrdersDetails()

                    ' Fills a dataset created for this call only, as in GetDataSet.
                    daAdapter.Fill(dsDataSet, "OrdersDetails")

                    Return dsDataSet

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Wraps every failure, including the '@' check above, with the inner exception kept.
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataSet: Error retrieving data from table ""OrdersDetails"": " & _
                ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Combines the LIKE filtering of GetDataSetLike with the validated ORDER BY of GetDataSetSort,
    ''' in that order in the SQL text.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter _
            ) As clsRalbetoDsOrdersDetails

        'Retrieves ALL of the data from the table using inline SQL building.
        'The data is returned according to the value passed in for the field(s)
        'to order the data by.
        '--------------------------------------------------------------------
        'NOTE: This method returns a new instance of the data as a typed
        '      dataset for it use within the Business Object.
        '--------------------------------------------------------------------

        Dim strSQL As String
        Dim spParam As SqlClient.SqlParameter

        Try

            'Build the SQL SELECT statement, one clause for each parameter.
            Dim arrClauses As New List(Of String)
            ' The same column list again, so the typed table fills the same way whichever variant
            ' is used.
            strSQL = "SELECT [OrderID], " & _
                "[ProductID], " & _
                "[OrderItemType], " & _
                "[ItemUnitPrice], " & _
                "[ItemQuantity], " & _
                "[OrderItemWeight], " & _
                "[ProductPick], " & _
                "[PriceChangeReason], " & _
                "[OrderItemWeightBased], " & _
                "[InPickingList], " & _
                "[OrderItemNote], " & _
                "[OrderItemQuantity], " & _
                "[OrderDetailsID], " & _
                "[OrderItemPickInfo], " & _
                "[OrderItemStatusCode], " & _
                    "[OrderItemReady] " & _
                    "FROM [OrdersDetails]"

            'Check for parameters, adding WHERE and AND as needed.
            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' As in GetDataSetLike, String values become LIKE clauses and everything else
                    ' becomes =.
                    If TypeOf spParam.Value Is String Then
                        arrClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        arrClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If

            Next spParam

            ' Filtering text is complete before the sort is appended.
            If arrClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(arrClauses.ToArray(), " AND ")
            End If

            'Only column names with an optional sort direction are accepted.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                ' Raised when strOrderBy fails the name list pattern; Nothing is not checked.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            ' The sort text joins the SQL directly, with no placeholder, which is why the pattern
            ' check above comes first.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Execute the query and return the results.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, _
                    scConnection, _
                    stTransaction)
                Const cnstTimeoutSeconds As Integer = 15
                cmdCommand.CommandTimeout = cnstTimeoutSeconds

                ' Only the filter parameters are bound, and the sort needs none.
                cmdCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)

                    Dim dsDataSet As New clsRalbetoDsOrdersDetails()

                    ' A new typed dataset per call, filled in the server's sort order.
                    daAdapter.Fill(dsDataSet, "OrdersDetails")

                    Return dsDataSet

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' The wrapped message keeps any "Invalid sort order" text from the check above.
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataSet: Error retrieving data from table ""OrdersDetails"": " & _
                ex.Message, ex)

        End Try

    End Function

#End Region

    ''' <summary>
    ''' A fixed filter on both OrderID and ProductID, so no name checking is needed. It returns
    ''' every row matching the pair, and an empty typed table when none does.
    ''' </summary>
    Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal intOrderID As Integer, _
                ByVal intProductID As Integer) As clsRalbetoDsOrdersDetails

        'Retrieves ALL of the data from the table using inline SQL building.
        '--------------------------------------------------------------------
        'NOTE: This method returns a new instance of the data as a typed
        '      dataset for it use within the Business Object.
        '--------------------------------------------------------------------

        Try

            Dim strSQL As String
            ' The WHERE clause is fixed text here, so its placeholders must keep matching the two
            ' names added below.
            strSQL = "SELECT [OrderID], " & _
                "[ProductID], " & _
                "[OrderItemType], " & _
                "[ItemUnitPrice], " & _
                "[ItemQuantity], " & _
                "[OrderItemWeight], " & _
                "[ProductPick], " & _
                "[PriceChangeReason], " & _
                "[OrderItemWeightBased], " & _
                "[InPickingList], " & _
                "[OrderItemNote], " & _
                "[OrderItemQuantity], " & _
                "[OrderDetailsID], " & _
                "[OrderItemPickInfo], " & _
                "[OrderItemStatusCode], " & _
                    "[OrderItemReady] " & _
                    "FROM [OrdersDetails] " & _
                    "WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID"

            ' Runs on the caller's connection within stTransaction, so it sees that transaction's
            ' own uncommitted changes.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                Const cnstTimeoutSeconds As Integer = 15
                cmdCommand.CommandTimeout = cnstTimeoutSeconds

                ' AddWithValue infers the Int type from the Integer argument. Both names must
                ' match the placeholders in strSQL exactly.
                cmdCommand.Parameters.AddWithValue("@OrderID", intOrderID)
                cmdCommand.Parameters.AddWithValue("@ProductID", intProductID)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)

                    Dim dsDataSet As New clsRalbetoDsOrdersDetails()

                    ' Fills the new typed dataset's OrdersDetails table, which holds zero rows if
                    ' the pair is not found.
                    daAdapter.Fill(dsDataSet, "OrdersDetails")

                    Return dsDataSet

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Wraps server and connection errors with the inner exception kept.
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetDataSet: Error retrieving data from table ""OrdersDetails"": " & _
                ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Runs the same query and binding as the two-Integer GetDataSet overload. The SQL sets no row
    ''' limit, so the number of rows returned is the number sharing the OrderID and ProductID pair,
    ''' and zero when none does.
    ''' </summary>
    Friend Shared Function GetRecord( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
                ByVal intOrderID As Integer, _
                ByVal intProductID As Integer) As clsRalbetoDsOrdersDetails

        'Retrieves ONE row of data from the table using inline SQL building.
        '--------------------------------------------------------------------
        'NOTE: This method returns a new instance of the data as a typed
        '      dataset for it use within the Business Object.
        '--------------------------------------------------------------------

        Try

            Dim strSQL As String
            ' Identical text to the query in the preceding overload, so a change to one should be
            ' made to both.
            strSQL = "SELECT [OrderID], " & _
                "[ProductID], " & _
                "[OrderItemType], " & _
                "[ItemUnitPrice], " & _
                "[ItemQuantity], " & _
                "[OrderItemWeight], " & _
                "[ProductPick], " & _
                "[PriceChangeReason], " & _
                "[OrderItemWeightBased], " & _
                "[InPickingList], " & _
                "[OrderItemNote], " & _
                "[OrderItemQuantity], " & _
                "[OrderDetailsID], " & _
                "[OrderItemPickInfo], " & _
                "[OrderItemStatusCode], " & _
                    "[OrderItemReady] " & _
                    "FROM [OrdersDetails] " & _
                    "WHERE [OrderID] = @OrderID AND [ProductID] = @ProductID"

            Using cmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                Const cnstTimeoutSeconds As Integer = 15
                cmdCommand.CommandTimeout = cnstTimeoutSeconds

                ' Bound as Int from the Integer arguments, matching the placeholders above.
                cmdCommand.Parameters.AddWithValue("@OrderID", intOrderID)
                cmdCommand.Parameters.AddWithValue("@ProductID", intProductID)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)

                    Dim dsDataSet As New clsRalbetoDsOrdersDetails()

                    ' The result is a dataset, not a row. Callers read the first row of its
                    ' OrdersDetails table and have to allow for it being empty.
                    daAdapter.Fill(dsDataSet, "OrdersDetails")

                    Return dsDataSet

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' The prefix names GetRecord, which tells these failures apart from those of the
            ' GetDataSet overloads in logs.
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetRecord: Error retrieving data from table ""OrdersDetails"": " & _
                ex.Message, ex)

        End Try

    End Function

    Friend Shared Function GetRecord( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter _
            ) As clsRalbetoDsOrdersDetails

        'Retrieves ONE row of data from the table using inline SQL building.
        '--------------------------------------------------------------------
        'NOTE: This method returns a new instance of the data as a typed
        '      dataset for it use within the Business Object.
        '--------------------------------------------------------------------

        Dim strSQL As String
        Dim spParam As SqlClient.SqlParameter

        Try

            'Build the SQL SELECT statement, one clause for each parameter.
            Dim arrClauses As New List(Of String)
            strSQL = "SELECT [OrderID], " & _
                "[ProductID], " & _
                "[OrderItemType], " & _
                "[ItemUnitPrice], " & _
                "[ItemQuantity], " & _
                "[OrderItemWeight], " & _
                "[ProductPick], " & _
                "[PriceChangeReason], " & _
                "[OrderItemWeightBased], " & _
                "[InPickingList], " & _
                "[OrderItemNote], " & _
                "[OrderItemQuantity], " & _
                "[OrderDetailsID], " & _
                "[OrderItemPickInfo], " & _
                "[OrderItemStatusCode], " & _
                    "[OrderItemReady] " & _
                    "FROM [OrdersDetails]"

            'Check for parameters, adding WHERE and AND as needed.
            For Each spParam In aspParams

                ' Same '@' rule as GetDataSet.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' For example, "@OrderDetailsID" gives "[OrderDetailsID] = @OrderDetailsID".
                    arrClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next spParam

            ' With no parameters there is no WHERE clause, and the whole table is returned despite
            ' the method's name.
            If arrClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(arrClauses.ToArray(), " AND ")
            End If

            'Execute the query and return the results.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, _
                    scConnection, _
                    stTransaction)
                Const cnstTimeoutSeconds As Integer = 15
                cmdCommand.CommandTimeout = cnstTimeoutSeconds

                ' The caller's parameter objects are bound to the placeholders above, with the
                ' same reuse limit as in GetDataSet.
                cmdCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)

                    Dim dsDataSet As New clsRalbetoDsOrdersDetails()

                    ' Fills a dataset created for this call.
                    daAdapter.Fill(dsDataSet, "OrdersDetails")

                    Return dsDataSet

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Keeps the original exception as the inner exception.
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetRecord: Error retrieving data from table ""OrdersDetails"": " & _
                ex.Message, ex)

        End Try

    End Function

#Region " Return Typed Record with LIKE comparison (inline SQL) "

    ''' <summary>
    ''' The LIKE counterpart of GetRecord. A String value with wildcards can match many rows, all of
    ''' which are returned.
    ''' </summary>
    Friend Shared Function GetRecordLike( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter _
            ) As clsRalbetoDsOrdersDetails

        'Retrieves ONE row of data from the table using inline SQL building.
        '--------------------------------------------------------------------
        'NOTE: This method returns a new instance of the data as a typed
        '      dataset for it use within the Business Object.
        '--------------------------------------------------------------------

        Dim strSQL As String
        Dim spParam As SqlClient.SqlParameter

        Try

            'Build the SQL SELECT statement, one clause for each parameter.
            Dim arrClauses As New List(Of String)
            strSQL = "SELECT [OrderID], " & _
                "[ProductID], " & _
                "[OrderItemType], " & _
                "[ItemUnitPrice], " & _
                "[ItemQuantity], " & _
                "[OrderItemWeight], " & _
                "[ProductPick], " & _
                "[PriceChangeReason], " & _
                "[OrderItemWeightBased], " & _
                "[InPickingList], " & _
                "[OrderItemNote], " & _
                "[OrderItemQuantity], " & _
                "[OrderDetailsID], " & _
                "[OrderItemPickInfo], " & _
                "[OrderItemStatusCode], " & _
                    "[OrderItemReady] " & _
                    "FROM [OrdersDetails]"

            'Check for parameters, adding WHERE and AND as needed.
            For Each spParam In aspParams

                ' Same '@' rule as the other filtered methods.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' As in GetDataSetLike, only a String Value produces LIKE.
                    If TypeOf spParam.Value Is String Then
                        arrClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        ' Non-string values, and Nothing or DBNull.Value, fall to equality.
                        arrClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If

            Next spParam

            ' Clauses are joined with AND, so every parameter must match.
            If arrClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(arrClauses.ToArray(), " AND ")
            End If

            'Execute the query and return the results.
            Using cmdCommand As New SqlClient.SqlCommand(strSQL, _
                    scConnection, _
                    stTransaction)
                Const cnstTimeoutSeconds As Integer = 15
                cmdCommand.CommandTimeout = cnstTimeoutSeconds

                ' Binds the caller's parameter objects to the placeholders built above.
                cmdCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)

                    Dim dsDataSet As New clsRalbetoDsOrdersDetails()

                    ' Fills a dataset created for this call.
                    daAdapter.Fill(dsDataSet, "OrdersDetails")

                    Return dsDataSet

                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Wraps any failure, the '@' check included.
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.GetRecord: Error retrieving data from table ""OrdersDetails"": " & _
                ex.Message, ex)

        End Try

    End Function

#End Region

    ''' <summary>
    ''' Loads every row into the caller's DataSet. Fill creates the OrdersDetails table if it is
    ''' absent and otherwise adds to it: existing rows stay, and if the table has a primary key,
    ''' rows with the same key are refreshed rather than duplicated.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

        'Retrieves ALL of the data from the table
        Try

            Dim strSQL As String
            ' The same column list as the Get methods, so a typed DataSet passed in fills its
            ' typed columns.
            strSQL = "SELECT [OrderID], " & _
                 "[ProductID], " & _
                 "[OrderItemType], " & _
                 "[ItemUnitPrice], " & _
                 "[ItemQuantity], " & _
                 "[OrderItemWeight], " & _
                 "[ProductPick], " & _
                 "[PriceChangeReason], " & _
                 "[OrderItemWeightBased], " & _
                 "[InPickingList], " & _
                 "[OrderItemNote], " & _
                 "[OrderItemQuantity], " & _
                 "[OrderDetailsID], " & _
                 "[OrderItemPickInfo], " & _
                 "[OrderItemStatusCode], " & _
                    "[OrderItemReady] " & _
                    "FROM [OrdersDetails]"

            ' These Fill methods open and dispose their own connection from
            ' Connection.RalbetoConnectionString. They never take part in a caller's transaction.
            Using cnRALBETO As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' Opened here, so the adapter finds it open and leaves it to this method to close.
                cnRALBETO.Open()

                Using cmdCommand As New SqlClient.SqlCommand(strSQL, cnRALBETO)
                    Const cnstTimeoutSeconds As Integer = 15
                    cmdCommand.CommandTimeout = cnstTimeoutSeconds

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)

                        ' Runs outside any transaction the caller holds, so it does not see that
                        ' transaction's uncommitted changes.
                        daAdapter.Fill(dsDataSet, "OrdersDetails")

                    End Using

                End Using

                ' Closing explicitly is redundant with the Dispose at End Using, but harmless.
                cnRALBETO.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' A thread abort passes through unwrapped.
            Throw

        Catch ex As Exception

            ' The connection is disposed by Using before this wrapper reaches the caller.
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.Fill: Error retrieving data from table ""OrdersDetails"": " & _
                ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Loads every row into the caller's DataSet in the order given by strOrderBy. With no WHERE
    ''' clause, the check can run before the SQL is built.
    ''' </summary>
    Friend Shared Sub FillSort( _
            ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String)

        'Retrieves ALL of the data from the table, returning it in the order
        'specified by the parameter(s).
        Try

            'Only column names with an optional sort direction are accepted.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                ' Raised for any text outside the name list pattern, for example a function call
                ' or a semicolon. Nothing skips the check.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            Dim strSQL As String
            ' The checked sort text goes through OrderByTerm straight into the SQL text.
            strSQL = "SELECT [OrderID], " & _
                 "[ProductID], " & _
                 "[OrderItemType], " & _
                 "[ItemUnitPrice], " & _
                 "[ItemQuantity], " & _
                 "[OrderItemWeight], " & _
                 "[ProductPick], " & _
                 "[PriceChangeReason], " & _
                 "[OrderItemWeightBased], " & _
                 "[InPickingList], " & _
                 "[OrderItemNote], " & _
                 "[OrderItemQuantity], " & _
                 "[OrderDetailsID], " & _
                 "[OrderItemPickInfo], " & _
                 "[OrderItemStatusCode], " & _
                    "[OrderItemReady] " & _
                    "FROM [OrdersDetails] ORDER BY " & OrderByTerm(strOrderBy)

            ' A new connection for this call only, unrelated to any connection the caller holds.
            Using cnRALBETO As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' Opened explicitly, so Fill leaves it open until the Close below.
                cnRALBETO.Open()

                Using cmdCommand As New SqlClient.SqlCommand(strSQL, cnRALBETO)
                    Const cnstTimeoutSeconds As Integer = 15
                    cmdCommand.CommandTimeout = cnstTimeoutSeconds

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)

                        ' Appends to or refreshes the existing OrdersDetails table in the given
                        ' order. A table already holding rows keeps them where they were, so the
                        ' sort applies only to newly added rows.
                        daAdapter.Fill(dsDataSet, "OrdersDetails")

                    End Using

                End Using

                ' Closes before the Using disposes the connection.
                cnRALBETO.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Passed through unwrapped, like the other methods.
            Throw

        Catch ex As Exception

            ' Sort validation failures arrive here wrapped, behind this prefix.
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.Fill: Error retrieving data from table ""OrdersDetails"": " & _
                ex.Message, ex)

        End Try

    End Sub

#Region " Regular Get Methods (parameterized SQL) "

    ''' <summary>
    ''' The equality filter of GetDataSet, run on a connection of its own and loaded into the
    ''' caller's DataSet rather than a new one. No parameters means every row.
    ''' </summary>
    Friend Shared Sub Fill( _
            ByVal dsDataSet As DataSet, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        'Retrieves the requested data from the table
        Dim spParam As SqlClient.SqlParameter

        Try

            'Build the SQL SELECT statement, one clause for each parameter
            Dim arrClauses As New List(Of String)
            Dim strSQL As String
            strSQL = "SELECT [OrderID], " & _
                 "[ProductID], " & _
                 "[OrderItemType], " & _
                 "[ItemUnitPrice], " & _
                 "[ItemQuantity], " & _
                 "[OrderItemWeight], " & _
                 "[ProductPick], " & _
                 "[PriceChangeReason], " & _
                 "[OrderItemWeightBased], " & _
                 "[InPickingList], " & _
                 "[OrderItemNote], " & _
                 "[OrderItemQuantity], " & _
                 "[OrderDetailsID], " & _
                 "[OrderItemPickInfo], " & _
                 "[OrderItemStatusCode], " & _
                    "[OrderItemReady] " & _
                    "FROM [OrdersDetails]"

            ' Each parameter adds one equality clause, keyed on its name without the '@'.
            For Each spParam In aspParams

                ' A name without '@' stops the method before any connection is opened.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' For example, "@OrderID" gives "[OrderID] = @OrderID".
                    arrClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next spParam

            ' Clauses are joined with AND, so rows must match every parameter.
            If arrClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(arrClauses.ToArray(), " AND ")
            End If

            ' The connection is opened only after the SQL has been built, so bad parameters never
            ' cost a connection.
            Using cnRALBETO As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                cnRALBETO.Open()

                Using cmdCommand As New SqlClient.SqlCommand(strSQL, cnRALBETO)
                    Const cnstTimeoutSeconds As Integer = 15
                    cmdCommand.CommandTimeout = cnstTimeoutSeconds

                    ' These parameter objects then belong to this command's collection, with the
                    ' same reuse limit as in GetDataSet.
                    cmdCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)

                        ' Matching rows are added to the table already in the DataSet or refresh
                        ' it; none are removed.
                        daAdapter.Fill(dsDataSet, "OrdersDetails")

                    End Using

                End Using

                ' Closed before disposal, as in the other Fill methods.
                cnRALBETO.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Every error, including the '@' check, leaves wrapped with its inner exception.
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.Fill: Error retrieving data from table ""OrdersDetails"": " & _
                ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' The equality filter of Fill, plus a validated ORDER BY, run on the method's own connection
    ''' into the caller's DataSet.
    ''' </summary>
    Friend Shared Sub FillSort( _
            ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        'Retrieves the requested data from the table according to the specified
        'order to sort by
        Dim spParam As SqlClient.SqlParameter

        Try

            'Build the SQL SELECT statement, one clause for each parameter
            Dim arrClauses As New List(Of String)
            Dim strSQL As String
            strSQL = "SELECT [OrderID], " & _
                 "[ProductID], " & _
                 "[OrderItemType], " & _
                 "[ItemUnitPrice], " & _
                 "[ItemQuantity], " & _
                 "[OrderItemWeight], " & _
                 "[ProductPick], " & _
                 "[PriceChangeReason], " & _
                 "[OrderItemWeightBased], " & _
                 "[InPickingList], " & _
                 "[OrderItemNote], " & _
                 "[OrderItemQuantity], " & _
                 "[OrderDetailsID], " & _
                 "[OrderItemPickInfo], " & _
                 "[OrderItemStatusCode], " & _
                    "[OrderItemReady] " & _
                    "FROM [OrdersDetails]"

            ' Same '@' check and clause building as the filtered Fill.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Each clause compares the column with its own placeholder by equality.
                    arrClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next spParam

            ' The WHERE text is built before ORDER BY is appended, so the two come in the order
            ' SQL requires.
            If arrClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(arrClauses.ToArray(), " AND ")
            End If

            'Only column names with an optional sort direction are accepted.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                ' Raised when strOrderBy does not match the name list pattern. Nothing is not
                ' checked and reaches OrderByTerm as it is.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            'Add the required sort order to the SQL statement
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' A connection of its own, opened after all text checks have passed.
            Using cnRALBETO As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                cnRALBETO.Open()

                Using cmdCommand As New SqlClient.SqlCommand(strSQL, cnRALBETO)
                    Const cnstTimeoutSeconds As Integer = 15
                    cmdCommand.CommandTimeout = cnstTimeoutSeconds

                    ' Only the filter parameters are bound, and the sort text has none.
                    cmdCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)

                        ' Rows are added to or refresh the DataSet's OrdersDetails table.
                        daAdapter.Fill(dsDataSet, "OrdersDetails")

                    End Using

                End Using

                ' Closed here, then disposed by End Using.
                cnRALBETO.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Both parameter and sort validation failures arrive wrapped behind this prefix.
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.Fill: Error retrieving data from table ""OrdersDetails"": " & _
                ex.Message, ex)

        End Try

    End Sub

#End Region

#Region " Regular Get Methods with LIKE comparison (parameterized SQL) "

    ''' <summary>
    ''' The LIKE variant of the filtered Fill: String values are compared with LIKE, others with =,
    ''' and the rows are added to the caller's DataSet on a connection of its own.
    ''' </summary>
    Friend Shared Sub FillLike( _
            ByVal dsDataSet As DataSet, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        'Retrieves the requested data from the table
        Dim spParam As SqlClient.SqlParameter

        Try

            'Build the SQL SELECT statement, one clause for each parameter
            Dim arrClauses As New List(Of String)
            Dim strSQL As String
            strSQL = "SELECT [OrderID], " & _
                 "[ProductID], " & _
                 "[OrderItemType], " & _
                 "[ItemUnitPrice], " & _
                 "[ItemQuantity], " & _
                 "[OrderItemWeight], " & _
                 "[ProductPick], " & _
                 "[PriceChangeReason], " & _
                 "[OrderItemWeightBased], " & _
                 "[InPickingList], " & _
                 "[OrderItemNote], " & _
                 "[OrderItemQuantity], " & _
                 "[OrderDetailsID], " & _
                 "[OrderItemPickInfo], " & _
                 "[OrderItemStatusCode], " & _
                    "[OrderItemReady] " & _
                    "FROM [OrdersDetails]"

            ' One clause per parameter, in the order the parameters were passed.
            For Each spParam In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' A String Value selects LIKE, so "A%" on @OrderItemNote gives
                    ' "[OrderItemNote] LIKE @OrderItemNote" and matches notes starting with A.
                    If TypeOf spParam.Value Is String Then
                        arrClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        ' Any other value, Nothing and DBNull.Value included, is compared with =.
                        arrClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If

            Next spParam

            ' Every clause must hold, since they are joined with AND.
            If arrClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(arrClauses.ToArray(), " AND ")
            End If

            ' Opened only after every parameter name has passed the check.
            Using cnRALBETO As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                cnRALBETO.Open()

                Using cmdCommand As New SqlClient.SqlCommand(strSQL, cnRALBETO)
                    Const cnstTimeoutSeconds As Integer = 15
                    cmdCommand.CommandTimeout = cnstTimeoutSeconds

                    ' The pattern strings are bound as values, so wildcards take effect only
                    ' through LIKE.
                    cmdCommand.Parameters.AddRange(aspParams)

                    Using daAdapter As New SqlClient.SqlDataAdapter(cmdCommand)

                        ' Adds to or refreshes the existing table without clearing it first.
                        daAdapter.Fill(dsDataSet, "OrdersDetails")

                    End Using

                End Using

                ' Explicit close before the Using disposes the connection.
                cnRALBETO.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Thread aborts bypass the wrapping.
            Throw

        Catch ex As Exception

            ' Wraps all other failures, keeping the original as the inner exception.
            Throw New ApplicationException("clsRalbetoDbOrdersDetails.Fill: Error retrieving data from table ""OrdersDetails"": " & _
                ex.Message, ex)

        End Try

    End Sub

#End Region

#End Region

End Class
