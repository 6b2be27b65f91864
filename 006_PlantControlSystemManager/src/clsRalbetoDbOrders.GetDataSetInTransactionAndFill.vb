''' -----------------------------------------------------------------------------
''' <summary>
'''    Methods for retrieving data values for the "Orders" table
''' </summary>
''' <remarks>
''' </remarks>
''' -----------------------------------------------------------------------------
Partial Friend NotInheritable Class clsRalbetoDbOrders

#Region " Methods "

   ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
   '''    Retrieves all records for table "Orders" sorted by parameter(s)
   '''    Optional database connection and transaction arguments
   '''    Optional parameter names and criteria for record retrieval
   ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
   '''    A File_name strongly typed dataset containing all records
   ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
   Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                                   ByVal scConnection As SqlClient.SqlConnection, _
                                                   ByVal stTransaction As SqlClient.SqlTransaction, _
                                                   ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDsOrders
      ' Returns rows matching every parameter by equality, ordered by strOrderBy. strOrderBy is
      ' inserted into the SQL text as written, for example "[OrderedDate] DESC, [OrderNo]".
      Try
         ' Build the SQL SELECT command
         Dim strSQL As String
         Dim lstCriteria As New Generic.List(Of String)
         ' This column list is repeated in every method of this class. Changing one copy and not
         ' the others gives datasets with different columns depending on which method is called.
         strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], " & _
                  "[OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], " & _
                  "[CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], " & _
                  "[OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], " & _
                  "[OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], " & _
                  "[OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], " & _
                  "[FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], " & _
                  "[OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], " & _
                  "[OrderPalletCount], [OrderIsFromStore] " & _
                  "FROM [Orders]"

         ' Add any parameters being used as SQL criteria
         For Each spParam As SqlClient.SqlParameter In aspParams
            ' Every name is checked before any command is built, so a bad name fails without
            ' touching the database. The general catch below then wraps it in an
            ' ApplicationException like any other error.
            If spParam.ParameterName.StartsWith("@") = False Then
               Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            ' The parameter name, minus its '@', becomes the column name, so each parameter must
            ' be named after a column of [Orders]. For example, "@OrderNo" produces "[OrderNo] =
            ' @OrderNo". The value itself is still sent as a parameter; only the name is pasted
            ' into the SQL text.
            lstCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
         Next

         ' An empty parameter list adds no WHERE clause, so every row of [Orders] is returned.
         If lstCriteria.Count > 0 Then
            ' Two parameters @CompanyID and @OrderInactive give "WHERE [CompanyID] = @CompanyID
            ' AND [OrderInactive] = @OrderInactive". Two parameters with the same name are both
            ' declared to the server, which rejects the batch.
            strSQL = strSQL & " WHERE " & Join(lstCriteria.ToArray, " AND ")
         End If

         ' Place optional ORDER BY clause at the end of the SELECT command
         strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

         ' Create the data adapter using the SQL SELECT command and database connection
         Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            ' A 15-second limit instead of the SqlClient default of 30. A slow query raises a
            ' timeout SqlException, which is wrapped below.
            scmdSelect.CommandTimeout = 15
            ' The caller's parameter objects are attached to this command. SqlClient rejects a
            ' parameter that already belongs to another command's collection, so each call needs
            ' its own SqlParameter objects.
            scmdSelect.Parameters.AddRange(aspParams)

            Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSelect)
               ' Fill the dataset with data for table "Orders"
               GetDataSetSort = New clsRalbetoDsOrders
               ' With a caller-supplied connection, Fill opens the connection if it is closed and
               ' closes it again afterwards. An already open connection is left open. If the
               ' connection has a pending transaction, stTransaction must be that transaction, or
               ' SqlClient refuses to run the command.
               sdaAdapter.Fill(GetDataSetSort, "Orders")
            End Using
         End Using

      Catch ex As Threading.ThreadAbortException
         ' This catch block handles an error caused by 
         ' Crystal Reporting (a known Microsoft bug).
         Throw

      Catch ex As Exception
         ' The original exception is kept as InnerException; only its message is copied into the
         ' new text.
         Throw New ApplicationException("clsRalbetoDbOrders.GetDataSet: Error retrieving data from table ""Orders"": " & ex.Message, ex)

      End Try

   End Function

   ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
   '''    Retrieves all records for table "Orders"
   '''    Optional database connection and transaction arguments
   '''    Optional parameter names and criteria for record retrieval
   ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
   '''    A File_name strongly typed dataset containing all records
   ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
   Friend Overloads Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, _
                                                   ByVal stTransaction As SqlClient.SqlTransaction, _
                                                   ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDsOrders
      ' Same filtering as GetDataSetSort, except that string values use LIKE, and there is no
      ' ORDER BY, so row order is whatever the server returns.
      Try
         ' Build the SQL SELECT command
         Dim strSQL As String
         Dim lstCriteria As New Generic.List(Of String)
         strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], " & _
                  "[OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], " & _
                  "[CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], " & _
                  "[OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], " & _
                  "[OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], " & _
                  "[OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], " & _
                  "[FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], " & _
                  "[OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], " & _
                  "[OrderPalletCount], [OrderIsFromStore] " & _
                  "FROM [Orders]"

         ' Add any parameters being used as SQL criteria (use LIKE for string values)
         For Each spParam As SqlClient.SqlParameter In aspParams
            If spParam.ParameterName.StartsWith("@") = False Then
               Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            ' String values are compared with LIKE, so the caller supplies any wildcards. A value
            ' of "12%" matches every OrderNo starting with 12, while a string with no wildcard
            ' acts much like an exact match. A value of Nothing or DBNull is not a String, so it
            ' gets "=", which matches no row under SQL Server's default ANSI_NULLS setting.
            If TypeOf spParam.Value Is String Then
               lstCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
            Else
               lstCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            End If
         Next

         If lstCriteria.Count > 0 Then
            strSQL = strSQL & " WHERE " & Join(lstCriteria.ToArray, " AND ")
         End If

         ' Create the data adapter using the SQL SELECT command and database connection
         Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            scmdSelect.CommandTimeout = 15
            scmdSelect.Parameters.AddRange(aspParams)

            Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSelect)
               ' Fill the dataset with data for table "Orders"
               GetDataSetLike = New clsRalbetoDsOrders
               sdaAdapter.Fill(GetDataSetLike, "Orders")
            End Using
         End Using

      Catch ex As Threading.ThreadAbortException
         ' This catch block handles an error caused by 
         ' Crystal Reporting (a known Microsoft bug).
         Throw

      Catch ex As Exception
         Throw New ApplicationException("clsRalbetoDbOrders.GetDataSet: Error retrieving data from table ""Orders"": " & ex.Message, ex)

      End Try

   End Function

   ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
   '''    Retrieves all records for table "Orders" sorted by parameter(s)
   '''    Optional database connection and transaction arguments
   '''    Optional parameter names and criteria for record retrieval
   ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
   '''    A File_name strongly typed dataset containing all records
   ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
   Friend Overloads Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                                       ByVal scConnection As SqlClient.SqlConnection, _
                                                       ByVal stTransaction As SqlClient.SqlTransaction, _
                                                       ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDsOrders
      ' Combines the LIKE filtering of GetDataSetLike with the caller's ORDER BY text.
      Try
         ' Build the SQL SELECT command
         Dim strSQL As String
         Dim lstCriteria As New Generic.List(Of String)
         strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], " & _
                  "[OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], " & _
                  "[CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], " & _
                  "[OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], " & _
                  "[OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], " & _
                  "[OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], " & _
                  "[FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], " & _
                  "[OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], " & _
                  "[OrderPalletCount], [OrderIsFromStore] " & _
                  "FROM [Orders]"

         ' Add any parameters being used as SQL criteria (use LIKE for string values)
         For Each spParam As SqlClient.SqlParameter In aspParams
            If spParam.ParameterName.StartsWith("@") = False Then
               Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            If TypeOf spParam.Value Is String Then
               lstCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
            Else
               lstCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            End If
         Next

         If lstCriteria.Count > 0 Then
            strSQL = strSQL & " WHERE " & Join(lstCriteria.ToArray, " AND ")
         End If

         ' Place optional ORDER BY clause at the end of the SELECT command
         strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

         ' Create the data adapter using the SQL SELECT command and database connection
         Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            scmdSelect.CommandTimeout = 15
            scmdSelect.Parameters.AddRange(aspParams)

            Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSelect)
               ' Fill the dataset with data for table "Orders"
               GetDataSetLikeSort = New clsRalbetoDsOrders
               sdaAdapter.Fill(GetDataSetLikeSort, "Orders")
            End Using
         End Using

      Catch ex As Threading.ThreadAbortException
         ' This catch block handles an error caused by 
         ' Crystal Reporting (a known Microsoft bug).
         Throw

      Catch ex As Exception
         Throw New ApplicationException("clsRalbetoDbOrders.GetDataSet: Error retrieving data from table ""Orders"": " & ex.Message, ex)

      End Try

   End Function

   ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
   '''    Retrieves selected fields from matching records for table "Orders"
   '''    Optional database connection and transaction arguments
   '''    Primary key arguments for record retrieval
   ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
   '''    A File_name strongly typed dataset containing selected records
   ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
   Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
                                               ByVal stTransaction As SqlClient.SqlTransaction, _
                                               ByVal intOrderID As Int32) As clsRalbetoDsOrders
      ' Looks up one order by OrderID. An ID with no matching row yields a dataset whose Orders
      ' table is empty, not an error.
      Try
         ' Build the SQL SELECT command
         Dim strSQL As String
         strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], " & _
                  "[OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], " & _
                  "[CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], " & _
                  "[OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], " & _
                  "[OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], " & _
                  "[OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], " & _
                  "[FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], " & _
                  "[OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], " & _
                  "[OrderPalletCount], [OrderIsFromStore] " & _
                  "FROM [Orders] WHERE [OrderID] = @OrderID"

         ' Create the data adapter using the SQL SELECT command and database connection
         Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            ' Each call creates a new command and dataset, so results from earlier calls never
            ' carry over into the returned dataset.
            scmdSelect.CommandTimeout = 15

            ' Add primary key parameters
            scmdSelect.Parameters.AddWithValue("@OrderID", intOrderID)

            Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSelect)
               ' Get the requested data record from the table
               GetDataSet = New clsRalbetoDsOrders
               sdaAdapter.Fill(GetDataSet, "Orders")
            End Using
         End Using

      Catch ex As Threading.ThreadAbortException
         ' This catch block handles an error caused by 
         ' Crystal Reporting (a known Microsoft bug).
         Throw

      Catch ex As Exception
         Throw New ApplicationException("clsRalbetoDbOrders.GetDataSet: Error retrieving data from table ""Orders"": " & ex.Message, ex)

      End Try

   End Function

   ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
   '''    Retrieves all fields from matching records for table "Orders"
   '''    Optional database connection and transaction arguments
   '''    Primary key arguments for record retrieval
   ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
   '''    A File_name strongly typed dataset containing selected records
   ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
   Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
                                              ByVal stTransaction As SqlClient.SqlTransaction, _
                                              ByVal intOrderID As Int32) As clsRalbetoDsOrders
      ' Runs the same query as GetDataSet(connection, transaction, OrderID) and returns the same
      ' result; only the error text differs.
      Try
         ' Build the SQL SELECT command
         Dim strSQL As String
         strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], " & _
                  "[OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], " & _
                  "[CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], " & _
                  "[OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], " & _
                  "[OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], " & _
                  "[OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], " & _
                  "[FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], " & _
                  "[OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], " & _
                  "[OrderPalletCount], [OrderIsFromStore] " & _
                  "FROM [Orders] WHERE [OrderID] = @OrderID"

         ' Create the data adapter using the SQL SELECT command and database connection
         Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            scmdSelect.CommandTimeout = 15

            ' Add primary key parameters
            scmdSelect.Parameters.AddWithValue("@OrderID", intOrderID)

            Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSelect)
               ' Get the requested data record from the table
               GetRecord = New clsRalbetoDsOrders
               sdaAdapter.Fill(GetRecord, "Orders")
            End Using
         End Using

      Catch ex As Threading.ThreadAbortException
         ' This catch block handles an error caused by 
         ' Crystal Reporting (a known Microsoft bug).
         Throw

      Catch ex As Exception
         Throw New ApplicationException("clsRalbetoDbOrders.GetRecord: Error retrieving data from table ""Orders"": " & ex.Message, ex)

      End Try

   End Function

   ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
   '''    Retrieves all fields from all matching records for table "Orders"
   '''    Optional database connection and transaction arguments
   '''    Optional parameters for SQL record retrieval criteria
   ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
   '''    A File_name strongly typed dataset containing selected records
   ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
   Friend Overloads Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
                                              ByVal stTransaction As SqlClient.SqlTransaction, _
                                              ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDsOrders
      ' Equality filter on any columns named by the parameters. This is the same query as
      ' GetDataSetSort without the ORDER BY.
      Try
         ' Build the SQL SELECT command
         Dim strSQL As String
         Dim lstCriteria As New Generic.List(Of String)
         strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], " & _
                  "[OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], " & _
                  "[CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], " & _
                  "[OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], " & _
                  "[OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], " & _
                  "[OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], " & _
                  "[FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], " & _
                  "[OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], " & _
                  "[OrderPalletCount], [OrderIsFromStore] " & _
                  "FROM [Orders]"

         ' Add any parameters being used as SQL criteria
         For Each spParam As SqlClient.SqlParameter In aspParams
            If spParam.ParameterName.StartsWith("@") = False Then
               Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            lstCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
         Next

         If lstCriteria.Count > 0 Then
            strSQL = strSQL & " WHERE " & Join(lstCriteria.ToArray, " AND ")
         End If

         ' Create the data adapter using the SQL SELECT command and database connection
         Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            scmdSelect.CommandTimeout = 15
            scmdSelect.Parameters.AddRange(aspParams)

            Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSelect)
               ' Get the requested data record from the table
               GetRecord = New clsRalbetoDsOrders
               sdaAdapter.Fill(GetRecord, "Orders")
            End Using
         End Using

      Catch ex As Threading.ThreadAbortException
         ' This catch block handles an error caused by 
         ' Crystal Reporting (a known Microsoft bug).
         Throw

      Catch ex As Exception
         Throw New ApplicationException("clsRalbetoDbOrders.GetRecord: Error retrieving data from table ""Orders"": " & ex.Message, ex)

      End Try

   End Function

   ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
   '''    Retrieves all fields from all matching records for table "Orders"
   '''    Optional database connection and transaction arguments
   '''    Optional parameters for SQL record retrieval criteria
   ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
   '''    A File_name strongly typed dataset containing selected records
   ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
   Friend Overloads Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, _
                                                  ByVal stTransaction As SqlClient.SqlTransaction, _
                                                  ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDsOrders
      ' Runs the same query as GetDataSetLike; only the error text differs.
      Try
         ' Build the SQL SELECT command
         Dim strSQL As String
         Dim lstCriteria As New Generic.List(Of String)
         strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], " & _
                  "[OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], " & _
                  "[CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], " & _
                  "[OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], " & _
                  "[OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], " & _
                  "[OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], " & _
                  "[FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], " & _
                  "[OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], " & _
                  "[OrderPalletCount], [OrderIsFromStore] " & _
                  "FROM [Orders]"

         ' Add any parameters being used as SQL criteria (use LIKE for string values)
         For Each spParam As SqlClient.SqlParameter In aspParams
            If spParam.ParameterName.StartsWith("@") = False Then
               Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            If TypeOf spParam.Value Is String Then
               lstCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
            Else
               lstCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            End If
         Next

         If lstCriteria.Count > 0 Then
            strSQL = strSQL & " WHERE " & Join(lstCriteria.ToArray, " AND ")
         End If

         ' Create the data adapter using the SQL SELECT command and database connection
         Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
            scmdSelect.CommandTimeout = 15
            scmdSelect.Parameters.AddRange(aspParams)

            Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSelect)
               ' Get the requested data record from the table
               GetRecordLike = New clsRalbetoDsOrders
               sdaAdapter.Fill(GetRecordLike, "Orders")
            End Using
         End Using

      Catch ex As Threading.ThreadAbortException
         ' This catch block handles an error caused by 
         ' Crystal Reporting (a known Microsoft bug).
         Throw

      Catch ex As Exception
         Throw New ApplicationException("clsRalbetoDbOrders.GetRecord: Error retrieving data from table ""Orders"": " & ex.Message, ex)

      End Try

   End Function

   ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
   '''    Fills the dataset with all records for table "Orders"
   ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
   '''    A File_name strongly typed dataset containing all records
   ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
   Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
      ' Opens its own connection from modGlobals.Connection.RalbetoConnectionString with no
      ' transaction. It therefore runs apart from any transaction the caller holds, and it reads
      ' the whole table.
      Try
         ' Build the SQL SELECT command
         Dim strSQL As String
         strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], " & _
                  "[OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], " & _
                  "[CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], " & _
                  "[OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], " & _
                  "[OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], " & _
                  "[OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], " & _
                  "[FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], " & _
                  "[OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], " & _
                  "[OrderPalletCount], [OrderIsFromStore] " & _
                  "FROM [Orders]"

         ' Create the data connection using the SQL connection string
         Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
            ' The connection is opened here because the caller passes only a dataset; it is closed
            ' before the method returns.
            scConnection.Open()

            ' Create the data adapter using the SQL SELECT command and database connection
            Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
               scmdSelect.CommandTimeout = 15

               ' Fill adds rows to any existing "Orders" table in the caller's dataset rather than
               ' replacing it. Where that table has a primary key, rows with a matching key are
               ' updated instead of added twice.
               Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSelect)
                  ' Fill the dataset with data for table "Orders"
                  sdaAdapter.Fill(dsDataSet, "Orders")
               End Using
            End Using

            ' If Fill throws, this line is skipped, and the Using block still closes the
            ' connection.
            scConnection.Close()
         End Using

      Catch ex As Threading.ThreadAbortException
         ' This catch block handles an error caused by 
         ' Crystal Reporting (a known Microsoft bug).
         Throw

      Catch ex As Exception
         Throw New ApplicationException("clsRalbetoDbOrders.Fill: Error retrieving data from table ""Orders"": " & ex.Message, ex)

      End Try

   End Sub

   ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
   '''    Fills the dataset with all records for table "Orders" sorted
   '''    by parameter(s)
   ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
   '''    A File_name strongly typed dataset containing all records
   ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
   Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                                        ByVal strOrderBy As String)
      Try
         ' Build the SQL SELECT command
         Dim strSQL As String
         strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], " & _
                  "[OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], " & _
                  "[CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], " & _
                  "[OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], " & _
                  "[OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], " & _
                  "[OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], " & _
                  "[FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], " & _
                  "[OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], " & _
                  "[OrderPalletCount], [OrderIsFromStore] " & _
                  "FROM [Orders] " & _
                  "ORDER BY " & OrderByTerm(strOrderBy)

         ' Create the data connection using the SQL connection string
         Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
            scConnection.Open()

            ' Create the data adapter using the SQL SELECT command and database connection
            Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
               scmdSelect.CommandTimeout = 15

               Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSelect)
                  ' Fill the dataset with data for table "Orders"
                  sdaAdapter.Fill(dsDataSet, "Orders")
               End Using
            End Using

            scConnection.Close()
         End Using

      Catch ex As Threading.ThreadAbortException
         ' This catch block handles an error caused by 
         ' Crystal Reporting (a known Microsoft bug).
         Throw

      Catch ex As Exception
         Throw New ApplicationException("clsRalbetoDbOrders.Fill: Error retrieving data from table ""Orders"": " & ex.Message, ex)

      End Try

   End Sub

   ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
   '''    Fills the dataset with selected records for table "Orders"
   '''    Optional parameter names and criteria for record retrieval
   ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
   '''    A File_name strongly typed dataset containing all records
   ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
   Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                                    ByVal ParamArray aspParams As SqlClient.SqlParameter())
      ' Equality filter on the named columns, filled into the caller's dataset on a connection
      ' opened here. No parameters means every row.
      Try
         ' Build the SQL SELECT command
         Dim strSQL As String
         Dim lstCriteria As New Generic.List(Of String)
         strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], " & _
                  "[OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], " & _
                  "[CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], " & _
                  "[OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], " & _
                  "[OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], " & _
                  "[OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], " & _
                  "[FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], " & _
                  "[OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], " & _
                  "[OrderPalletCount], [OrderIsFromStore] " & _
                  "FROM [Orders]"

         ' Add any parameters being used as SQL criteria
         For Each spParam As SqlClient.SqlParameter In aspParams
            ' Same rule as the other methods: each parameter name must start with '@' and name a
            ' column of [Orders].
            If spParam.ParameterName.StartsWith("@") = False Then
               Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            lstCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
         Next

         If lstCriteria.Count > 0 Then
            strSQL = strSQL & " WHERE " & Join(lstCriteria.ToArray, " AND ")
         End If

         ' Create the data connection using the SQL connection string
         Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
            ' The connection is opened before the command runs and is closed by the Using block
            ' even if Fill fails.
            scConnection.Open()

            ' Create the data adapter using the SQL SELECT command and database connection
            Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
               scmdSelect.CommandTimeout = 15
               ' Parameters are attached to this command, so each call needs SqlParameter objects
               ' not held by another command.
               scmdSelect.Parameters.AddRange(aspParams)

               Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSelect)
                  ' Fill the dataset with data for table "Orders"
                  sdaAdapter.Fill(dsDataSet, "Orders")
               End Using
            End Using

            scConnection.Close()
         End Using

      Catch ex As Threading.ThreadAbortException
         ' This catch block handles an error caused by 
         ' Crystal Reporting (a known Microsoft bug).
         Throw

      Catch ex As Exception
         Throw New ApplicationException("clsRalbetoDbOrders.Fill: Error retrieving data from table ""Orders"": " & ex.Message, ex)

      End Try

   End Sub

   ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
   '''    Fills the dataset with selected records for table "Orders"
   '''    Optional parameter names and criteria for record retrieval
   '''    Sorted by parameter(s)
   ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
   '''    A File_name strongly typed dataset containing all records
   ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
   Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                                        ByVal strOrderBy As String, _
                                        ByVal ParamArray aspParams As SqlClient.SqlParameter())
      ' Equality filter plus the caller's ORDER BY, on a connection opened here. Unlike the
      ' GetDataSet*Like methods, string values here are compared with "=", not LIKE.
      Try
         ' Build the SQL SELECT command
         Dim strSQL As String
         Dim lstCriteria As New Generic.List(Of String)
         strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], " & _
                  "[OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], " & _
                  "[CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], " & _
                  "[OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], " & _
                  "[OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], " & _
                  "[OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], " & _
                  "[FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], " & _
                  "[OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], " & _
                  "[OrderPalletCount], [OrderIsFromStore] " & _
                  "FROM [Orders]"

         ' Add any parameters being used as SQL criteria
         For Each spParam As SqlClient.SqlParameter In aspParams
            ' Same rule as the other methods: each parameter name must start with '@' and name a
            ' column of [Orders].
            If spParam.ParameterName.StartsWith("@") = False Then
               Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
            End If
            lstCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
         Next

         If lstCriteria.Count > 0 Then
            strSQL = strSQL & " WHERE " & Join(lstCriteria.ToArray, " AND ")
         End If

         ' Add optional ORDER BY clause to the SQL SELECT command
         strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

         ' Create the data connection using the SQL connection string
         Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
            ' The connection is opened before the command runs and is closed by the Using block
            ' even if Fill fails.
            scConnection.Open()

            ' Create the data adapter using the SQL SELECT command and database connection
            Using scmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
               scmdSelect.CommandTimeout = 15
               ' Parameters are attached to this command, so each call needs SqlParameter objects
               ' not held by another command.
               scmdSelect.Parameters.AddRange(aspParams)

               Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdSelect)
                  ' Fill the dataset with data for table "Orders"
                  sdaAdapter.Fill(dsDataSet, "Orders")
               End Using
            End Using

            scConnection.Close()
         End Using

      Catch ex As Threading.ThreadAbortException
         ' This catch block handles an error caused by 
         ' Crystal Reporting (a known Microsoft bug).
         Throw

      Catch ex As Exception
         Throw New ApplicationException("clsRalbetoDbOrders.Fill: Error retrieving data from table ""Orders"": " & ex.Message, ex)

      End Try

   End Sub

#End Region

End Class
