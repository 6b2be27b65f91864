' Loads rows of the Orders table into the "Orders" DataTable of a caller-supplied DataSet through
' a family of overloads. They differ in three ways: whether they open their own connection from
' Connection.RalbetoConnectionString or run on the caller's SqlConnection, whether they filter by
' one OrderID or by a ParamArray of SqlParameters, and whether a sort clause is appended.
' Parameter-driven overloads turn each parameter name into a column filter after checking it with
' IsOrdersColumn against astrOrdersColumns. Sort overloads pass their clause through
' ValidateOrderBy before OrderByTerm splices it into the SQL. Every overload wraps any failure,
' including these validation errors, in an ApplicationException prefixed
' "clsRalbetoDbOrders.Fill", while ThreadAbortException passes through unwrapped.
Partial Friend NotInheritable Class clsRalbetoDbOrders

    ''' <summary>Fill the Orders DataTable with records that match the specified criteria.</summary>
    ''' <param name="dsDataSet">Dataset to contain the Orders DataTable.</param>
    ''' <param name="aspParams">SqlParameters specifying which Orders to retrieve.</param>
    ''' <exception cref="System.ApplicationException">clsRalbetoDbOrders.Fill: Error retrieving data from table "Orders": <see cref="Exception.Message" /></exception>
    Friend Shared Sub FillLike(dsDataSet As DataSet, ByVal ParamArray aspParams As SqlClient.SqlParameter())
        ' The validation throws in the loop below sit inside this Try, so a bad parameter name
        ' reaches the caller wrapped by the generic catch, with the specific message kept as
        ' InnerException.
        Try
            ' The column list is written out rather than using SELECT *, and it matches
            ' astrOrdersColumns name for name and in the same order. With no filters this text
            ' returns every row of the table.
            Dim strCmd As String = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders]"
            ' Collects one "[Column] op @Param" fragment per parameter. These fragments are later
            ' joined into a single WHERE clause.
            Dim alstrParamFilters As New List(Of String)

            ' Each parameter plays two roles. Its name, minus the '@', becomes the column being
            ' filtered, and its value is bound to the placeholder of the same name. A parameter
            ' named "@OrderNo" therefore filters the OrderNo column.
            For Each pParam As SqlClient.SqlParameter In aspParams

                ' Put field name in brackets in case name contains space
                If Not pParam.ParameterName.StartsWith("@") Then
                    ' This message and the one below end up as the InnerException message. The
                    ' caller sees the "clsRalbetoDbOrders.Fill" prefix first, followed by this
                    ' text.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                ElseIf Not IsOrdersColumn(pParam.ParameterName.Trim("@"c)) Then
                    ' Trim removes '@' from both ends, so "@OrderNo" is checked as "OrderNo". The
                    ' check ignores case, so "@orderno" also passes. Only names on the whitelist
                    ' are ever spliced into the SQL text; values travel only as parameters.
                    Throw New ApplicationException("Parameter name is not a column of table ""Orders"". Parameter: " & pParam.ParameterName)
                ElseIf TypeOf pParam.Value Is String Then
                    ' String values are compared with LIKE, so wildcards in the value take effect.
                    ' For example, "12%" for @OrderNo matches every OrderNo starting with 12. A
                    ' string with no wildcards behaves much like equality.
                    alstrParamFilters.Add("[" & pParam.ParameterName.Trim("@"c) & "] LIKE " & pParam.ParameterName)
                Else
                    ' Every non-string value takes this branch, including Nothing, DBNull and
                    ' numeric, date or Boolean values.
                    alstrParamFilters.Add("[" & pParam.ParameterName.Trim("@"c) & "] = " & pParam.ParameterName)
                End If
            Next pParam
            ' Fragments are joined with AND, so all conditions must hold. For example, @CompanyID
            ' = 5 and @OrderNo = "12%" give " WHERE [CompanyID] = @CompanyID AND [OrderNo] LIKE
            ' @OrderNo". An empty ParamArray adds no WHERE and loads the whole table.
            If alstrParamFilters.Count > 0 Then strCmd &= " WHERE " & Join(alstrParamFilters.ToArray, " AND ")

            ' This overload owns its connection. The Using block disposes it on every path,
            ' including when Fill throws.
            Using cnDatConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                cnDatConnection.Open()

                Using scmCommand As New SqlClient.SqlCommand(strCmd, cnDatConnection)
                    ' Fifteen seconds, shorter than the SqlCommand default of 30. A query that
                    ' runs longer fails with a SqlException, which the catch below wraps.
                    scmCommand.CommandTimeout = 15
                    ' These are the same parameter objects whose names built the WHERE text, so
                    ' names and placeholders always agree. A SqlParameter can belong to only one
                    ' SqlParameterCollection at a time.
                    scmCommand.Parameters.AddRange(aspParams)

                    Using sdpDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        ' Rows are added to the DataTable named "Orders" in dsDataSet, which is
                        ' created if it does not exist. Existing rows are not cleared first. If
                        ' the table has a primary key, incoming rows with a matching key update
                        ' the existing ones instead of being appended.
                        sdpDataAdapter.Fill(dsDataSet, "Orders")
                    End Using
                End Using

                ' This closes the connection on the success path; disposal at End Using covers the
                ' exception path.
                cnDatConnection.Close()
            End Using

        Catch threadEx As Threading.ThreadAbortException
            ' The abort is caught ahead of the general handler so it propagates as itself rather
            ' than being turned into an ApplicationException.
            Throw

        Catch ex As Exception
            ' Every other failure becomes an ApplicationException that keeps the original as
            ' InnerException. Every overload in this class uses the "clsRalbetoDbOrders.Fill" prefix.
            Throw New ApplicationException("clsRalbetoDbOrders.Fill: Error retrieving data from table ""Orders"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>Fill the Orders DataTable with records that match the specified criteria.</summary>
    ''' <param name="dsDataSet">Dataset to contain the Orders DataTable.</param>
    ''' <param name="aspParams">SqlParameters specifying which Orders to retrieve.</param>
    ''' <exception cref="System.ApplicationException">clsRalbetoDbOrders.Fill: Error retrieving data from table "Orders": <see cref="Exception.Message" /></exception>
    Friend Shared Sub FillLikeSort(dsDataSet As DataSet, strOrderBy As String, ByVal ParamArray aspParams As SqlClient.SqlParameter())
        ' Filters exactly like the own-connection FillLike overload, then appends an ORDER BY
        ' built from strOrderBy.
        Try
            Dim strCmd As String = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders]"
            Dim alstrParamFilters As New List(Of String)

            For Each pParam As SqlClient.SqlParameter In aspParams

                ' Put field name in brackets in case name contains space
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                ElseIf Not IsOrdersColumn(pParam.ParameterName.Trim("@"c)) Then
                    Throw New ApplicationException("Parameter name is not a column of table ""Orders"". Parameter: " & pParam.ParameterName)
                ElseIf TypeOf pParam.Value Is String Then
                    alstrParamFilters.Add("[" & pParam.ParameterName.Trim("@"c) & "] LIKE " & pParam.ParameterName)
                Else
                    alstrParamFilters.Add("[" & pParam.ParameterName.Trim("@"c) & "] = " & pParam.ParameterName)
                End If
            Next pParam
            If alstrParamFilters.Count > 0 Then strCmd &= " WHERE " & Join(alstrParamFilters.ToArray, " AND ")
            ' Validation happens after the WHERE text is built but before anything from strOrderBy
            ' reaches the command. An invalid clause therefore throws before any connection is
            ' opened.
            ValidateOrderBy(strOrderBy)
            ' The ORDER BY is added after the WHERE clause, which SQL requires. When strOrderBy is
            ' Nothing, ValidateOrderBy accepts it without checks, and the resulting text depends
            ' on OrderByTerm.
            strCmd &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnDatConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                cnDatConnection.Open()

                Using scmCommand As New SqlClient.SqlCommand(strCmd, cnDatConnection)
                    scmCommand.CommandTimeout = 15
                    ' The parameter names were already checked against the whitelist in the loop
                    ' above, so the placeholders in strCmd correspond one to one with this
                    ' collection.
                    scmCommand.Parameters.AddRange(aspParams)

                    Using sdpDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        ' Rows arrive in the order given by the ORDER BY. A later sort on a
                        ' DataView of the DataTable can still override that order.
                        sdpDataAdapter.Fill(dsDataSet, "Orders")
                    End Using
                End Using

                cnDatConnection.Close()
            End Using

        Catch threadEx As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' Validation failures from the loop and from ValidateOrderBy also land here, so they
            ' surface with the same prefixed message as database errors.
            Throw New ApplicationException("clsRalbetoDbOrders.Fill: Error retrieving data from table ""Orders"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>Fill the Orders DataTable with the one record that matches the specified criteria.</summary>
    ''' <param name="dsDataSet">Dataset to contain the Orders DataTable.</param>
    ''' <param name="intOrderID"><see cref="PlantControlSystemManager.clsRalbetoDbOrders.OrdersDataTable.OrderIDColumn">OrderID</see> of the row to retrieve.</param>
    ''' <exception cref="System.ApplicationException">clsRalbetoDbOrders.Fill: Error retrieving data from table "Orders": <see cref="Exception.Message" /></exception>
    Friend Shared Sub Fill(dsDataSet As DataSet, intOrderID As Integer)
        ' This query text is fixed, with only the ID bound as a parameter, so no name checks are
        ' needed.
        Try
            Dim strCmd As String = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders] WHERE [OrderID] = @OrderID"

            Using cnDatConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                cnDatConnection.Open()

                Using scmCommand As New SqlClient.SqlCommand(strCmd, cnDatConnection)
                    scmCommand.CommandTimeout = 15
                    ' AddWithValue infers the Int SQL type from the Integer argument. An ID that
                    ' matches no row, such as 0 or a negative number, raises no error and simply
                    ' adds nothing to the DataTable.
                    scmCommand.Parameters.AddWithValue("@OrderID", intOrderID)

                    Using sdpDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        ' At most the matching row is added. If the DataTable already holds rows
                        ' from earlier calls, they stay in place.
                        sdpDataAdapter.Fill(dsDataSet, "Orders")
                    End Using
                End Using

                ' Closes the connection on the success path; disposal at End Using handles the
                ' exception path.
                cnDatConnection.Close()
            End Using

        Catch threadEx As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' A connection or query failure for this ID comes back as an ApplicationException with
            ' the SqlException as InnerException.
            Throw New ApplicationException("clsRalbetoDbOrders.Fill: Error retrieving data from table ""Orders"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>Fill the Orders DataTable with the one record that matches the specified criteria.</summary>
    ''' <param name="dsDataSet">Dataset to contain the Orders DataTable.</param>
    ''' <param name="intOrderID"><see cref="PlantControlSystemManager.clsRalbetoDbOrders.OrdersDataTable.OrderIDColumn">OrderID</see> of the row to retrieve.</param>
    ''' <exception cref="System.ApplicationException">clsRalbetoDbOrders.Fill: Error retrieving data from table "Orders": <see cref="Exception.Message" /></exception>
    Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String, intOrderID As Integer)
        ' Loads the row for one OrderID, like the matching Fill overload, but also appends a
        ' validated ORDER BY clause.
        Try
            ' The clause is checked before the SQL string is built. An invalid sort therefore
            ' throws, and is wrapped below, before any connection is opened.
            ValidateOrderBy(strOrderBy)
            ' The sort term is appended after the fixed WHERE clause, so the single-ID filter
            ' still applies.
            Dim strCmd As String = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders] WHERE [OrderID] = @OrderID ORDER BY " & OrderByTerm(strOrderBy)

            Using cnDatConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                cnDatConnection.Open()

                Using scmCommand As New SqlClient.SqlCommand(strCmd, cnDatConnection)
                    scmCommand.CommandTimeout = 15
                    ' Same binding as the unsorted overload; only the command text differs.
                    scmCommand.Parameters.AddWithValue("@OrderID", intOrderID)

                    Using sdpDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                        sdpDataAdapter.Fill(dsDataSet, "Orders")
                    End Using
                End Using

                cnDatConnection.Close()
            End Using

        Catch threadEx As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' Errors raised by ValidateOrderBy and OrderByTerm are wrapped here along with
            ' database errors.
            Throw New ApplicationException("clsRalbetoDbOrders.Fill: Error retrieving data from table ""Orders"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>Fills the Orders DataTable with all records.</summary>
    ''' <param name="dsDataSet">Dataset to contain the Orders DataTable</param>
    ''' <param name="scConnection">Scheme.Connection &gt; SQL Connection to use for the query</param>
    Friend Shared Sub Fill(dsDataSet As DataSet, scConnection As SqlClient.SqlConnection)

        ' Runs on a connection owned by the caller. Nothing here opens, closes or disposes it.
        Try
            ' With no WHERE clause this query returns every row of the Orders table.
            Dim strCmd As String = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders]"

            ' Binding the command to scConnection lets the caller reuse one connection, or an open
            ' transaction's connection, across several fills.
            Using scmCommand As New SqlClient.SqlCommand(strCmd, scConnection)
                scmCommand.CommandTimeout = 15

                Using sdpDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    ' SqlDataAdapter.Fill opens a closed connection and closes it again
                    ' afterwards. An already open connection is left open.
                    sdpDataAdapter.Fill(dsDataSet, "Orders")
                End Using
            End Using

        Catch threadEx As Threading.ThreadAbortException
            ' Rethrown unchanged, as in the other overloads.
            Throw

        Catch ex As Exception
            ' A null or unusable scConnection fails during Fill and comes back wrapped with this
            ' prefix.
            Throw New ApplicationException("clsRalbetoDbOrders.Fill: Error retrieving data from table ""Orders"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>Fills the Orders DataTable with all records.</summary>
    ''' <param name="dsDataSet">Dataset to contain the Orders DataTable</param>
    ''' <param name="scConnection">Scheme.Connection &gt; SQL Connection to use for the query</param>
    Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String, scConnection As SqlClient.SqlConnection)

        Try
            ' This check runs first, so a bad clause never reaches the SQL text and the caller's
            ' connection is never used.
            ValidateOrderBy(strOrderBy)
            ' Loads the entire table in the order given by the validated sort term.
            Dim strCmd As String = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders] ORDER BY " & OrderByTerm(strOrderBy)

            Using scmCommand As New SqlClient.SqlCommand(strCmd, scConnection)
                scmCommand.CommandTimeout = 15

                Using sdpDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    ' Whether scConnection is open afterwards follows the same rule as in the
                    ' unsorted overload.
                    sdpDataAdapter.Fill(dsDataSet, "Orders")
                End Using
            End Using

        Catch threadEx As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' The caller's connection is not closed here on failure; its state stays the caller's
            ' responsibility.
            Throw New ApplicationException("clsRalbetoDbOrders.Fill: Error retrieving data from table ""Orders"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>Fill the Orders DataTable with records that match the specified criteria.</summary>
    ''' <param name="dsDataSet">Dataset to contain the Orders DataTable.</param>
    ''' <param name="scConnection">Scheme.Connection &gt; SQL Connection to use for the query</param>
    ''' <param name="aspParams">SqlParameters specifying which Orders to retrieve.</param>
    ''' <exception cref="System.ApplicationException">clsRalbetoDbOrders.Fill: Error retrieving data from table "Orders": <see cref="Exception.Message" /></exception>
    Friend Shared Sub Fill(dsDataSet As DataSet, scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter())

        ' Filters on the caller's connection, but unlike FillLike every parameter is compared with
        ' '=', whatever its value type.
        Try
            Dim strCmd As String = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders]"
            ' Holds one equality fragment per parameter for the WHERE clause.
            Dim alstrParamFilters As New List(Of String)

            For Each pParam As SqlClient.SqlParameter In aspParams

                ' Put field name in brackets in case name contains space
                If Not pParam.ParameterName.StartsWith("@") Then
                    ' Name checks match the other overloads and are wrapped by the catch below.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                ElseIf Not IsOrdersColumn(pParam.ParameterName.Trim("@"c)) Then
                    ' Only whitelisted column names are spliced into the command text.
                    Throw New ApplicationException("Parameter name is not a column of table ""Orders"". Parameter: " & pParam.ParameterName)
                Else
                    ' Strings are also compared with '=' here, so '%' and '_' in a value are
                    ' matched as literal characters. For example, "12%" finds only an OrderNo that
                    ' is exactly "12%".
                    alstrParamFilters.Add("[" & pParam.ParameterName.Trim("@"c) & "] = " & pParam.ParameterName)
                End If
            Next pParam
            ' As in the other overloads, an empty ParamArray means no WHERE clause, which loads
            ' every row.
            If alstrParamFilters.Count > 0 Then strCmd &= " WHERE " & Join(alstrParamFilters.ToArray, " AND ")

            Using scmCommand As New SqlClient.SqlCommand(strCmd, scConnection)
                scmCommand.CommandTimeout = 15
                ' Attaches the caller's parameter objects, whose names now appear as placeholders
                ' in strCmd.
                scmCommand.Parameters.AddRange(aspParams)

                Using sdpDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    ' Adds matching rows to the "Orders" DataTable, opening scConnection only if
                    ' it was closed.
                    sdpDataAdapter.Fill(dsDataSet, "Orders")
                End Using
            End Using

        Catch threadEx As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' Name-validation errors and SQL errors share this prefixed message.
            Throw New ApplicationException("clsRalbetoDbOrders.Fill: Error retrieving data from table ""Orders"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>Fill the Orders DataTable with records that match the specified criteria.</summary>
    ''' <param name="dsDataSet">Dataset to contain the Orders DataTable.</param>
    ''' <param name="scConnection">Scheme.Connection &gt; SQL Connection to use for the query</param>
    ''' <param name="aspParams">SqlParameters specifying which Orders to retrieve.</param>
    ''' <exception cref="System.ApplicationException">clsRalbetoDbOrders.Fill: Error retrieving data from table "Orders": <see cref="Exception.Message" /></exception>
    Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String, scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter())

        ' Exact-match filtering on the caller's connection, followed by a validated sort clause.
        Try
            Dim strCmd As String = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders]"
            Dim alstrParamFilters As New List(Of String)

            For Each pParam As SqlClient.SqlParameter In aspParams

                ' Put field name in brackets in case name contains space
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                ElseIf Not IsOrdersColumn(pParam.ParameterName.Trim("@"c)) Then
                    Throw New ApplicationException("Parameter name is not a column of table ""Orders"". Parameter: " & pParam.ParameterName)
                Else
                    ' Same exact-match rule as the unsorted overload: strings are never compared
                    ' with LIKE.
                    alstrParamFilters.Add("[" & pParam.ParameterName.Trim("@"c) & "] = " & pParam.ParameterName)
                End If
            Next pParam
            ' An empty ParamArray leaves only the ORDER BY added below.
            If alstrParamFilters.Count > 0 Then strCmd &= " WHERE " & Join(alstrParamFilters.ToArray, " AND ")
            ' Validation runs after the filters are built but before the sort text is spliced in.
            ValidateOrderBy(strOrderBy)
            ' The sort term must follow the WHERE clause in the SQL text.
            strCmd &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmCommand As New SqlClient.SqlCommand(strCmd, scConnection)
                scmCommand.CommandTimeout = 15
                ' The parameter collection matches the placeholders built in the loop above.
                scmCommand.Parameters.AddRange(aspParams)

                Using sdpDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    ' Rows come back in the requested order and are added to the existing
                    ' DataTable contents.
                    sdpDataAdapter.Fill(dsDataSet, "Orders")
                End Using
            End Using

        Catch threadEx As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' Failures from the loop, ValidateOrderBy or the query all surface through this one
            ' message format.
            Throw New ApplicationException("clsRalbetoDbOrders.Fill: Error retrieving data from table ""Orders"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>Fill the Orders DataTable with records that match the specified criteria.</summary>
    ''' <param name="dsDataSet">Dataset to contain the Orders DataTable.</param>
    ''' <param name="scConnection">Scheme.Connection &gt; SQL Connection to use for the query</param>
    ''' <param name="aspParams">SqlParameters specifying which Orders to retrieve.</param>
    ''' <exception cref="System.ApplicationException">clsRalbetoDbOrders.Fill: Error retrieving data from table "Orders": <see cref="Exception.Message" /></exception>
    Friend Shared Sub FillLike(dsDataSet As DataSet, scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter())

        ' Pattern-matching filter on the caller's connection, mirroring the own-connection
        ' FillLike overload.
        Try
            Dim strCmd As String = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders]"
            Dim alstrParamFilters As New List(Of String)

            For Each pParam As SqlClient.SqlParameter In aspParams

                ' Put field name in brackets in case name contains space
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                ElseIf Not IsOrdersColumn(pParam.ParameterName.Trim("@"c)) Then
                    Throw New ApplicationException("Parameter name is not a column of table ""Orders"". Parameter: " & pParam.ParameterName)
                ElseIf TypeOf pParam.Value Is String Then
                    ' A string value is used as a LIKE pattern. An empty string matches only empty
                    ' values, and "%" matches every non-null value in the column.
                    alstrParamFilters.Add("[" & pParam.ParameterName.Trim("@"c) & "] LIKE " & pParam.ParameterName)
                Else
                    ' A DBNull or Nothing value ends up in an '=' comparison.
                    alstrParamFilters.Add("[" & pParam.ParameterName.Trim("@"c) & "] = " & pParam.ParameterName)
                End If
            Next pParam
            ' An empty ParamArray adds no WHERE clause and loads the whole table.
            If alstrParamFilters.Count > 0 Then strCmd &= " WHERE " & Join(alstrParamFilters.ToArray, " AND ")

            Using scmCommand As New SqlClient.SqlCommand(strCmd, scConnection)
                scmCommand.CommandTimeout = 15
                ' Same parameter objects, so every placeholder built above has a value.
                scmCommand.Parameters.AddRange(aspParams)

                Using sdpDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    ' Adds the matched rows; scConnection is opened and closed here only if it was
                    ' closed on entry.
                    sdpDataAdapter.Fill(dsDataSet, "Orders")
                End Using
            End Using

        Catch threadEx As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' The message is identical to the other overloads, so callers cannot tell which
            ' overload failed from the text alone.
            Throw New ApplicationException("clsRalbetoDbOrders.Fill: Error retrieving data from table ""Orders"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>Fill the Orders DataTable with records that match the specified criteria.</summary>
    ''' <param name="dsDataSet">Dataset to contain the Orders DataTable.</param>
    ''' <param name="scConnection">Scheme.Connection &gt; SQL Connection to use for the query</param>
    ''' <param name="aspParams">SqlParameters specifying which Orders to retrieve.</param>
    ''' <exception cref="System.ApplicationException">clsRalbetoDbOrders.Fill: Error retrieving data from table "Orders": <see cref="Exception.Message" /></exception>
    Friend Shared Sub FillLikeSort(dsDataSet As DataSet, strOrderBy As String, scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter())

        ' Combines LIKE filtering for strings and '=' for other values on the caller's connection,
        ' then adds a validated sort clause.
        Try
            Dim strCmd As String = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders]"
            Dim alstrParamFilters As New List(Of String)

            For Each pParam As SqlClient.SqlParameter In aspParams

                ' Put field name in brackets in case name contains space
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
                ElseIf Not IsOrdersColumn(pParam.ParameterName.Trim("@"c)) Then
                    Throw New ApplicationException("Parameter name is not a column of table ""Orders"". Parameter: " & pParam.ParameterName)
                ElseIf TypeOf pParam.Value Is String Then
                    ' Wildcards in a string value are honoured, as in the other FillLike
                    ' overloads.
                    alstrParamFilters.Add("[" & pParam.ParameterName.Trim("@"c) & "] LIKE " & pParam.ParameterName)
                Else
                    alstrParamFilters.Add("[" & pParam.ParameterName.Trim("@"c) & "] = " & pParam.ParameterName)
                End If
            Next pParam
            ' Builds the WHERE clause from the fragments, or none if there are no parameters.
            If alstrParamFilters.Count > 0 Then strCmd &= " WHERE " & Join(alstrParamFilters.ToArray, " AND ")
            ' Validation comes before the sort text is spliced in; an invalid clause throws here.
            ValidateOrderBy(strOrderBy)
            ' Appended after the WHERE clause, so filtering and sorting both apply.
            strCmd &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmCommand As New SqlClient.SqlCommand(strCmd, scConnection)
                scmCommand.CommandTimeout = 15
                ' Binds the values for the placeholders created above.
                scmCommand.Parameters.AddRange(aspParams)

                Using sdpDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    sdpDataAdapter.Fill(dsDataSet, "Orders")
                End Using
            End Using

        Catch threadEx As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' All failures are wrapped under the same prefix.
            Throw New ApplicationException("clsRalbetoDbOrders.Fill: Error retrieving data from table ""Orders"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>Fills the Orders DataTable with one specific record.</summary>
    ''' <param name="dsDataSet">Dataset to contain the Orders DataTable</param>
    ''' <param name="scConnection">Scheme.Connection &gt; SQL Connection to use for the query</param>
    ''' <param name="intOrderID"><see cref="PlantControlSystemManager.clsRalbetoDbOrders.OrdersDataTable.OrderIDColumn">Scheme.OrderID</see> of the row to retrieve</param>
    Friend Shared Sub Fill(dsDataSet As DataSet, scConnection As SqlClient.SqlConnection, intOrderID As Integer)

        ' Fixed single-ID query on the caller's connection, with no dynamic SQL text.
        Try
            Dim strCmd As String = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders] WHERE [OrderID] = @OrderID"

            Using scmCommand As New SqlClient.SqlCommand(strCmd, scConnection)
                scmCommand.CommandTimeout = 15
                ' A missing ID adds no rows and raises no error.
                scmCommand.Parameters.AddWithValue("@OrderID", intOrderID)

                Using sdpDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    ' The caller's connection keeps the open or closed state it had on entry.
                    sdpDataAdapter.Fill(dsDataSet, "Orders")
                End Using
            End Using

        Catch threadEx As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' Wraps connection and query failures.
            Throw New ApplicationException("clsRalbetoDbOrders.Fill: Error retrieving data from table ""Orders"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>Fills the Orders DataTable with one specific record.</summary>
    ''' <param name="dsDataSet">Dataset to contain the Orders DataTable</param>
    ''' <param name="scConnection">Scheme.Connection &gt; SQL Connection to use for the query</param>
    ''' <param name="intOrderID"><see cref="PlantControlSystemManager.clsRalbetoDbOrders.OrdersDataTable.OrderIDColumn">Scheme.OrderID</see> of the row to retrieve</param>
    Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String, scConnection As SqlClient.SqlConnection, intOrderID As Integer)

        ' Single-ID lookup on the caller's connection, with a validated sort clause appended.
        Try
            ' Checked before the SQL string is built, so an invalid sort throws without touching
            ' scConnection.
            ValidateOrderBy(strOrderBy)
            ' The fixed WHERE [OrderID] filter comes before the spliced ORDER BY term.
            Dim strCmd As String = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders] WHERE [OrderID] = @OrderID ORDER BY " & OrderByTerm(strOrderBy)

            Using scmCommand As New SqlClient.SqlCommand(strCmd, scConnection)
                scmCommand.CommandTimeout = 15
                ' Binds the ID as an Int parameter; only the command text differs from the
                ' unsorted overload.
                scmCommand.Parameters.AddWithValue("@OrderID", intOrderID)

                Using sdpDataAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    ' Adds the row, if any, to the "Orders" DataTable.
                    sdpDataAdapter.Fill(dsDataSet, "Orders")
                End Using
            End Using

        Catch threadEx As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' Sort validation failures surface here wrapped, like query errors.
            Throw New ApplicationException("clsRalbetoDbOrders.Fill: Error retrieving data from table ""Orders"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Whitelist of column names accepted as filter parameter names and as sort columns. It lists
    ''' the same names in the same order as the SELECT lists above, so a column added to the queries
    ''' must be added here, or it cannot be filtered or sorted on.
    ''' </summary>
    Private Shared ReadOnly astrOrdersColumns As String() = {"OrderID", "EmployeeID", "OrderedDate", "OrderInstructions", "OrderPackaged", "OrderPickup", "OrderCheckoutDate", "OrderInactive", "OrderNo", "OrderHalfPackaged", "CompanyID", "OrderNote", "OrderDelivery", "OrderAccountID", "OrderReady", "OrderExported", "OrderHookCount", "OrderCartonCount", "OrderSlip", "OrderLockDateTime", "OrderLocked", "OrderUploaded", "OrderUpdatePackedDate", "OrderItemsOrdered", "OrderItemsPicked", "OrderTotal", "CreditInvoiceNum", "CreditNote", "CreditReasonID", "SalesRepID", "FreightCompanyID", "OrderDiscount", "OrdersLocationID", "OrderPrinted", "OrderExportedDate", "OrderSource", "OrderTotalInc", "OrderCreditID", "OrderFreshCarton", "OrderFrozenCarton", "OrderPalletCount", "OrderIsFromStore"}

    ''' <summary>
    ''' Returns True only when strName equals one of the whitelisted columns. It is used before any
    ''' name is spliced into SQL text.
    ''' </summary>
    Private Shared Function IsOrdersColumn(strName As String) As Boolean
        For Each strColumn As String In astrOrdersColumns
            ' The comparison ignores case, so "orderno" matches "OrderNo". A Nothing or empty name
            ' matches no entry, and the method then returns False.
            If String.Equals(strColumn, strName, StringComparison.OrdinalIgnoreCase) Then Return True
        Next strColumn
        ' No whitelisted name matched, so the caller throws its own ApplicationException.
        Return False
    End Function

    ''' <summary>Accepts only sort clauses made of Orders columns, each optionally followed by ASC or DESC.</summary>
    Private Shared Sub ValidateOrderBy(strOrderBy As String)
        ' Nothing is accepted without checks, so any handling of a missing sort is left to
        ' OrderByTerm.
        If strOrderBy Is Nothing Then Exit Sub
        ' Each comma-separated term is validated on its own. For example, "OrderNo DESC,
        ' OrderTotal" is checked as "OrderNo DESC" and then " OrderTotal".
        For Each strTerm As String In strOrderBy.Split(","c)
            ' Spaces, tabs and line breaks separate a column from its direction. Empty pieces are
            ' dropped, so runs of whitespace and leading or trailing spaces do no harm.
            Dim astrParts As String() = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            ' An empty term, from an empty string or a stray comma such as "OrderNo,", gives zero
            ' parts. A term with three or more words, such as "OrderNo DESC X", gives too many.
            ' Both are rejected.
            If astrParts.Length = 0 OrElse astrParts.Length > 2 Then Throw New ApplicationException("Invalid ORDER BY clause.")

            ' The first word is the column, which may carry a table prefix and brackets.
            Dim strColumn As String = astrParts(0)
            ' "[Orders]." is 9 characters, so "[Orders].[OrderNo]" becomes "[OrderNo]" before the
            ' bracket step below.
            If strColumn.StartsWith("[Orders].", StringComparison.OrdinalIgnoreCase) Then
                strColumn = strColumn.Substring(9)
            ElseIf strColumn.StartsWith("Orders.", StringComparison.OrdinalIgnoreCase) Then
                ' "Orders." is 7 characters, so "Orders.OrderTotal" becomes "OrderTotal".
                strColumn = strColumn.Substring(7)
            End If
            ' The length check keeps a lone "[" from being treated as both the opening and the
            ' closing bracket. Such a name falls through and fails the whitelist check.
            If strColumn.Length >= 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
                ' Strips one pair of brackets, so "[OrderNo]" becomes "OrderNo".
                strColumn = strColumn.Substring(1, strColumn.Length - 2)
            End If
            ' Only whitelisted column names pass, after the prefix and brackets are removed.
            If Not IsOrdersColumn(strColumn) Then Throw New ApplicationException("Invalid ORDER BY clause.")

            ' The direction, if given, must be ASC or DESC in any letter case. When there is only
            ' one part, the default SQL order applies.
            If astrParts.Length = 2 AndAlso Not (String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase)) Then
                ' All rejections use the same message. The calling overload then wraps it in its
                ' prefixed ApplicationException.
                Throw New ApplicationException("Invalid ORDER BY clause.")
            End If
        Next strTerm
    End Sub

End Class
