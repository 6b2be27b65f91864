' Reads and writes rows of the Orders table through ADO.NET. The two Update overloads run on a
' connection and transaction the caller has already opened, so commit, rollback and closing stay
' with the caller. One overload writes every column from a typed row, and the other writes only
' the columns named by its parameters. The lookup methods each open their own connection from
' Connection.RalbetoConnectionString, fill a new clsRalbetoDtOrders and close the connection
' again; row lookups return the first filled row or Nothing, while table lookups hand the whole
' filled table to the caller. Every method rethrows ThreadAbortException as it is and wraps any
' other error in an ApplicationException that keeps the original as InnerException.
Imports System.Data.SqlClient
Imports System.Threading
Partial Friend NotInheritable Class clsRalbetoDbOrders
    ''' <summary>
    ''' Overwrites every column of the Orders row whose OrderID equals drRow's OrderID with the
    ''' values held in drRow. Columns the caller never touched are written back with whatever the
    ''' row already holds. The caller must pass an open connection and, if one is pending, its
    ''' transaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrOrders)
        Try
            Dim strSql As String
            ' OrderID appears only in the WHERE clause, so this statement can never change a row's
            ' key; every other column is in the SET list.
            strSql = "UPDATE [Orders] SET [EmployeeID] = @EmployeeID, [OrderedDate] = @OrderedDate, [OrderInstructions] = @OrderInstructions, [OrderPackaged] = @OrderPackaged, [OrderPickup] = @OrderPickup, [OrderCheckoutDate] = @OrderCheckoutDate, [OrderInactive] = @OrderInactive, [OrderNo] = @OrderNo, [OrderHalfPackaged] = @OrderHalfPackaged, [CompanyID] = @CompanyID, [OrderNote] = @OrderNote, [OrderDelivery] = @OrderDelivery, [OrderAccountID] = @OrderAccountID, [OrderReady] = @OrderReady, [OrderExported] = @OrderExported, [OrderHookCount] = @OrderHookCount, [OrderCartonCount] = @OrderCartonCount, [OrderSlip] = @OrderSlip, [OrderLockDateTime] = @OrderLockDateTime, [OrderLocked] = @OrderLocked, [OrderUploaded] = @OrderUploaded, [OrderUpdatePackedDate] = @OrderUpdatePackedDate, [OrderItemsOrdered] = @OrderItemsOrdered, [OrderItemsPicked] = @OrderItemsPicked, [OrderTotal] = @OrderTotal, [CreditInvoiceNum] = @CreditInvoiceNum, [CreditNote] = @CreditNote, [CreditReasonID] = @CreditReasonID, [SalesRepID] = @SalesRepID, [FreightCompanyID] = @FreightCompanyID, [OrderDiscount] = @OrderDiscount, [OrdersLocationID] = @OrdersLocationID, [OrderPrinted] = @OrderPrinted, [OrderExportedDate] = @OrderExportedDate, [OrderSource] = @OrderSource, [OrderTotalInc] = @OrderTotalInc, [OrderCreditID] = @OrderCreditID, [OrderFreshCarton] = @OrderFreshCarton, [OrderFrozenCarton] = @OrderFrozenCarton, [OrderPalletCount] = @OrderPalletCount, [OrderIsFromStore] = @OrderIsFromStore WHERE [OrderID] = @OrderID"
            ' Passing stTransaction enlists the command in the caller's transaction. SqlCommand
            ' refuses to execute on a connection that has a pending local transaction unless that
            ' transaction is set on the command.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                ' The timeout is in seconds and applies to this single ExecuteNonQuery.
                cmdToExecute.CommandTimeout = 15 'default is 30
                ' Each value is read from drRow by the shared FieldName constants. A DBNull in the
                ' row is sent as a typed NULL, so nullable columns are cleared rather than
                ' skipped.
                cmdToExecute.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow(FieldNameOrderID)
                cmdToExecute.Parameters.Add("@EmployeeID", SqlDbType.Int).Value = drRow(FieldNameEmployeeID)
                cmdToExecute.Parameters.Add("@OrderedDate", SqlDbType.DateTime).Value = drRow(FieldNameOrderedDate)
                cmdToExecute.Parameters.Add("@OrderInstructions", SqlDbType.VarChar).Value = drRow(FieldNameOrderInstructions)
                cmdToExecute.Parameters.Add("@OrderPackaged", SqlDbType.Bit).Value = drRow(FieldNameOrderPackaged)
                cmdToExecute.Parameters.Add("@OrderPickup", SqlDbType.Bit).Value = drRow(FieldNameOrderPickup)
                cmdToExecute.Parameters.Add("@OrderCheckoutDate", SqlDbType.DateTime).Value = drRow(FieldNameOrderCheckoutDate)
                cmdToExecute.Parameters.Add("@OrderInactive", SqlDbType.Bit).Value = drRow(FieldNameOrderInactive)
                cmdToExecute.Parameters.Add("@OrderNo", SqlDbType.VarChar).Value = drRow(FieldNameOrderNo)
                cmdToExecute.Parameters.Add("@OrderHalfPackaged", SqlDbType.Bit).Value = drRow(FieldNameOrderHalfPackaged)
                cmdToExecute.Parameters.Add("@CompanyID", SqlDbType.Int).Value = drRow(FieldNameCompanyID)
                cmdToExecute.Parameters.Add("@OrderNote", SqlDbType.VarChar).Value = drRow(FieldNameOrderNote)
                cmdToExecute.Parameters.Add("@OrderDelivery", SqlDbType.Bit).Value = drRow(FieldNameOrderDelivery)
                cmdToExecute.Parameters.Add("@OrderAccountID", SqlDbType.VarChar).Value = drRow(FieldNameOrderAccountID)
                cmdToExecute.Parameters.Add("@OrderReady", SqlDbType.Bit).Value = drRow(FieldNameOrderReady)
                cmdToExecute.Parameters.Add("@OrderExported", SqlDbType.Bit).Value = drRow(FieldNameOrderExported)
                cmdToExecute.Parameters.Add("@OrderHookCount", SqlDbType.Int).Value = drRow(FieldNameOrderHookCount)
                cmdToExecute.Parameters.Add("@OrderCartonCount", SqlDbType.Int).Value = drRow(FieldNameOrderCartonCount)
                cmdToExecute.Parameters.Add("@OrderSlip", SqlDbType.Bit).Value = drRow(FieldNameOrderSlip)
                cmdToExecute.Parameters.Add("@OrderLockDateTime", SqlDbType.DateTime).Value = drRow(FieldNameOrderLockDateTime)
                cmdToExecute.Parameters.Add("@OrderLocked", SqlDbType.Bit).Value = drRow(FieldNameOrderLocked)
                cmdToExecute.Parameters.Add("@OrderUploaded", SqlDbType.Bit).Value = drRow(FieldNameOrderUploaded)
                cmdToExecute.Parameters.Add("@OrderUpdatePackedDate", SqlDbType.DateTime).Value = drRow(FieldNameOrderUpdatePackedDate)
                ' The Decimal parameters carry no explicit precision or scale here, so the value's
                ' own precision is what gets sent.
                cmdToExecute.Parameters.Add("@OrderItemsOrdered", SqlDbType.Decimal).Value = drRow(FieldNameOrderItemsOrdered)
                cmdToExecute.Parameters.Add("@OrderItemsPicked", SqlDbType.Decimal).Value = drRow(FieldNameOrderItemsPicked)
                cmdToExecute.Parameters.Add("@OrderTotal", SqlDbType.Decimal).Value = drRow(FieldNameOrderTotal)
                cmdToExecute.Parameters.Add("@CreditInvoiceNum", SqlDbType.VarChar).Value = drRow(FieldNameCreditInvoiceNum)
                cmdToExecute.Parameters.Add("@CreditNote", SqlDbType.VarChar).Value = drRow(FieldNameCreditNote)
                cmdToExecute.Parameters.Add("@CreditReasonID", SqlDbType.Int).Value = drRow(FieldNameCreditReasonID)
                cmdToExecute.Parameters.Add("@SalesRepID", SqlDbType.Int).Value = drRow(FieldNameSalesRepID)
                cmdToExecute.Parameters.Add("@FreightCompanyID", SqlDbType.Int).Value = drRow(FieldNameFreightCompanyID)
                cmdToExecute.Parameters.Add("@OrderDiscount", SqlDbType.Money).Value = drRow(FieldNameOrderDiscount)
                cmdToExecute.Parameters.Add("@OrdersLocationID", SqlDbType.Int).Value = drRow(FieldNameOrdersLocationID)
                cmdToExecute.Parameters.Add("@OrderPrinted", SqlDbType.Bit).Value = drRow(FieldNameOrderPrinted)
                cmdToExecute.Parameters.Add("@OrderExportedDate", SqlDbType.DateTime).Value = drRow(FieldNameOrderExportedDate)
                cmdToExecute.Parameters.Add("@OrderSource", SqlDbType.NVarChar).Value = drRow(FieldNameOrderSource)
                cmdToExecute.Parameters.Add("@OrderTotalInc", SqlDbType.Decimal).Value = drRow(FieldNameOrderTotalInc)
                cmdToExecute.Parameters.Add("@OrderCreditID", SqlDbType.Decimal).Value = drRow(FieldNameOrderCreditID)
                cmdToExecute.Parameters.Add("@OrderFreshCarton", SqlDbType.Int).Value = drRow(FieldNameOrderFreshCarton)
                cmdToExecute.Parameters.Add("@OrderFrozenCarton", SqlDbType.Int).Value = drRow(FieldNameOrderFrozenCarton)
                cmdToExecute.Parameters.Add("@OrderPalletCount", SqlDbType.Int).Value = drRow(FieldNameOrderPalletCount)
                cmdToExecute.Parameters.Add("@OrderIsFromStore", SqlDbType.Bit).Value = drRow(FieldNameOrderIsFromStore)
                ' The affected-row count is ignored. If no row has this OrderID, nothing changes
                ' and no error is raised.
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch exp As ThreadAbortException
            ' Rethrowing a ThreadAbortException unchanged keeps a thread abort from being turned
            ' into an ordinary ApplicationException further up.
            Throw
        Catch exp As Exception
            ' Any other failure, such as a constraint violation, a timeout or a type conversion
            ' error, is wrapped. The method name is added in front of the message, and the
            ' original exception is kept as InnerException.
            Throw New System.ApplicationException("clsRalbetoDbOrders.Update: Error updating record in table ""Orders"": " & exp.Message, exp)
        End Try
    End Sub
    ''' <summary>
    ''' Updates only the columns named by aspParams on the row with OrderID intOrderID. It runs in
    ''' the caller's connection and transaction like the full-row overload. Each parameter name,
    ''' minus its '@', must be a real Orders column, because that name becomes the column in the SET
    ''' list.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intOrderID As Integer, ByVal ParamArray aspParams() As SqlParameter)
        Dim strSql As String
        Dim lstFields As New List(Of String)
        ' lstFields collects one "[Column] = @Column" term per parameter, in the order the
        ' parameters were passed.
        Try
            ' Populate list with field names.
            For Each spParam As SqlParameter In aspParams
                ' A name without '@' could not match its placeholder in the SQL text. The check
                ' throws before any SQL is built, and the catch below wraps that error too.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For example, a parameter named "@OrderNote" gives the term "[OrderNote] =
                ' @OrderNote"; TrimStart removes only the leading '@'.
                lstFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With two parameters, @OrderReady and @OrderNote, the text becomes "UPDATE [Orders]
            ' SET [OrderReady] = @OrderReady, [OrderNote] = @OrderNote WHERE [OrderID] =
            ' @OrderID". With no parameters the SET list is empty, the server rejects the
            ' statement, and the caller gets the wrapped ApplicationException.
            strSql = "UPDATE [Orders] SET " & String.Join(", ", lstFields.ToArray) & " WHERE [OrderID] = @OrderID"
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 15 'default is 30
                ' @OrderID is bound here for the WHERE clause, separately from the caller's
                ' parameters.
                cmdToExecute.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
                ' AddRange puts the caller's own SqlParameter objects into this command's
                ' collection. A SqlParameter can belong to only one collection, so the same
                ' instances cannot be added to another command afterwards.
                cmdToExecute.Parameters.AddRange(aspParams)
                ' As in the full-row Update, an OrderID that matches no row changes nothing and
                ' raises no error.
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch exp As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsRalbetoDbOrders.Update: Error updating record in table ""Orders"": " & exp.Message, exp)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the first Orders row with no filter at all, or Nothing when the table is empty. The
    ''' query has no ORDER BY, so the SQL does not decide which row comes first.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsRalbetoDrOrders
        Dim drFound As clsRalbetoDrOrders = Nothing
        Try
            Dim strSql As String
            ' Fill maps the result into the typed table by column name, so these names must match
            ' the columns of clsRalbetoDtOrders.
            strSql = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders]"
            ' This connection is separate from any connection or transaction passed to Update, so
            ' the read does not take part in a caller's transaction.
            Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 15 'default is 30
                    Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        ' The typed table is filled, and only its first row is kept. The table
                        ' itself is disposed when the Using block ends.
                        Using dtFound As clsRalbetoDtOrders = New clsRalbetoDtOrders
                            daToFill.Fill(dtFound)
                            ' When the query returns no rows, drFound keeps its initial value of
                            ' Nothing, and that is what the method returns.
                            If dtFound.Rows.Count > 0 Then
                                ' The cast relies on clsRalbetoDtOrders producing rows of type
                                ' clsRalbetoDrOrders. If it did not, the InvalidCastException
                                ' would reach the caller wrapped in ApplicationException.
                                drFound = CType(dtFound.Rows(0), clsRalbetoDrOrders)
                            End If
                        End Using
                    End Using
                End Using
                ' Close runs only on the success path; if anything throws, the enclosing Using
                ' still closes and disposes the connection.
                scConnection.Close()
            End Using
        Catch exp As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsRalbetoDbOrders.GetDataRow: Error retrieving data from table ""Orders"": " & exp.Message, exp)
        End Try
        Return drFound
    End Function
    ''' <summary>
    ''' Returns the first row whose columns equal every given parameter, joined with AND, or Nothing
    ''' when no row matches. Each parameter name without its '@' must be an Orders column.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrOrders
        Dim drFound As clsRalbetoDrOrders = Nothing
        Try
            Dim strSql As String
            Dim lstWhere As New List(Of String)
            ' Build SQL Select statement.
            strSql = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For example, "@CompanyID" with value 7 gives "[CompanyID] = @CompanyID". Trim
                ' removes '@' from both ends of the name, whereas TrimStart in Update removes it
                ' from the start only.
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters no WHERE clause is added, and the method behaves like the
            ' parameterless GetDataRow.
            If lstWhere.Count > 0 Then
                ' Two parameters, @CompanyID and @OrderInactive, give "WHERE [CompanyID] =
                ' @CompanyID AND [OrderInactive] = @OrderInactive". A parameter whose value is
                ' DBNull matches no row, because "= NULL" is never true in SQL Server under
                ' default settings.
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 15 'default is 30
                    ' The parameters must be attached before Fill, because the adapter executes
                    ' this same command. As in Update, the passed SqlParameter objects now belong
                    ' to this command's collection.
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        Using dtFound As clsRalbetoDtOrders = New clsRalbetoDtOrders
                            daToFill.Fill(dtFound)
                            If dtFound.Rows.Count > 0 Then
                                drFound = CType(dtFound.Rows(0), clsRalbetoDrOrders)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exp As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsRalbetoDbOrders.GetDataRow: Error retrieving data from table ""Orders"": " & exp.Message, exp)
        End Try
        Return drFound
    End Function
    ''' <summary>
    ''' Works like the filtered GetDataRow, except that String values are matched with LIKE, so
    ''' callers can put SQL wildcards in the value. Any other value type is still compared with "=".
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrOrders
        Dim drFound As clsRalbetoDrOrders = Nothing
        Try
            Dim strSql As String
            Dim lstWhere As New List(Of String)
            ' Build SQL Select statement.
            strSql = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice depends on the runtime type of Value, not on the parameter's
                ' SqlDbType. A String value of "ABC%" gives "[OrderNo] LIKE @OrderNo" and matches
                ' every OrderNo starting with ABC. An Integer value of 5 gives "= @CompanyID"
                ' instead. A string without wildcards behaves like an equality test.
                If TypeOf (spParam.Value) Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' As in GetDataRow, an empty parameter list leaves the query unfiltered and returns
            ' the first row of the whole table.
            If lstWhere.Count > 0 Then
                strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If
            Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 15 'default is 30
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        Using dtFound As clsRalbetoDtOrders = New clsRalbetoDtOrders
                            daToFill.Fill(dtFound)
                            If dtFound.Rows.Count > 0 Then
                                drFound = CType(dtFound.Rows(0), clsRalbetoDrOrders)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exp As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsRalbetoDbOrders.GetDataRow: Error retrieving data from table ""Orders"": " & exp.Message, exp)
        End Try
        Return drFound
    End Function
    ''' <summary>
    ''' Looks up one order by its key and returns Nothing when no row has that OrderID.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal intOrderID As Integer) As clsRalbetoDrOrders
        Dim drFound As clsRalbetoDrOrders = Nothing
        Try
            Dim strSql As String
            strSql = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders] WHERE [OrderID] = @OrderID"
            Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 15 'default is 30
                    ' AddWithValue infers the parameter type from the Integer argument, so
                    ' @OrderID is sent as an int, matching the SqlDbType.Int used for this key in
                    ' Update.
                    cmdToExecute.Parameters.AddWithValue("@OrderID", intOrderID)
                    Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        Using dtFound As clsRalbetoDtOrders = New clsRalbetoDtOrders
                            daToFill.Fill(dtFound)
                            ' If OrderID holds unique keys, at most one row comes back, and
                            ' Rows(0) is that row.
                            If dtFound.Rows.Count > 0 Then
                                drFound = CType(dtFound.Rows(0), clsRalbetoDrOrders)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exp As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsRalbetoDbOrders.GetDataRow: Error retrieving data from table ""Orders"": " & exp.Message, exp)
        End Try
        Return drFound
    End Function
    ''' <summary>
    ''' Returns every Orders row in a new typed table. An empty Orders table gives a table with zero
    ''' rows, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsRalbetoDtOrders
        Dim dtFound As clsRalbetoDtOrders
        Try
            Dim strSql As String
            strSql = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders]"
            Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 15 'default is 30
                    Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        ' dtFound is not inside a Using block, unlike in the row lookups, because
                        ' the table is returned and from here on belongs to the caller.
                        dtFound = New clsRalbetoDtOrders
                        daToFill.Fill(dtFound)
                    End Using
                End Using
                ' Only the connection is closed here; the filled table stays usable after the
                ' connection ends.
                scConnection.Close()
            End Using
        Catch exp As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsRalbetoDbOrders.GetDataTable: Error retrieving data from table ""Orders"": " & exp.Message, exp)
        End Try
        Return dtFound
    End Function
    ''' <summary>
    ''' strOrderBy is appended as SQL text and must be a complete ORDER BY list, for example
    ''' "[OrderedDate] DESC, [OrderNo]". An empty string leaves the rows unsorted.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDtOrders
        ' Like GetDataTable, the method creates a new table, and the caller owns the table it
        ' returns.
        Dim dtFound As clsRalbetoDtOrders
        Try
            Dim strSql As String
            ' The sort clause comes from OrderByTerm(strOrderBy) and is joined into the SQL text
            ' rather than bound as a parameter, so whatever OrderByTerm returns is run as part of
            ' the statement.
            strSql = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders] ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 15 'default is 30
                    Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        dtFound = New clsRalbetoDtOrders
                        ' Fill adds rows in the order the server returns them, so the table's row
                        ' order follows the ORDER BY clause.
                        daToFill.Fill(dtFound)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exp As ThreadAbortException
            ' As in the other methods, a thread abort passes through without being wrapped.
            Throw
        Catch exp As Exception
            ' Failures are wrapped with the same "GetDataTable" prefix that the unsorted
            ' GetDataTable uses, and the original exception stays available as InnerException.
            Throw New System.ApplicationException("clsRalbetoDbOrders.GetDataTable: Error retrieving data from table ""Orders"": " & exp.Message, exp)
        End Try
        Return dtFound
    End Function
End Class
