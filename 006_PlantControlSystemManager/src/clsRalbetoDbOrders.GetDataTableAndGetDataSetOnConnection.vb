Partial Friend NotInheritable Class clsRalbetoDbOrders

#Region "SELECT Methods"

#Region "SELECT Methods - Data Table Return Types"
    ''' <summary>
    ''' This method uses a data adapter which will open and close the
    ''' <paramref name="scConnection" /> if it is not already open.  Opening the connection 
    ''' before calling this message can improve performance if you will be calling
    ''' several database update methods.
    ''' </summary>
    ''' <param name="scConnection">A <see cref="SqlConnection" /> already connected to the database instance.</param>
    ''' <returns>A populated <see cref="clsRalbetoDbOrders.clsRalbetoDtOrders" /> with zero or more rows.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDbOrders.clsRalbetoDtOrders
        Dim dtReturn As clsRalbetoDtOrders
        Dim strSQL As String

        Try
            ' The column list is repeated in every method of this class and must stay identical in
            ' all of them. Fill matches result columns to the columns of clsRalbetoDtOrders by name,
            ' so a name that differs from the typed table is added to it as an extra column rather
            ' than filling the typed one.
            strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders]"

            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                ' The timeout is in seconds and is half the SqlCommand default of 30. A query that
                ' runs longer raises a SqlException, which the general Catch below wraps.
                cmdSelect.CommandTimeout = 15
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    dtReturn = New clsRalbetoDtOrders
                    ' Fill adds rows to a freshly created typed table. When nothing matches, the
                    ' caller gets an empty table, not Nothing.
                    daAdapter.Fill(dtReturn)
                End Using
            End Using
        Catch OriginalException As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown as it is, ahead of the general Catch, so an
            ' aborting thread is not turned into an ApplicationException and callers still see the
            ' abort type.
            Throw
        Catch OriginalException As Exception
            ' Every failure, including a timeout or a lost connection, reaches the caller as an
            ' ApplicationException with the SqlClient exception kept as InnerException. All the
            ' data table overloads report under the same "GetDataTable" prefix, so the inner
            ' exception is what tells them apart.
            Throw New ApplicationException("clsRalbetoDbOrders.GetDataTable: Error retrieving data from table ""Orders"": " & OriginalException.Message, OriginalException)
        End Try

        ' This line is reached only after Fill completed, because every failure above leaves
        ' through a Throw.
        Return dtReturn
    End Function

    ''' <summary>
    ''' This method uses a data adapter which will open and close the
    ''' <paramref name="scConnection" /> if it is not already open.  Opening the connection 
    ''' before calling this message can improve performance if you will be calling
    ''' several database update methods.
    ''' </summary>
    ''' <param name="strOrderBy">A <see cref="System.String" /> that specifies the sort order.
    ''' <example>To sort by a Name column: <code>"Name ASC"</code></example>
    ''' <example>To sort by a Name column in reverse order: <code>"Name DESC"</code></example>
    ''' <example>To sort by multiple columns: <code>"LastName, FirstName"</code></example>
    ''' <example>To sort by multiple columns in different orders: <code>"Revenue DESC, EmployeeNumber ASC"</code></example>
    ''' </param>
    ''' <param name="scConnection">A <see cref="SqlConnection" /> already connected to the database instance.</param>
    ''' <returns>A populated <see cref="clsRalbetoDbOrders.clsRalbetoDtOrders" /> with zero or more rows.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                             ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDbOrders.clsRalbetoDtOrders
        Dim dtReturn As clsRalbetoDtOrders
        Dim strSQL As String

        Try
            ' The sort text is joined into the SQL as it is, so it is checked first. Only column
            ' names, each with an optional ASC or DESC, pass. "[OrderedDate] DESC, OrderNo" is
            ' accepted, while any text containing a quote, semicolon, hyphen or parenthesis is
            ' rejected. Nothing makes Regex.IsMatch throw ArgumentNullException. Both cases end up
            ' wrapped by the Catch below.
            If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            ' ORDER BY is concatenated rather than passed as a parameter because SQL Server
            ' parameters carry values, not column names or sort directions.
            strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders] ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 15
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    dtReturn = New clsRalbetoDtOrders
                    daAdapter.Fill(dtReturn)
                End Using
            End Using
        Catch OriginalException As System.Threading.ThreadAbortException
            Throw
        Catch OriginalException As Exception
            ' The "Invalid sort order" ApplicationException thrown inside the Try is caught here
            ' as well and wrapped a second time. Its text then appears after the retrieval-error
            ' prefix, and the exception itself is the InnerException.
            Throw New ApplicationException("clsRalbetoDbOrders.GetDataTable: Error retrieving data from table ""Orders"": " & OriginalException.Message, OriginalException)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' This function populates a datatable based on a set of optional filters.
    ''' This method uses a data adapter which will open and close the
    ''' <paramref name="scConnection" /> if it is not already open.  Opening the connection 
    ''' before calling this message can improve performance if you will be calling
    ''' several database update methods.
    ''' </summary>
    ''' <param name="aspParams">An array of optional search criterion contained in 
    ''' <see cref="System.Data.SqlClient.SqlParameter" /> which describe which rows to load into the datatable.
    '''  All filters are combined together with an AND clause.
    ''' <example>To load rows matching a single filter:
    ''' <code   >GetDataSet(scConnection, new SqlParameter("@FirstName", strFirstName))</code></example>
    ''' <example>To load rows matching multiple filters:
    '''   <code >GetDataSet(scConnection, new SqlParameter("@FirstName", strFirstName),
    '''                   new SqlParameter("@LastName", strLastName))</code></example></param>
    ''' <param name="scConnection">A <see cref="SqlConnection" /> already connected to the database instance.</param>
    ''' <returns>A populated <see cref="clsRalbetoDbOrders.clsRalbetoDtOrders" /> with zero or more rows.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
                                        ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                                    As clsRalbetoDbOrders.clsRalbetoDtOrders
        Dim dtReturn As clsRalbetoDtOrders
        Dim strSQL As String
        Dim lstWhere As List(Of String)

        Try
            lstWhere = New List(Of String)
            strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders]"

            ' With no filter arguments, the ParamArray is an empty array, no WHERE clause is added
            ' and every row of Orders is returned. Passing Nothing explicitly for the array makes
            ' For Each throw, and that exception is wrapped below.
            For Each spParam In aspParams
                ' Each parameter name doubles as the placeholder in the SQL text. Without the
                ' leading '@', the text after "=" would be read as a column name instead of the
                ' parameter.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The column name is the parameter name with every leading and trailing '@'
                ' removed, and any ']' doubled so it stays inside the brackets. For example,
                ' "@OrderNo" becomes "[OrderNo] = @OrderNo". A name that is not a column of Orders
                ' fails at the server. Under default ANSI_NULLS, a DBNull value never compares
                ' equal, so that filter matches no rows.
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}).Replace("]", "]]") & "] = " & spParam.ParameterName)
            Next
            ' For example, two filters "@OrderNo" and "@CompanyID" give "WHERE [OrderNo] =
            ' @OrderNo AND [CompanyID] = @CompanyID". Rows must satisfy every filter.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")

            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 15
                ' The placeholders were built from these same names, so every placeholder has a
                ' matching parameter. A SqlParameter can belong to only one command's collection,
                ' so callers pass new parameter objects on each call rather than reusing ones
                ' already added to another command.
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    dtReturn = New clsRalbetoDtOrders
                    daAdapter.Fill(dtReturn)
                End Using
            End Using
        Catch OriginalException As System.Threading.ThreadAbortException
            Throw
        Catch OriginalException As Exception
            Throw New ApplicationException("clsRalbetoDbOrders.GetDataTable: Error retrieving data from table ""Orders"": " & OriginalException.Message, OriginalException)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' This function populates a datatable based on a set of optional filters.
    ''' This method uses a data adapter which will open and close the
    ''' <paramref name="scConnection" /> if it is not already open.  Opening the connection 
    ''' before calling this message can improve performance if you will be calling
    ''' several database update methods.
    ''' </summary>
    ''' <param name="aspParams">An array of optional search criterion contained in 
    ''' <see cref="System.Data.SqlClient.SqlParameter" /> which describe which rows to load into the datatable.
    '''  All filters are combined together with an AND clause.
    ''' <example>To load rows matching a single filter:
    ''' <code   >GetDataSet(scConnection, new SqlParameter("@FirstName", strFirstName))</code></example>
    ''' <example>To load rows matching multiple filters:
    '''   <code >GetDataSet(scConnection, new SqlParameter("@FirstName", strFirstName),
    '''                   new SqlParameter("@LastName", strLastName))</code></example></param>
    ''' <param name="strOrderBy">A <see cref="System.String" /> that specifies the sort order.
    ''' <example>To sort by a Name column: <code>"Name ASC"</code></example>
    ''' <example>To sort by a Name column in reverse order: <code>"Name DESC"</code></example>
    ''' <example>To sort by multiple columns: <code>"LastName, FirstName"</code></example>
    ''' <example>To sort by multiple columns in different orders: <code>"Revenue DESC, EmployeeNumber ASC"</code></example>
    ''' </param>
    ''' <param name="scConnection">A <see cref="SqlConnection" /> already connected to the database instance.</param>
    ''' <returns>A populated <see cref="clsRalbetoDbOrders.clsRalbetoDtOrders" /> with zero or more rows.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                        ByVal scConnection As SqlClient.SqlConnection, _
                                        ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                                    As clsRalbetoDbOrders.clsRalbetoDtOrders

        Dim dtReturn As clsRalbetoDtOrders
        Dim strSQL As String
        Dim lstWhere As List(Of String)

        Try
            lstWhere = New List(Of String)
            strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}).Replace("]", "]]") & "] = " & spParam.ParameterName)
            Next
            ' Filters are appended before ORDER BY because SQL requires WHERE to come first. A bad
            ' parameter name is therefore reported before a bad sort string is checked.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            ' This is the same sort-text rule as in the unfiltered sort overloads: the same
            ' column names and sort directions are allowed, an empty value leaves the rows
            ' unsorted, and Nothing fails in the same way.
            If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    dtReturn = New clsRalbetoDtOrders
                    daAdapter.Fill(dtReturn)
                End Using
            End Using
        Catch OriginalException As System.Threading.ThreadAbortException
            Throw
        Catch OriginalException As Exception
            Throw New ApplicationException("clsRalbetoDbOrders.GetDataTable: Error retrieving data from table ""Orders"": " & OriginalException.Message, OriginalException)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Like GetDataTable with filters, except that String values are matched with LIKE instead of
    ''' equality. All filters are still combined with AND, and an empty argument list returns every
    ''' row.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, _
                                        ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                                    As clsRalbetoDbOrders.clsRalbetoDtOrders

        Dim dtReturn As clsRalbetoDtOrders
        Dim strSQL As String
        Dim lstWhere As List(Of String)

        Try
            lstWhere = New List(Of String)
            strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only values whose runtime type is String use LIKE. Numbers, dates and DBNull
                ' still use "=". The caller supplies the wildcards in the value. For example,
                ' "@OrderNote" with "%urgent%" matches any note containing "urgent", while a value
                ' without '%' or '_' behaves as an exact match.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}).Replace("]", "]]") & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}).Replace("]", "]]") & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")

            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    dtReturn = New clsRalbetoDtOrders
                    daAdapter.Fill(dtReturn)
                End Using
            End Using
        Catch OriginalException As System.Threading.ThreadAbortException
            Throw
        Catch OriginalException As Exception
            Throw New ApplicationException("clsRalbetoDbOrders.GetDataTable: Error retrieving data from table ""Orders"": " & OriginalException.Message, OriginalException)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' This combines GetDataTableLike's filters with a checked ORDER BY. Filters are built first,
    ''' then the sort text is validated and appended.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                    ByVal scConnection As SqlClient.SqlConnection, _
                                    ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                                As clsRalbetoDbOrders.clsRalbetoDtOrders

        Dim dtReturn As clsRalbetoDtOrders
        Dim strSQL As String
        Dim lstWhere As List(Of String)

        Try
            lstWhere = New List(Of String)
            strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}).Replace("]", "]]") & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}).Replace("]", "]]") & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            ' The sort text is checked only after the filter names, using the same character rule
            ' as the other sort overloads.
            If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    dtReturn = New clsRalbetoDtOrders
                    daAdapter.Fill(dtReturn)
                End Using
            End Using
        Catch OriginalException As System.Threading.ThreadAbortException
            Throw
        Catch OriginalException As Exception
            Throw New ApplicationException("clsRalbetoDbOrders.GetDataTable: Error retrieving data from table ""Orders"": " & OriginalException.Message, OriginalException)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' This method uses a data adapter which will open and close the
    ''' <paramref name="scConnection" /> if it is not already open.  Opening the connection 
    ''' before calling this message can improve performance if you will be calling
    ''' several database update methods.
    ''' </summary>
    ''' <param name="scConnection">A <see cref="SqlConnection" /> already connected to the database instance.</param>
    ''' <returns>A populated <see cref="clsRalbetoDbOrders.clsRalbetoDtOrders" /> with zero or more rows.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
                                ByVal intOrderID As Int32) _
                            As clsRalbetoDbOrders.clsRalbetoDtOrders
        Dim dtReturn As clsRalbetoDtOrders
        Dim strSQL As String

        Try
            ' This looks up rows by OrderID through a parameter. When no row has that ID, the
            ' result is an empty table.
            strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders] WHERE [OrderID] = @OrderID"

            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 15
                ' AddWithValue takes the parameter type from the Int32 argument, so the value is
                ' sent as an int and does not depend on string conversion.
                cmdSelect.Parameters.AddWithValue("@OrderID", intOrderID)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    dtReturn = New clsRalbetoDtOrders
                    daAdapter.Fill(dtReturn)
                End Using
            End Using
        Catch OriginalException As System.Threading.ThreadAbortException
            Throw
        Catch OriginalException As Exception
            Throw New ApplicationException("clsRalbetoDbOrders.GetDataTable: Error retrieving data from table ""Orders"": " & OriginalException.Message, OriginalException)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' This method uses a data adapter which will open and close the
    ''' <paramref name="scConnection" /> if it is not already open.  Opening the connection 
    ''' before calling this message can improve performance if you will be calling
    ''' several database update methods.
    ''' </summary>
    ''' <param name="strOrderBy">A <see cref="System.String" /> that specifies the sort order.
    ''' <example>To sort by a Name column: <code>"Name ASC"</code></example>
    ''' <example>To sort by a Name column in reverse order: <code>"Name DESC"</code></example>
    ''' <example>To sort by multiple columns: <code>"LastName, FirstName"</code></example>
    ''' <example>To sort by multiple columns in different orders: <code>"Revenue DESC, EmployeeNumber ASC"</code></example>
    ''' </param>
    ''' <param name="scConnection">A <see cref="SqlConnection" /> already connected to the database instance.</param>
    ''' <returns>A populated <see cref="clsRalbetoDbOrders.clsRalbetoDtOrders" /> with zero or more rows.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                            ByVal scConnection As SqlClient.SqlConnection, _
                            ByVal intOrderID As Int32) _
                        As clsRalbetoDbOrders.clsRalbetoDtOrders
        Dim dtReturn As clsRalbetoDtOrders
        Dim strSQL As String

        Try
            ' The sort text is validated before the SQL is built. The ORDER BY only affects the
            ' rows that share the requested OrderID.
            If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders] WHERE [OrderID] = @OrderID ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddWithValue("@OrderID", intOrderID)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    dtReturn = New clsRalbetoDtOrders
                    daAdapter.Fill(dtReturn)
                End Using
            End Using
        Catch OriginalException As System.Threading.ThreadAbortException
            Throw
        Catch OriginalException As Exception
            Throw New ApplicationException("clsRalbetoDbOrders.GetDataTable: Error retrieving data from table ""Orders"": " & OriginalException.Message, OriginalException)
        End Try

        Return dtReturn
    End Function

#End Region

#Region "SELECT Methods - Data Set Return Types"
    ''' <summary>
    ''' This function populates a dataset.
    ''' This method uses a data adapter which will open and close the
    ''' <paramref name="scConnection" /> if it is not already open.  Opening the connection 
    ''' before calling this message can improve performance if you will be calling
    ''' several database update methods.
    ''' </summary>
    ''' <param name="scConnection">A <see cref="SqlConnection" /> already connected to the database instance.</param>
    ''' <returns>A populated <see cref="clsRalbetoDsOrders" /> with zero or more rows.</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) _
                                As clsRalbetoDsOrders
        Dim dsReturn As clsRalbetoDsOrders
        Dim strSQL As String

        Try
            strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders]"
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 15

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    dsReturn = New clsRalbetoDsOrders
                    ' Rows go into the dataset table named "Orders". If the typed dataset has a
                    ' table of that name it is filled. Otherwise Fill adds a new, untyped table
                    ' with that name, so this name must stay in step with clsRalbetoDsOrders.
                    daAdapter.Fill(dsReturn, "Orders")
                End Using
            End Using
        Catch OriginalException As System.Threading.ThreadAbortException
            Throw
        Catch OriginalException As Exception
            ' The dataset overloads all report under the "GetDataSet" prefix, and the SqlClient
            ' exception is kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbOrders.GetDataSet: Error retrieving data from table ""Orders"": " & OriginalException.Message, OriginalException)
        End Try

        Return dsReturn
    End Function

    ''' <summary>
    ''' This function populates a dataset.  The records are sorted according to the
    ''' strOrderBy parameter.
    ''' This method uses a data adapter which will open and close the
    ''' <paramref name="scConnection" /> if it is not already open.  Opening the connection 
    ''' before calling this message can improve performance if you will be calling
    ''' several database update methods.
    ''' </summary>
    ''' <param name="strOrderBy">A <see cref="System.String" /> that specifies the sort order.
    ''' <example>To sort by a Name column: <code>"Name ASC"</code></example>
    ''' <example>To sort by a Name column in reverse order: <code>"Name DESC"</code></example>
    ''' <example>To sort by multiple columns: <code>"LastName, FirstName"</code></example>
    ''' <example>To sort by multiple columns in different orders: <code>"Revenue DESC, EmployeeNumber ASC"</code></example>
    ''' </param>
    ''' <param name="scConnection">A <see cref="SqlConnection" /> already connected to the database instance.</param>
    ''' <returns>A populated <see cref="clsRalbetoDsOrders" /> with zero or more rows.</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                        ByVal scConnection As SqlClient.SqlConnection) _
                    As clsRalbetoDsOrders
        Dim dsReturn As clsRalbetoDsOrders
        Dim strSQL As String

        Try
            ' This is the same sort-text rule as the data table overloads: the text is checked
            ' before it is joined into the SQL.
            If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders] ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 15

                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    dsReturn = New clsRalbetoDsOrders
                    ' This uses the same "Orders" table name as the unsorted dataset overload, so
                    ' sorted and unsorted results land in the same typed table.
                    daAdapter.Fill(dsReturn, "Orders")
                End Using
            End Using
        Catch OriginalException As System.Threading.ThreadAbortException
            Throw
        Catch OriginalException As Exception
            Throw New ApplicationException("clsRalbetoDbOrders.GetDataSet: Error retrieving data from table ""Orders"": " & OriginalException.Message, OriginalException)
        End Try

        Return dsReturn
    End Function

    ''' <summary>
    ''' This function populates a dataset based on a set of optional filters.
    ''' This method uses a data adapter which will open and close the
    ''' <paramref name="scConnection" /> if it is not already open.  Opening the connection 
    ''' before calling this message can improve performance if you will be calling
    ''' several database update methods.
    ''' </summary>
    ''' <param name="aspParams">An array of optional search criterion contained in 
    ''' <see cref="System.Data.SqlClient.SqlParameter" /> which describe which rows to load into the dataset.
    ''' All filters are combined together with an AND clause.
    ''' <example>To load rows matching a single filter:
    ''' <code   >GetDataSet(scConnection, new SqlParameter("@FirstName", strFirstName))</code></example>
    ''' <example>To load rows matching multiple filters:
    '''    <code >GetDataSet(scConnection, new SqlParameter("@FirstName", strFirstName),
    '''                      new SqlParameter("@LastName", strLastName))</code></example></param>
    ''' <param name="scConnection">A <see cref="SqlConnection" /> already connected to the database instance.</param>
    ''' <returns>A populated <see cref="clsRalbetoDsOrders" /> with zero or more rows.</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
                        ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                    As clsRalbetoDsOrders
        Dim dsReturn As clsRalbetoDsOrders
        Dim strSQL As String
        Dim lstWhere As List(Of String)

        Try
            lstWhere = New List(Of String)
            strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' This is the same name-to-column rule as the data table filter overloads:
                ' "@CompanyID" becomes "[CompanyID] = @CompanyID".
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}).Replace("]", "]]") & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")

            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 15
                ' The parameters join this command's collection, so the same SqlParameter objects
                ' cannot be added to another command afterwards.
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    dsReturn = New clsRalbetoDsOrders
                    daAdapter.Fill(dsReturn, "Orders")
                End Using
            End Using
        Catch OriginalException As System.Threading.ThreadAbortException
            Throw
        Catch OriginalException As Exception
            Throw New ApplicationException("clsRalbetoDbOrders.GetDataSet: Error retrieving data from table ""Orders"": " & OriginalException.Message, OriginalException)
        End Try

        Return dsReturn
    End Function

    ''' <summary>
    ''' This function populates a dataset based on a set of optional filters.
    ''' The records are sorted according to the strOrderBy parameter.
    ''' The sort order may be any column name or names from the selected table.
    ''' This method uses a data adapter which will open and close the
    ''' <paramref name="scConnection" /> if it is not already open.  Opening the connection 
    ''' before calling this message can improve performance if you will be calling
    ''' several database update methods.
    ''' </summary>
    ''' <param name="aspParams">An array of optional search criterion contained in 
    ''' <see cref="System.Data.SqlClient.SqlParameter" /> which describe which rows to load into the dataset.
    ''' All filters are combined together with an AND clause.
    ''' <example>To load rows matching a single filter:
    ''' <code   >GetDataSet(scConnection, new SqlParameter("@FirstName", strFirstName))</code></example>
    ''' <example>To load rows matching multiple filters:
    '''    <code >GetDataSet(scConnection, new SqlParameter("@FirstName", strFirstName),
    '''                      new SqlParameter("@LastName", strLastName))</code></example></param>
    ''' <param name="strOrderBy">A <see cref="System.String" /> that specifies the sort order.
    ''' <example>To sort by a Name column: <code>"Name ASC"</code></example>
    ''' <example>To sort by a Name column in reverse order: <code>"Name DESC"</code></example>
    ''' <example>To sort by multiple columns: <code>"LastName, FirstName"</code></example>
    ''' <example>To sort by multiple columns in different orders: <code>"Revenue DESC, EmployeeNumber ASC"</code></example>
    ''' </param>
    ''' <param name="scConnection">A <see cref="SqlConnection" /> already connected to the database instance.</param>
    ''' <returns>A populated <see cref="clsRalbetoDsOrders" /> with zero or more rows.</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                        ByVal scConnection As SqlClient.SqlConnection, _
                        ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
                    As clsRalbetoDsOrders
        Dim dsReturn As clsRalbetoDsOrders
        Dim strSQL As String
        Dim lstWhere As List(Of String)

        Try
            lstWhere = New List(Of String)
            strSQL = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}).Replace("]", "]]") & "] = " & spParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            ' The sort text is validated after the filters are built and before ORDER BY is
            ' appended to the end of the SQL.
            If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdSelect)
                    dsReturn = New clsRalbetoDsOrders
                    ' Filtered and sorted rows fill the "Orders" table of the typed dataset. An
                    ' empty filter list with an accepted sort returns every row in that order.
                    daAdapter.Fill(dsReturn, "Orders")
                End Using
            End Using
        Catch OriginalException As System.Threading.ThreadAbortException
            Throw
        Catch OriginalException As Exception
            Throw New ApplicationException("clsRalbetoDbOrders.GetDataSet: Error retrieving data from table ""Orders"": " & OriginalException.Message, OriginalException)
        End Try

        Return dsReturn
    End Function

#End Region

#End Region

End Class
