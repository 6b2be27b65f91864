Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Threading

Partial Friend NotInheritable Class clsRalbetoDbOrders

#Region "Table Retrieval Methods"

    ' The Fill methods are used to populate DataSets and DataTables with
    ' data from the database table.

    ''' <summary>
    ''' Selects all data from table [Orders] and inserts it into a DataTable.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to contain table data.</param>
    ''' <param name="scConnection">SqlConnection to connection to database.</param>
    ''' <param name="stTransaction">SqlTransaction to enlist this method in.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

        Dim strSQL As String

        Try

            ' The column list is fixed. A column added to the Orders table is not loaded until it
            ' is listed here and in every other Fill variant.
            strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders]"

            ' stTransaction may be Nothing. If it is not, it must belong to scConnection, or the
            ' command fails when executed.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Queries are limited to 15 seconds. A timeout raises a SqlException, which is
                ' wrapped below.
                scCommand.CommandTimeout = 15
                Using daAdaptor As New SqlDataAdapter(scCommand)
                    ' Rows go into the DataSet table named "Orders", created if absent. If that
                    ' table already holds rows they stay, so repeated calls accumulate rows. If
                    ' the connection is closed, the adapter opens it and closes it again
                    ' afterwards.
                    daAdaptor.Fill(dsDataSet, "Orders")
                End Using
            End Using

        Catch tex As ThreadAbortException
            ' Thread aborts are rethrown unchanged rather than wrapped in ApplicationException
            ' like every other error.
            Throw
        Catch exp As Exception
            ' The original exception is kept as InnerException, and its message is appended for
            ' display.
            Throw New ApplicationException("clsRalbetoDbOrders.Fill: Error retrieving data from table ""Orders"": " & exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Selects all data from table [Orders] and inserts it into a DataTable.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to contain table data.</param>
    ''' <param name="strOrderBy">Order By clause, do not include "Order By", just provide ORDER BY clauses, e.g. "Column1 ASC, Column2 DESC"</param>
    ''' <param name="scConnection">SqlConnection to connection to database.</param>
    ''' <param name="stTransaction">SqlTransaction to enlist this method in.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

        Dim strSQL As String

        Try

            ' strOrderBy is appended verbatim. It must be a column list without the ORDER BY
            ' keyword, such as "[OrderNo] DESC".
            strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders] ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Using daAdaptor As New SqlDataAdapter(scCommand)
                    daAdaptor.Fill(dsDataSet, "Orders")
                End Using
            End Using

        Catch tex As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbOrders.Fill: Error retrieving data from table ""Orders"": " & exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Selects all data from table [Orders] that matches a WHERE clause and inserts it into a DataTable.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to contain table data.</param>
    ''' <param name="scConnection">SqlConnection to connection to database.</param>
    ''' <param name="stTransaction">SqlTransaction to enlist this method in.</param>
    ''' <param name="aspParams">List of parameters to match when selecting data.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Dim strSQL As String
        Dim spParameter As SqlParameter
        Dim alWhereParams As New List(Of String)

        Try

            strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders]"

            ' A name without a leading '@' throws before any SQL is sent. The outer catch then
            ' wraps it like any other error.
            For Each spParameter In aspParams
                If spParameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' The column name is the parameter name with the '@' trimmed. For example,
                ' "@OrderNo" becomes "[OrderNo] = @OrderNo", so each parameter name must spell an
                ' Orders column exactly. Several parameters are joined with AND.
                alWhereParams.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
            Next

            ' With no parameters no WHERE clause is added, and every row in Orders is loaded.
            If alWhereParams.Count > 0 Then
                strSQL &= " WHERE " & Join(alWhereParams.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' The caller's SqlParameter objects are attached to this command. ADO.NET lets a
                ' parameter belong to only one command's collection at a time, so build new
                ' parameters for each call.
                scCommand.Parameters.AddRange(aspParams)
                Using daAdaptor As New SqlDataAdapter(scCommand)
                    ' Appends to the "Orders" table in dsDataSet. Earlier rows there are kept.
                    daAdaptor.Fill(dsDataSet, "Orders")
                End Using
            End Using

        Catch tex As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbOrders.Fill: Error retrieving data from table ""Orders"": " & exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Selects all data from table [Orders] that matches a WHERE clause and inserts it into a DataTable.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to contain table data.</param>
    ''' <param name="strOrderBy">Order By clause, do not include "Order By", just provide ORDER BY clauses, e.g. "Column1 ASC, Column2 DESC"</param>
    ''' <param name="scConnection">SqlConnection to connection to database.</param>
    ''' <param name="stTransaction">SqlTransaction to enlist this method in.</param>
    ''' <param name="aspParams">List of parameters to match when selecting data.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Dim strSQL As String
        Dim spParameter As SqlParameter
        Dim alWhereParams As New List(Of String)

        Try

            strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders]"

            For Each spParameter In aspParams
                If spParameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' Same naming rule as Fill: each "@Name" must match an Orders column, and the
                ' conditions are ANDed.
                alWhereParams.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
            Next

            If alWhereParams.Count > 0 Then
                strSQL &= " WHERE " & Join(alWhereParams.ToArray, " AND ")
            End If

            ' ORDER BY must come after WHERE in SQL, so it is appended last.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using daAdaptor As New SqlDataAdapter(scCommand)
                    daAdaptor.Fill(dsDataSet, "Orders")
                End Using
            End Using

        Catch tex As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbOrders.Fill: Error retrieving data from table ""Orders"": " & exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Selects all data from table [Orders] that matches a LIKE WHERE clause and inserts it into a DataTable.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to contain table data.</param>
    ''' <param name="scConnection">SqlConnection to connection to database.</param>
    ''' <param name="stTransaction">SqlTransaction to enlist this method in.</param>
    ''' <param name="aspParams">List of parameters to match when selecting data.</param>
    Friend Shared Sub FillLike(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Dim strSQL As String
        Dim spParameter As SqlParameter
        Dim alWhereParams As New List(Of String)

        Try

            strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders]"

            For Each spParameter In aspParams
                If spParameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' String values are compared with LIKE, so the caller supplies any wildcards. For
                ' example, @OrderNo = "A12%" matches every order number starting A12. A string
                ' without wildcards matches like equality. All other types use "=".
                If TypeOf spParameter.Value Is String Then
                    alWhereParams.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
                Else
                    alWhereParams.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
                End If
            Next

            If alWhereParams.Count > 0 Then
                strSQL &= " WHERE " & Join(alWhereParams.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using daAdaptor As New SqlDataAdapter(scCommand)
                    daAdaptor.Fill(dsDataSet, "Orders")
                End Using
            End Using

        Catch tex As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbOrders.Fill: Error retrieving data from table ""Orders"": " & exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Selects all data from table [Orders] that matches a LIKE WHERE clause and inserts it into a DataTable.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to contain table data.</param>
    ''' <param name="strOrderBy">Order By clause, do not include "Order By", just provide ORDER BY clauses, e.g. "Column1 ASC, Column2 DESC"</param>
    ''' <param name="scConnection">SqlConnection to connection to database.</param>
    ''' <param name="stTransaction">SqlTransaction to enlist this method in.</param>
    ''' <param name="aspParams">List of parameters to match when selecting data.</param>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Dim strSQL As String
        Dim spParameter As SqlParameter
        Dim alWhereParams As New List(Of String)

        Try

            strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders]"

            For Each spParameter In aspParams
                If spParameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                ' Same rule as FillLike: strings use LIKE with caller-supplied wildcards, and all
                ' other types use "=".
                If TypeOf spParameter.Value Is String Then
                    alWhereParams.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
                Else
                    alWhereParams.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
                End If
            Next

            If alWhereParams.Count > 0 Then
                strSQL &= " WHERE " & Join(alWhereParams.ToArray, " AND ")
            End If

            ' ORDER BY is appended after WHERE.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using daAdaptor As New SqlDataAdapter(scCommand)
                    daAdaptor.Fill(dsDataSet, "Orders")
                End Using
            End Using

        Catch tex As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbOrders.Fill: Error retrieving data from table ""Orders"": " & exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Select single record from table [Orders] in a DataTable using this primary key.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to contain table data.</param>
    ''' <param name="scConnection">SqlConnection to connection to database.</param>
    ''' <param name="stTransaction">SqlTransaction to enlist this method in.</param>
    ''' <param name="intOrderID">Orders.OrderID value to match when selecting data.</param>
    ''' <remarks>
    ''' This call is typically used with transactions, where some code (e.g. foreign key 
    ''' constraint check) needs to make a database call before the record is actually saved.
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intOrderID As Integer)

        Dim strSQL As String

        Try

            ' The key value is passed as a parameter, not concatenated into the SQL text.
            strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders] WHERE [OrderID] = @OrderID"

            ' Returns at most one row because OrderID is the primary key. An ID with no match
            ' leaves the table with no new rows.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' AddWithValue infers an int parameter type from the Integer argument.
                scCommand.Parameters.AddWithValue("@OrderID", intOrderID)
                Using daAdaptor As New SqlDataAdapter(scCommand)
                    daAdaptor.Fill(dsDataSet, "Orders")
                End Using
            End Using

        Catch tex As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbOrders.Fill: Error retrieving data from table ""Orders"": " & exp.Message, exp)
        End Try

    End Sub

#End Region

#Region "Table Delete Methods"

    ' These methods delete one or more records from this table.

    ''' <summary>
    ''' Delete a record from table [Orders] using this primary key.
    ''' </summary>
    ''' <param name="intOrderID">Orders.OrderID value used to delete data.</param>
    Friend Shared Sub Delete(ByVal intOrderID As Integer)

        Dim strSQL As String

        Try

            ' The key value is passed as a parameter, not concatenated into the SQL text.
            strSQL = "DELETE FROM [Orders] WHERE [OrderID] = @OrderID"

            ' Opens its own connection, so this delete runs outside any caller transaction and
            ' commits on its own. The Using block closes the connection even when the delete
            ' throws.
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@OrderID", intOrderID)
                    scCommand.ExecuteNonQuery()
                End Using
                ' Closing here is redundant with the Using block, which closes the connection on
                ' every exit path.
                scConnection.Close()
            End Using

        Catch tex As ThreadAbortException
            ' Rethrown unchanged so an aborting thread is not reported as a delete error.
            Throw
        Catch exp As Exception
            ' Errors from opening the connection, running the delete, or validating parameters all
            ' surface as this ApplicationException with the original as InnerException.
            Throw New ApplicationException("clsRalbetoDbOrders.Delete: Error deleting data from table ""Orders"": " & exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes records from table [Orders] that matches a WHERE clause.
    ''' </summary>
    ''' <param name="aspParams">List of parameters to match when deleting data.</param>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)

        Dim strSQL As String
        Dim spParameter As SqlParameter
        Dim alWhereParams As New List(Of String)

        Try

            strSQL = "DELETE FROM [Orders]"

            ' This delete commits on its own connection, independent of any caller transaction.
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                ' Names are checked after the connection is open. A bad name still throws before
                ' any SQL runs, and the Using block closes the connection.
                For Each spParameter In aspParams
                    If spParameter.ParameterName.StartsWith("@") = False Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                    End If
                    alWhereParams.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
                Next

                ' With no parameters the statement has no WHERE clause, and every row in Orders is
                ' deleted.
                If alWhereParams.Count > 0 Then
                    strSQL &= " WHERE " & Join(alWhereParams.ToArray, " AND ")
                End If

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using
        Catch tex As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbOrders.Delete: Error deleting data from table ""Orders"": " & exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Delete a record from table [Orders] using this primary key.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to connection to database.</param>
    ''' <param name="intOrderID">Orders.OrderID value used to delete data.</param>
    ''' <remarks>
    ''' This call is typically used with transactions, where some code (e.g. foreign key 
    ''' constraint check) needs to make a database call before the record is actually saved.
    ''' </remarks>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal intOrderID As Integer)

        Dim strSQL As String

        Try

            strSQL = "DELETE FROM [Orders] WHERE [OrderID] = @OrderID"

            ' The caller must open scConnection first. No transaction is attached, so if the
            ' connection has a pending local transaction, SqlClient refuses to execute the
            ' command.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@OrderID", intOrderID)
                scCommand.ExecuteNonQuery()
            End Using

        Catch tex As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbOrders.Delete: Error deleting data from table ""Orders"": " & exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes records from table [Orders] that matches a WHERE clause.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to connection to database.</param>
    ''' <param name="aspParams">List of parameters to match when deleting data.</param>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Dim strSQL As String
        Dim spParameter As SqlParameter
        Dim alWhereParams As New List(Of String)

        Try

            strSQL = "DELETE FROM [Orders]"

            For Each spParameter In aspParams
                If spParameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                alWhereParams.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
            Next

            ' With no parameters no WHERE clause is added, so every row in Orders is deleted.
            If alWhereParams.Count > 0 Then
                strSQL &= " WHERE " & Join(alWhereParams.ToArray, " AND ")
            End If

            ' scConnection must already be open. Without a transaction argument this fails when
            ' the connection has a pending local transaction.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using

        Catch tex As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbOrders.Delete: Error deleting data from table ""Orders"": " & exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Delete a record from table [Orders] using this primary key.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to connection to database.</param>
    ''' <param name="stTransaction">SqlTransaction to enlist this method in.</param>
    ''' <param name="intOrderID">Orders.OrderID value used to delete data.</param>
    ''' <remarks>
    ''' This call is typically used with transactions, where some code (e.g. foreign key 
    ''' constraint check) needs to make a database call before the record is actually saved.
    ''' </remarks>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intOrderID As Integer)

        Dim strSQL As String

        Try

            strSQL = "DELETE FROM [Orders] WHERE [OrderID] = @OrderID"

            ' stTransaction must belong to scConnection. Commit and rollback are left to the
            ' caller, so nothing is permanent until the caller commits.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@OrderID", intOrderID)
                scCommand.ExecuteNonQuery()
            End Using

        Catch tex As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbOrders.Delete: Error deleting data from table ""Orders"": " & exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes records from table [Orders] that matches a WHERE clause.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to connection to database.</param>
    ''' <param name="stTransaction">SqlTransaction to enlist this method in.</param>
    ''' <param name="aspParams">List of parameters to match when deleting data.</param>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Dim strSQL As String
        Dim spParameter As SqlParameter
        Dim alWhereParams As New List(Of String)

        Try

            strSQL = "DELETE FROM [Orders]"

            For Each spParameter In aspParams
                If spParameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                alWhereParams.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
            Next

            ' With no parameters no WHERE clause is added, so every row in Orders is deleted. The
            ' delete still rolls back with the caller's transaction.
            If alWhereParams.Count > 0 Then
                strSQL &= " WHERE " & Join(alWhereParams.ToArray, " AND ")
            End If

            ' The delete is enlisted in stTransaction. The caller commits or rolls back.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using

        Catch tex As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsRalbetoDbOrders.Delete: Error deleting data from table ""Orders"": " & exp.Message, exp)
        End Try

    End Sub

#End Region

#Region "Table Data Lookup Methods"

    ' These methods are intended for retrieving data that matches the where clause.

    ''' <summary>
    ''' Filters a DataTable using a WHERE clause, returns a single DataRow.
    ''' </summary>
    ''' <param name="dtTable">DataTable that contains table data.</param>
    ''' <param name="aspParams">List of parameters to match when filtering data.</param>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDbOrders.clsRalbetoDtOrders, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbOrders.clsRalbetoDrOrders

        Dim spParameter As SqlParameter
        Dim alWhereClause As New List(Of String)
        Dim adrResults() As clsRalbetoDbOrders.clsRalbetoDrOrders

        Try

            ' Every parameter must carry a non-Nothing Value, because its type chooses the literal
            ' format used in the filter.
            For Each spParameter In aspParams
                If spParameter.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                End If
                If TypeOf spParameter.Value Is String Then
                    ' The filter uses DataTable expression syntax, not SQL. Single quotes are
                    ' doubled, so a value of O'Neil becomes 'O''Neil'. The column name is the
                    ' parameter name minus its first character only, unlike the SQL methods, which
                    ' trim every '@'.
                    alWhereClause.Add(spParameter.ParameterName.Substring(1) & " = '" & CStr(spParameter.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParameter.Value Is Boolean Then
                    ' CStr gives True or False, which the expression parser accepts as boolean
                    ' literals.
                    alWhereClause.Add(spParameter.ParameterName.Substring(1) & " = " & CStr(CBool(spParameter.Value)))
                ElseIf TypeOf spParameter.Value Is Date Then
                    ' DataTable expressions need dates inside #...# delimiters. Invariant
                    ' formatting puts month before day whatever the thread culture is, so the
                    ' parser reads the date the same way on every machine.
                    alWhereClause.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, spParameter.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParameter.Value))
                ElseIf IsNumeric(spParameter.Value) = True Then
                    ' Boolean and Date are tested before IsNumeric so they keep their own
                    ' formatting. Numeric strings never get here because String is tested first.
                    ' Invariant formatting writes 12.5 rather than 12,5, which the expression
                    ' parser would reject.
                    alWhereClause.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, spParameter.ParameterName.Substring(1) & " = {0}", spParameter.Value))
                ElseIf TypeOf spParameter.Value Is Guid Then
                    ' A Guid is compared as its quoted string form.
                    alWhereClause.Add(spParameter.ParameterName.Substring(1) & " = '" & spParameter.Value.ToString & "'")
                Else
                    ' Any other type ends here, including DBNull.Value, so this lookup cannot
                    ' match a row on a null field.
                    Throw New ApplicationException("Cannot select by data type '" & spParameter.Value.GetType.ToString & "' on field [" & spParameter.ParameterName.Substring(1) & "]")
                End If
            Next

            ' With no parameters the filter string is empty, and Select then returns every row in
            ' the table.
            adrResults = DirectCast(dtTable.Select(String.Join(" AND ", alWhereClause.ToArray)), clsRalbetoDbOrders.clsRalbetoDrOrders())
            ' Returns Nothing when no row matches. When several rows match, only the first in
            ' Select's order is returned, and the rest are ignored.
            If adrResults Is Nothing OrElse adrResults.Length = 0 Then
                Return Nothing
            Else
                Return adrResults(0)
            End If

        Catch tex As ThreadAbortException
            Throw
        Catch exp As Exception
            ' Validation errors and expression parse errors both arrive here wrapped, with the
            ' original kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbOrders.LookupDataRowFromTable: Error filtering data in table ""Orders"": " & exp.Message, exp)
        End Try

    End Function

#End Region

End Class
