Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbOrders

#Region "Select"

  ''' <summary>
  ''' Gets a list of <see cref="clsRalbetoDsOrders.OrdersDataTable">Orders</see> DataRows.
  ''' </summary>
  ''' <param name="scConnection">A valid <see cref="SqlConnection"/> object.</param>
  ''' <param name="aspParams">An array of <see cref="SqlParameter">SqlParameters</see> used to limit the results.</param>
  ''' <returns>A populated <see cref="clsRalbetoDsOrders"/> matching the specified criteria.</returns>
  ''' <remarks>String values in <paramref name="aspParams"/> are matched with LIKE, all other values
  ''' must exactly match the corresponding field values.</remarks>
  Friend Overloads Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrders
    ' The caller's SqlParameter objects are attached to the command as they are. A SqlParameter
    ' can belong to only one command's collection, so new objects are needed for each call. Two
    ' parameters with the same name are declared twice, and the server rejects the query.
    Dim strSQL As String
    ' lstWhere holds one condition per parameter. With no parameters no WHERE is added, and every
    ' row of Orders is returned.
    Dim lstWhere As New List(Of String)

    ' Every command in this class waits at most 15 seconds, against the SqlCommand default of 30.
    ' A timeout raises a SqlException, which is rewrapped below like any other failure.
    Try
      ' Define the base SQL string
      strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders]"

      ' Make sure that all SqlParameters have been named correctly
      For Each spParameter As SqlParameter In aspParams
        ' The parameter name doubles as the column name, so "@OrderNo" filters [OrderNo]. This
        ' throw is inside the Try, so the caller receives it wrapped in the outer
        ' ApplicationException with the "Error retrieving data" prefix.
        If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
        ' The runtime type of Value picks the operator. Nothing or DBNull is not a String, so it
        ' takes the = branch, and "= NULL" matches no row under the default ANSI_NULLS setting.
        If TypeOf spParameter.Value Is String Then
          ' Trim strips '@' from both ends of the name. A Value of "12%" on "@OrderNo" gives
          ' [OrderNo] LIKE @OrderNo, matching order numbers that start with 12. '%' and '_' in a
          ' string value always act as wildcards, so a literal one must be written as [%] or [_].
          lstWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
        Else
          ' An Integer 5 on "@CompanyID" gives [CompanyID] = @CompanyID. Conditions are joined
          ' with AND, so both examples together give WHERE [OrderNo] LIKE @OrderNo AND [CompanyID]
          ' = @CompanyID.
          lstWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
        End If
      Next

      ' Add a WHERE clause to the SELECT String if there are any Parameters
      If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")

      ' Connect to the Database.
      Using cmdDB As New SqlCommand(strSQL, scConnection)
        ' Set the command timeout
        cmdDB.CommandTimeout = 15

        ' Add our SqlParameters to the SQL Command
        cmdDB.Parameters.AddRange(aspParams)

        ' Grab the Data from the table
        Using daDB As New SqlDataAdapter(cmdDB)
          ' The DataSet is created only here. A failure therefore reaches the caller as the
          ' wrapped exception and never as a partly filled result. When nothing matches, the
          ' result holds an empty Orders table, not Nothing.
          GetDataSetLike = New clsRalbetoDsOrders
          ' Fill opens scConnection if it is closed and closes it again afterwards. An already
          ' open connection is left open. Rows go into the DataSet table named "Orders", and Fill
          ' creates an untyped table if none by that name exists.
          daDB.Fill(GetDataSetLike, "Orders")
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      ' Pass these on unchanged
      Throw
    Catch ex As Exception
      ' An Error Occured. Wrap it with a description of the failed operation
      Throw New ApplicationException("clsRalbetoDbOrders.GetDataSet: Error retrieving data from table ""Orders"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Gets a sorted list of <see cref="clsRalbetoDsOrders.OrdersDataTable">Orders</see> DataRows.
  ''' </summary>
  ''' <param name="strOrderBy">The ORDER BY clause (column names, optionally with ASC or DESC).</param>
  ''' <param name="scConnection">A valid <see cref="SqlConnection"/> object.</param>
  ''' <param name="aspParams">An array of <see cref="SqlParameter">SqlParameters</see> used to limit the results.</param>
  ''' <returns>A populated <see cref="clsRalbetoDsOrders"/> matching the specified criteria.</returns>
  ''' <remarks>String values in <paramref name="aspParams"/> are matched with LIKE, all other values
  ''' must exactly match the corresponding field values.</remarks>
  Friend Overloads Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
           ByVal scConnection As SqlConnection, _
           ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrders
    ' The WHERE clause is built exactly as in GetDataSetLike. Only the ORDER BY text is added.
    Dim strSQL As String
    Dim lstWhere As New List(Of String)

    ' strOrderBy is concatenated into the SQL as raw text, because column names cannot be passed
    ' as parameters. The pattern below admits only column names, each with an optional ASC or
    ' DESC. "[OrderNo] DESC, OrderedDate" passes, while ';', quotes, '-' or parentheses cause a
    ' throw before any SQL is sent.
    Try
      ' Define the base SQL string
      strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders]"

      ' Make sure that all SqlParameters have been named correctly
      For Each spParameter As SqlParameter In aspParams
        If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
        If TypeOf spParameter.Value Is String Then
          lstWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
        Else
          lstWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
        End If
      Next

      ' Add a WHERE clause to the SELECT String if there are any Parameters
      If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")

      ' Only allow column names, brackets, commas and sort directions in the ORDER BY clause
      If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

      ' Add the ORDER BY clause
      strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

      ' Connect to the Database.
      Using cmdDB As New SqlCommand(strSQL, scConnection)
        ' Set the command timeout
        cmdDB.CommandTimeout = 15

        ' Add our SqlParameters to the SQL Command
        cmdDB.Parameters.AddRange(aspParams)

        ' Grab the Data from the table
        Using daDB As New SqlDataAdapter(cmdDB)
          ' So does Nothing, which skips the check and concatenates as an empty string. The server
          ' rejects that query, and the error comes back wrapped.
          GetDataSetLikeSort = New clsRalbetoDsOrders
          daDB.Fill(GetDataSetLikeSort, "Orders")
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      ' Pass these on unchanged
      Throw
    Catch ex As Exception
      ' An Error Occured. Wrap it with a description of the failed operation
      Throw New ApplicationException("clsRalbetoDbOrders.GetDataSet: Error retrieving data from table ""Orders"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Gets a list of <see cref="clsRalbetoDsOrders.OrdersDataTable">Orders</see> DataRows.
  ''' </summary>
  ''' <param name="scConnection">A valid <see cref="SqlConnection"/> object.</param>
  ''' <param name="intOrderID">The Primary Key value of the record.</param>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal intOrderID As Integer) As clsRalbetoDsOrders
    Dim strSQL As String

    Try
      ' Define the base SQL string
      strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders] WHERE [OrderID] = @OrderID"

      ' Connect to the Database.
      Using cmdDB As New SqlCommand(strSQL, scConnection)
        ' Set the command timeout
        cmdDB.CommandTimeout = 15

        ' Add our Parameters
        cmdDB.Parameters.AddWithValue("@OrderID", intOrderID)

        ' Grab the Data from the table
        Using daDB As New SqlDataAdapter(cmdDB)
          ' A missing OrderID gives an empty Orders table. None of the DataSet-returning methods
          ' return Nothing; they return a DataSet or throw.
          GetDataSet = New clsRalbetoDsOrders
          daDB.Fill(GetDataSet, "Orders")
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      ' Pass these on unchanged
      Throw
    Catch ex As Exception
      ' An Error Occured. Wrap it with a description of the failed operation
      Throw New ApplicationException("clsRalbetoDbOrders.GetDataSet: Error retrieving data from table ""Orders"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Gets a sorted list of <see cref="clsRalbetoDsOrders.OrdersDataTable">Orders</see> DataRows.
  ''' </summary>
  ''' <param name="strOrderBy">The ORDER BY clause (column names, optionally with ASC or DESC).</param>
  ''' <param name="scConnection">A valid <see cref="SqlConnection"/> object.</param>
  ''' <param name="intOrderID">The Primary Key value of the record.</param>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intOrderID As Integer) As clsRalbetoDsOrders
    Dim strSQL As String

    ' The check runs before strSQL is built, so a rejected clause never reaches the server. The
    ' same empty and Nothing cases as in GetDataSetLikeSort apply.
    Try
      ' Only allow column names, brackets, commas and sort directions in the ORDER BY clause
      If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

      ' Define the base SQL string
      strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders] WHERE [OrderID] = @OrderID ORDER BY " & OrderByTerm(strOrderBy)

      ' Connect to the Database.
      Using cmdDB As New SqlCommand(strSQL, scConnection)
        ' Set the command timeout
        cmdDB.CommandTimeout = 15

        ' Add our Parameters
        cmdDB.Parameters.AddWithValue("@OrderID", intOrderID)

        ' Grab the Data from the table
        Using daDB As New SqlDataAdapter(cmdDB)
          GetDataSetSort = New clsRalbetoDsOrders
          daDB.Fill(GetDataSetSort, "Orders")
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      ' Pass these on unchanged
      Throw
    Catch ex As Exception
      ' An Error Occured. Wrap it with a description of the failed operation
      Throw New ApplicationException("clsRalbetoDbOrders.GetDataSet: Error retrieving data from table ""Orders"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Gets a (single) Record corresponding to the specified Primary Key Field.
  ''' </summary>
  ''' <param name="scConnection">A valid <see cref="SqlConnection"/> object.</param>
  ''' <param name="intOrderID">The Primary Key value of the record.</param>
  Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal intOrderID As Integer) As clsRalbetoDsOrders
    ' This runs the same query with the same result as GetDataSet(scConnection, intOrderID). Only
    ' the method name in the error text differs.
    Dim strSQL As String

    Try
      ' Define the base SQL string
      strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders] WHERE [OrderID] = @OrderID"

      ' Connect to the Database.
      Using cmdDB As New SqlCommand(strSQL, scConnection)
        ' Set the command timeout
        cmdDB.CommandTimeout = 15

        ' Add our Parameters
        cmdDB.Parameters.AddWithValue("@OrderID", intOrderID)

        ' Grab the Data from the table
        Using daDB As New SqlDataAdapter(cmdDB)
          GetRecord = New clsRalbetoDsOrders
          daDB.Fill(GetRecord, "Orders")
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      ' Pass these on unchanged
      Throw
    Catch ex As Exception
      ' An Error Occured. Wrap it with a description of the failed operation
      Throw New ApplicationException("clsRalbetoDbOrders.GetRecord: Error retrieving data from table ""Orders"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Gets the records matching the specified criteria.
  ''' </summary>
  ''' <param name="scConnection">A valid <see cref="SqlConnection"/> object.</param>
  ''' <param name="aspParams">An array of <see cref="SqlParameter">SqlParameters</see> used to limit the results.</param>
  ''' <returns>A populated <see cref="clsRalbetoDsOrders"/>.</returns>
  ''' <remarks>Results are limited to those records where the values in <paramref name="aspParams"/> exactly match the
  ''' corresponding field values.</remarks>
  Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlConnection, _
          ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrders
    Dim strSQL As String
    Dim lstWhere As New List(Of String)

    Try
      ' Define the base SQL string
      strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders]"

      ' Make sure that all SqlParameters have been named correctly
      For Each spParameter As SqlParameter In aspParams
        If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)

        ' Unlike the Like variants, string values are compared with =, so '%' and '_' match
        ' literally. The same naming rule and empty-array behaviour as in GetDataSetLike apply.
        lstWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
      Next

      ' Add a WHERE clause to the SELECT String if there are any Parameters
      If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")

      ' Connect to the Database.
      Using cmdDB As New SqlCommand(strSQL, scConnection)
        ' Set the command timeout
        cmdDB.CommandTimeout = 15

        ' Add our SqlParameters to the SQL Command
        cmdDB.Parameters.AddRange(aspParams)

        ' Grab the Data from the table
        Using daDB As New SqlDataAdapter(cmdDB)
          GetRecord = New clsRalbetoDsOrders
          daDB.Fill(GetRecord, "Orders")
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      ' Pass these on unchanged
      Throw
    Catch ex As Exception
      ' An Error Occured. Wrap it with a description of the failed operation
      Throw New ApplicationException("clsRalbetoDbOrders.GetRecord: Error retrieving data from table ""Orders"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Gets the records matching the specified criteria.
  ''' </summary>
  ''' <param name="scConnection">A valid <see cref="SqlConnection"/> object.</param>
  ''' <param name="aspParams">An array of <see cref="SqlParameter">SqlParameters</see> used to limit the results.</param>
  ''' <returns>A populated <see cref="clsRalbetoDsOrders"/>.</returns>
  ''' <remarks>String values in <paramref name="aspParams"/> are matched with LIKE, all other values
  ''' must exactly match the corresponding field values.</remarks>
  Friend Overloads Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
          ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrders
    ' This builds the same query as GetDataSetLike and fills the DataSet the same way; only the
    ' error text differs.
    Dim strSQL As String
    Dim lstWhere As New List(Of String)

    Try
      ' Define the base SQL string
      strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders]"

      ' Make sure that all SqlParameters have been named correctly
      For Each spParameter As SqlParameter In aspParams
        If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
        If TypeOf spParameter.Value Is String Then
          lstWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
        Else
          lstWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
        End If
      Next

      ' Add a WHERE clause to the SELECT String if there are any Parameters
      If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")

      ' Connect to the Database.
      Using cmdDB As New SqlCommand(strSQL, scConnection)
        ' Set the command timeout
        cmdDB.CommandTimeout = 15

        ' Add our SqlParameters to the SQL Command
        cmdDB.Parameters.AddRange(aspParams)

        ' Grab the Data from the table
        Using daDB As New SqlDataAdapter(cmdDB)
          GetRecordLike = New clsRalbetoDsOrders
          daDB.Fill(GetRecordLike, "Orders")
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      ' Pass these on unchanged
      Throw
    Catch ex As Exception
      ' An Error Occured. Wrap it with a description of the failed operation
      Throw New ApplicationException("clsRalbetoDbOrders.GetRecord: Error retrieving data from table ""Orders"": " & ex.Message, ex)
    End Try

  End Function

  ''' <summary>
  ''' Gets the first record of the table.
  ''' </summary>
  ''' <param name="scConnection">A valid <see cref="SqlConnection"/> object.</param>
  ''' <param name="stTransaction">An existing (and currently open) <see cref="SqlTransaction"/>. This is generated using [SqlConnection].BeginTransaction.</param>
  ''' <returns>A populated <see cref="clsRalbetoDrOrders">DataRow</see>, or <b>Nothing</b> if the table is empty.</returns>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDrOrders
    ' The return value starts as Nothing, so a query that reads no rows returns Nothing rather
    ' than a row. Errors throw instead.
    Dim strSQL As String

    ' Initialze the Return Value
    GetDataRow = Nothing

    ' stTransaction must be the connection's pending transaction, if it has one. SqlClient refuses
    ' to run a command on a connection with an open local transaction unless the command is
    ' enlisted in that transaction. Nothing is accepted when no transaction is open.
    Try
      ' Define the base SQL string
      strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders]"

      ' Connect to the Database.
      Using cmdDB As New SqlCommand(strSQL, scConnection, stTransaction)
        ' Set the command timeout
        cmdDB.CommandTimeout = 15

        ' Grab the Data from the table
        Using daDB As New SqlDataAdapter(cmdDB)
          ' The query has no WHERE and no ORDER BY. The whole table is read to return one row, and
          ' the server decides which row comes first.
          Using dtTemp As New clsRalbetoDtOrders
            ' Disposing dtTemp at End Using does not remove its rows. The returned row keeps its
            ' values and its Table reference.
            daDB.Fill(dtTemp)

            ' Make sure the DataTable has some rows before we try to get the first one
            If dtTemp.Rows.Count > 0 Then
              ' Return the first row
              GetDataRow = dtTemp.Rows(0)
            End If
          End Using
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      ' Pass these on unchanged
      Throw
    Catch ex As Exception
      ' An Error Occured. Wrap it with a description of the failed operation
      Throw New ApplicationException("clsRalbetoDbOrders.GetDataRow: Error retrieving data from table ""Orders"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Overloaded method. Gets the first record matching the specified criteria.
  ''' </summary>
  ''' <param name="scConnection">A valid <see cref="SqlConnection"/> object.</param>
  ''' <param name="stTransaction">An existing (and currently open) <see cref="SqlTransaction"/>. This is generated using [SqlConnection].BeginTransaction.</param>
  ''' <param name="aspParams">An array of <see cref="SqlParameter">SqlParameters</see> used to limit the results.</param>
  ''' <returns>A populated <see cref="clsRalbetoDrOrders">DataRow</see>, or <b>Nothing</b> if no record matches.</returns>
  ''' <remarks>Results are limited to those records where the values in <paramref name="aspParams"/> exactly match the
  ''' corresponding field values.</remarks>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrOrders
    Dim strSQL As String
    Dim lstWhere As New List(Of String)

    ' Initialze the Return Value
    GetDataRow = Nothing

    Try
      ' Define the base SQL string
      strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders]"

      ' Make sure that all SqlParameters have been named correctly
      For Each spParameter As SqlParameter In aspParams
        ' With an empty array no WHERE is added, and this overload returns the first row of the
        ' whole table, like the overload without parameters.
        If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)

        lstWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
      Next

      ' Add a WHERE clause to the SELECT String if there are any Parameters
      If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")

      ' Connect to the Database.
      Using cmdDB As New SqlCommand(strSQL, scConnection, stTransaction)
        ' Set the command timeout
        cmdDB.CommandTimeout = 15

        ' Add our SqlParameters to the SQL Command
        cmdDB.Parameters.AddRange(aspParams)

        ' Grab the Data from the table
        Using daDB As New SqlDataAdapter(cmdDB)
          ' All matching rows are fetched but only the first is returned. With no ORDER BY, which
          ' match comes first is not defined when several rows match.
          Using dtTemp As New clsRalbetoDtOrders
            daDB.Fill(dtTemp)

            ' Make sure the DataTable has some rows before we try to get the first one
            If dtTemp.Rows.Count > 0 Then
              ' Return the first row
              GetDataRow = dtTemp.Rows(0)
            End If
          End Using
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      ' Pass these on unchanged
      Throw
    Catch ex As Exception
      ' An Error Occured. Wrap it with a description of the failed operation
      Throw New ApplicationException("clsRalbetoDbOrders.GetDataRow: Error retrieving data from table ""Orders"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Overloaded method. Gets the first record matching the specified criteria.
  ''' </summary>
  ''' <param name="scConnection">A valid <see cref="SqlConnection"/> object.</param>
  ''' <param name="stTransaction">An existing (and currently open) <see cref="SqlTransaction"/>. This is generated using [SqlConnection].BeginTransaction.</param>
  ''' <param name="aspParams">An array of <see cref="SqlParameter">SqlParameters</see> used to limit the results.</param>
  ''' <returns>A populated <see cref="clsRalbetoDrOrders">DataRow</see>, or <b>Nothing</b> if no record matches.</returns>
  ''' <remarks>String values in <paramref name="aspParams"/> are matched with LIKE, all other values
  ''' must exactly match the corresponding field values.</remarks>
  Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrOrders
    Dim strSQL As String
    Dim lstWhere As New List(Of String)

    ' Initialze the Return Value
    GetDataRowLike = Nothing

    Try
      ' Define the base SQL string
      strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders]"

      ' Make sure that all SqlParameters have been named correctly
      For Each spParameter As SqlParameter In aspParams
        If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
        If TypeOf spParameter.Value Is String Then
          ' A pattern such as "12%" can match many orders, and only the first row the server
          ' returns is kept. Callers that need every match use GetDataSetLike instead.
          lstWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
        Else
          lstWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
        End If
      Next

      ' Add a WHERE clause to the SELECT String if there are any Parameters
      If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")

      ' Connect to the Database.
      Using cmdDB As New SqlCommand(strSQL, scConnection, stTransaction)
        ' Set the command timeout
        cmdDB.CommandTimeout = 15

        ' Add our SqlParameters to the SQL Command
        cmdDB.Parameters.AddRange(aspParams)

        ' Grab the Data from the table
        Using daDB As New SqlDataAdapter(cmdDB)
          Using dtTemp As New clsRalbetoDtOrders
            daDB.Fill(dtTemp)

            ' Make sure the DataTable has some rows before we try to get the first one
            If dtTemp.Rows.Count > 0 Then
              ' Return the first row
              GetDataRowLike = dtTemp.Rows(0)
            End If
          End Using
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      ' Pass these on unchanged
      Throw
    Catch ex As Exception
      ' An Error Occured. Wrap it with a description of the failed operation
      Throw New ApplicationException("clsRalbetoDbOrders.GetDataRow: Error retrieving data from table ""Orders"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Gets a single record matching the Primary Key field.
  ''' </summary>
  ''' <param name="scConnection">A valid <see cref="SqlConnection"/> object.</param>
  ''' <param name="stTransaction">An existing (and currently open) <see cref="SqlTransaction"/>. This is generated using [SqlConnection].BeginTransaction.</param>
  ''' <param name="intOrderID">The Primary Key value of the record.</param>
  ''' <returns>A populated <see cref="clsRalbetoDrOrders">DataRow</see>, or <b>Nothing</b> if no record matches.</returns>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intOrderID As Integer) As clsRalbetoDrOrders
    Dim strSQL As String

    ' Initialze the Return Value
    GetDataRow = Nothing

    Try
      ' Define the base SQL string
      strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders] WHERE [OrderID] = @OrderID"

      ' Connect to the Database.
      Using cmdDB As New SqlCommand(strSQL, scConnection, stTransaction)
        ' Set the command timeout
        cmdDB.CommandTimeout = 15

        ' Add our Parameters
        cmdDB.Parameters.AddWithValue("@OrderID", intOrderID)

        ' Grab the Data from the table
        Using daDB As New SqlDataAdapter(cmdDB)
          ' This is the only GetDataRow overload whose filter names a single OrderID value. Here
          ' Nothing means no order has that OrderID.
          Using dtTemp As New clsRalbetoDtOrders
            daDB.Fill(dtTemp)

            ' Make sure the DataTable has some rows before we try to get the first one
            If dtTemp.Rows.Count > 0 Then
              ' Return the first row
              GetDataRow = dtTemp.Rows(0)
            End If
          End Using
        End Using
      End Using
    Catch ex As Threading.ThreadAbortException
      ' Pass these on unchanged
      Throw
    Catch ex As Exception
      ' An Error Occured. Wrap it with a description of the failed operation
      Throw New ApplicationException("clsRalbetoDbOrders.GetDataRow: Error retrieving data from table ""Orders"": " & ex.Message, ex)
    End Try
  End Function


#End Region ' Select

End Class
