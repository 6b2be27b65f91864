' Reads rows of the Orders table into a typed clsRalbetoDtOrders table or clsRalbetoDsOrders data
' set, always on the caller's connection and transaction so the read joins whatever unit of work
' is already open. Each query selects the same column list. Filtered overloads build the WHERE
' clause from the names of the SqlParameter objects they are given and bind those same objects to
' the command. Sorted overloads first check the caller's ORDER BY text with CheckOrderByClause
' against astrOrderByColumns, then append it through OrderByTerm. Any failure except a thread
' abort is rethrown as an ApplicationException that keeps the original as its inner exception.
Partial Friend NotInheritable Class clsRalbetoDbOrders

#Region "Retrieval Methods"
    ''' <summary>
    ''' Allow-list of column names that CheckOrderByClause accepts in caller-supplied sort text. It
    ''' matches the SELECT list used below, so a column added to the queries must also be added here
    ''' before callers can sort on it.
    ''' </summary>
    Private Shared ReadOnly astrOrderByColumns As String() = {"OrderID", "EmployeeID", "OrderedDate", "OrderInstructions", "OrderPackaged", "OrderPickup", "OrderCheckoutDate", "OrderInactive", "OrderNo", "OrderHalfPackaged", "CompanyID", "OrderNote", "OrderDelivery", "OrderAccountID", "OrderReady", "OrderExported", "OrderHookCount", "OrderCartonCount", "OrderSlip", "OrderLockDateTime", "OrderLocked", "OrderUploaded", "OrderUpdatePackedDate", "OrderItemsOrdered", "OrderItemsPicked", "OrderTotal", "CreditInvoiceNum", "CreditNote", "CreditReasonID", "SalesRepID", "FreightCompanyID", "OrderDiscount", "OrdersLocationID", "OrderPrinted", "OrderExportedDate", "OrderSource", "OrderTotalInc", "OrderCreditID", "OrderFreshCarton", "OrderFrozenCarton", "OrderPalletCount", "OrderIsFromStore"}

    ''' <summary>
    ''' Throws unless every comma-separated item is a known column, optionally bracketed, optionally
    ''' followed by ASC or DESC. For example "OrderNo DESC, [OrderedDate]" passes, but "OrderNo DESC
    ''' NULLS" (three words) and "OrderNo;DROP" (not a listed name) both throw. Callers must run
    ''' this before the text reaches the SQL string, because the sort text is concatenated, not
    ''' bound as a parameter.
    ''' </summary>
    Private Shared Sub CheckOrderByClause(ByVal strOrderBy As String)
        ' Nothing is let through untouched. An empty string is not: splitting it gives one empty
        ' item with zero words, which fails the check below and throws.
        If strOrderBy Is Nothing Then Return
        ' A trailing or doubled comma, as in "OrderNo,", yields an empty item and therefore an
        ' exception.
        For Each strItem As String In strOrderBy.Split(","c)
            ' Splitting on spaces, tabs and line breaks with empty entries removed lets "OrderNo
            ' DESC" or a direction on the next line count as two words.
            Dim astrParts As String() = strItem.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            ' One word is a bare column. Two words are accepted only when the second is ASC or
            ' DESC in any letter case. Any other word count fails.
            Dim blnValid As Boolean = astrParts.Length = 1 OrElse _
                (astrParts.Length = 2 AndAlso (String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase)))
            If blnValid Then
                Dim strColumn As String = astrParts(0)
                ' Strips one pair of square brackets, so "[OrderNo]" is checked as "OrderNo". The
                ' length test leaves "[]" as it is, and that then fails the name lookup.
                If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then strColumn = strColumn.Substring(1, strColumn.Length - 2)
                ' Names are compared ordinal and case-insensitive, so "orderno" is accepted just
                ' like "OrderNo".
                blnValid = Array.Exists(astrOrderByColumns, Function(strName As String) String.Equals(strName, strColumn, StringComparison.OrdinalIgnoreCase))
            End If
            ' The whole original clause goes into the message, not just the failing item, so the
            ' caller can see the text that was rejected.
            If Not blnValid Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        Next
    End Sub

    ''' <summary>
    ''' Returns every row of Orders unfiltered and in no guaranteed order. stTransaction must be the
    ''' transaction open on scConnection, or Nothing when there is none, or SqlClient refuses to run
    ''' the command.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDtOrders

        Try
            Dim strSQL As String = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders]"

            ' Both Using blocks dispose the command and adapter on return. The filled table is
            ' handed to the caller, who owns it from then on.
            Using scmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Timeout in seconds. A slow full-table read past this limit surfaces as a
                ' SqlException, which the catch below wraps.
                scmdToExecute.CommandTimeout = 15

                Using sdaToFill As New SqlClient.SqlDataAdapter(scmdToExecute)
                    Dim dtToFill As clsRalbetoDtOrders = New clsRalbetoDtOrders
                    ' Fill loads the result rows into the typed table's own columns and leaves the
                    ' connection in the state it found it.
                    sdaToFill.Fill(dtToFill)
                    Return dtToFill
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown as they are, so they are not turned into an
            ' ApplicationException.
            Throw

        Catch ex As Exception
            ' Wraps every other error with the method and table name while keeping the original
            ' exception as InnerException for diagnosis.
            Throw New ApplicationException("clsRalbetoDbOrders.GetDataTable: Error retrieving data from table ""Orders"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same as the unfiltered read, but sorted by caller text. The sort text is validated before
    ''' the SQL string is built, so an invalid clause never reaches the server.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDtOrders
        Try
            ' A rejected clause throws an ApplicationException inside this Try, so it comes out
            ' wrapped a second time by the catch at the end.
            CheckOrderByClause(strOrderBy)
            Dim strSQL As String = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders] ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmdToExecute.CommandTimeout = 15

                Using sdaToFill As New SqlClient.SqlDataAdapter(scmdToExecute)
                    Dim dtToFill As clsRalbetoDtOrders = New clsRalbetoDtOrders
                    sdaToFill.Fill(dtToFill)
                    Return dtToFill
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrders.GetDataTable: Error retrieving data from table ""Orders"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Filters Orders by equality on each given parameter, where a parameter's name, minus its "@",
    ''' names the column. With no parameters the ParamArray is empty, no WHERE is added, and every
    ''' row is returned.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtOrders
        Try
            Dim aListOfWhereParams As New System.Collections.Generic.List(Of String)
            Dim strSQL As String = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders]"

            ' Example: @CompanyID = 5 and @OrderLocked = True give "WHERE [CompanyID] = @CompanyID
            ' AND [OrderLocked] = @OrderLocked".
            For Each SqlParam As SqlClient.SqlParameter In aspParams

                ' The name must start with "@" because the same name is used both as the bound
                ' placeholder and to derive the column. Without it the generated text would not
                ' refer to a parameter.
                If Not SqlParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & SqlParam.ParameterName)
                ' Trim removes "@" from both ends, so "@OrderNo" becomes the column reference
                ' "[OrderNo]".
                aListOfWhereParams.Add("[" & SqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & SqlParam.ParameterName)
            Next

            ' With no parameters, the base SELECT is left without a WHERE rather than ending in a
            ' dangling keyword.
            If aListOfWhereParams.Count > 0 Then
                strSQL &= " WHERE " & Join(aListOfWhereParams.ToArray, " AND ")
            End If

            Using scmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmdToExecute.CommandTimeout = 15
                ' The very objects that named the columns are bound here, so each placeholder in
                ' the WHERE text has a matching value.
                scmdToExecute.Parameters.AddRange(aspParams)

                Using sdaToFill As New SqlClient.SqlDataAdapter(scmdToExecute)
                    Dim dtToFill As clsRalbetoDtOrders = New clsRalbetoDtOrders
                    sdaToFill.Fill(dtToFill)
                    Return dtToFill
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrders.GetDataTable: Error retrieving data from table ""Orders"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the equality filter of the ParamArray overload with caller-supplied sort text. The
    ''' clauses are appended in SQL order: WHERE first, then ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtOrders
        Try
            Dim aListOfWhereParams As New System.Collections.Generic.List(Of String)
            Dim strSQL As String = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders]"

            For Each SqlParam As SqlClient.SqlParameter In aspParams

                If Not SqlParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & SqlParam.ParameterName)
                aListOfWhereParams.Add("[" & SqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & SqlParam.ParameterName)
            Next

            If aListOfWhereParams.Count > 0 Then
                ' Predicates are joined with AND, so a row must match every supplied parameter.
                strSQL &= " WHERE " & Join(aListOfWhereParams.ToArray, " AND ")
            End If

            ' Validation runs after the WHERE text is built but before the sort text is appended.
            ' A bad clause still throws before any command is created.
            CheckOrderByClause(strOrderBy)
            ' ORDER BY must come after WHERE in T-SQL, which is why it is appended last.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmdToExecute.CommandTimeout = 15
                scmdToExecute.Parameters.AddRange(aspParams)

                Using sdaToFill As New SqlClient.SqlDataAdapter(scmdToExecute)
                    Dim dtToFill As clsRalbetoDtOrders = New clsRalbetoDtOrders
                    sdaToFill.Fill(dtToFill)
                    Return dtToFill
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrders.GetDataTable: Error retrieving data from table ""Orders"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Like the equality filter, except a parameter holding a String is matched with LIKE. The
    ''' caller can therefore pass patterns such as "%smith%", and any "%" or "_" in the value acts
    ''' as a wildcard.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtOrders
        Try
            Dim aListOfWhereParams As New System.Collections.Generic.List(Of String)
            Dim strSQL As String = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders]"

            For Each SqlParam As SqlClient.SqlParameter In aspParams

                If Not SqlParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & SqlParam.ParameterName)

                ' The operator is chosen from the runtime type of Value, not from SqlDbType. A
                ' parameter whose Value is Nothing or DBNull is not a String and falls to the "="
                ' branch.
                If TypeOf SqlParam.Value Is String Then
                    ' Example: @OrderNote = "%urgent%" gives "[OrderNote] LIKE @OrderNote".
                    aListOfWhereParams.Add("[" & SqlParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & SqlParam.ParameterName)
                Else
                    ' Numbers, dates, Booleans and other non-string values keep exact equality,
                    ' e.g. @CompanyID = 5 gives "[CompanyID] = @CompanyID".
                    aListOfWhereParams.Add("[" & SqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & SqlParam.ParameterName)
                End If

            Next

            ' Mixed example: @CompanyID = 5 and @OrderNo = "A1%" give "WHERE [CompanyID] =
            ' @CompanyID AND [OrderNo] LIKE @OrderNo".
            If aListOfWhereParams.Count > 0 Then
                strSQL &= " WHERE " & Join(aListOfWhereParams.ToArray, " AND ")
            End If

            Using scmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmdToExecute.CommandTimeout = 15
                scmdToExecute.Parameters.AddRange(aspParams)

                Using sdaToFill As New SqlClient.SqlDataAdapter(scmdToExecute)
                    Dim dtToFill As clsRalbetoDtOrders = New clsRalbetoDtOrders
                    sdaToFill.Fill(dtToFill)
                    Return dtToFill
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrders.GetDataTable: Error retrieving data from table ""Orders"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' The LIKE-capable filter plus validated caller sort text, built in the same WHERE-then-ORDER
    ''' BY sequence as GetDataTableSort with parameters.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtOrders
        Try
            Dim aListOfWhereParams As New System.Collections.Generic.List(Of String)
            Dim strSQL As String = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders]"

            For Each SqlParam As SqlClient.SqlParameter In aspParams

                If Not SqlParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & SqlParam.ParameterName)

                ' As in GetDataTableLike, a String value selects LIKE, and anything else,
                ' including Nothing, selects "=".
                If TypeOf SqlParam.Value Is String Then
                    aListOfWhereParams.Add("[" & SqlParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & SqlParam.ParameterName)
                Else
                    aListOfWhereParams.Add("[" & SqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & SqlParam.ParameterName)
                End If

            Next

            If aListOfWhereParams.Count > 0 Then
                strSQL &= " WHERE " & Join(aListOfWhereParams.ToArray, " AND ")
            End If

            ' The sort text is checked against astrOrderByColumns only after the filter is
            ' assembled. An invalid clause still aborts before the command runs.
            CheckOrderByClause(strOrderBy)
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmdToExecute.CommandTimeout = 15
                scmdToExecute.Parameters.AddRange(aspParams)

                Using sdaToFill As New SqlClient.SqlDataAdapter(scmdToExecute)
                    Dim dtToFill As clsRalbetoDtOrders = New clsRalbetoDtOrders
                    sdaToFill.Fill(dtToFill)
                    Return dtToFill
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrders.GetDataTable: Error retrieving data from table ""Orders"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Fetches the row or rows whose OrderID equals intOrderID. An unknown ID returns an empty
    ''' table rather than Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal intOrderID As Integer) As clsRalbetoDtOrders
        Try

            ' The ID is bound as @OrderID instead of concatenated, so the value never becomes part
            ' of the SQL text.
            Dim strSQL As String = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders] WHERE [OrderID] = @OrderID"

            Using scmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmdToExecute.CommandTimeout = 15
                ' AddWithValue infers an int parameter from the Integer argument.
                scmdToExecute.Parameters.AddWithValue("@OrderID", intOrderID)

                Using sdaToFill As New SqlClient.SqlDataAdapter(scmdToExecute)
                    Dim dtToFill As clsRalbetoDtOrders = New clsRalbetoDtOrders
                    sdaToFill.Fill(dtToFill)
                    Return dtToFill
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrders.GetDataTable: Error retrieving data from table ""Orders"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The single-ID lookup with a validated ORDER BY appended after its fixed WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal intOrderID As Integer) As clsRalbetoDtOrders
        Try

            ' Checked before the SQL string is built, so OrderByTerm only ever receives text that
            ' passed the allow-list.
            CheckOrderByClause(strOrderBy)
            Dim strSQL As String = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders] WHERE [OrderID] = @OrderID ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmdToExecute.CommandTimeout = 15
                scmdToExecute.Parameters.AddWithValue("@OrderID", intOrderID)

                Using sdaToFill As New SqlClient.SqlDataAdapter(scmdToExecute)
                    Dim dtToFill As clsRalbetoDtOrders = New clsRalbetoDtOrders
                    sdaToFill.Fill(dtToFill)
                    Return dtToFill
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrders.GetDataTable: Error retrieving data from table ""Orders"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns all Orders rows inside a new clusRalbetoDsOrders data set instead of a bare table.
    ''' This lets callers work with the data set's table named "Orders".
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDsOrders
        Try
            Dim strSQL As String = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders]"

            Using scmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmdToExecute.CommandTimeout = 15
                Using sdaToFill As New SqlClient.SqlDataAdapter(scmdToExecute)
                    Dim dsToFill As New clsRalbetoDsOrders
                    ' The "Orders" source-table name makes Fill load into the data set table of
                    ' that name. Without it, Fill would map to a default table name instead.
                    sdaToFill.Fill(dsToFill, "Orders")
                    Return dsToFill
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' The message names GetDataSet so data-set failures can be told apart from the
            ' table-returning methods.
            Throw New ApplicationException("clsRalbetoDbOrders.GetDataSet: Error retrieving data from table ""Orders"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' A sorted full read into the data set, validated with CheckOrderByClause before the SQL text
    ''' is built.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDsOrders
        Try
            ' Throws for unknown columns or malformed items, e.g. "OrderNo UP", before any SQL is
            ' built.
            CheckOrderByClause(strOrderBy)
            Dim strSQL As String = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders] ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmdToExecute.CommandTimeout = 15
                Using sdaToFill As New SqlClient.SqlDataAdapter(scmdToExecute)
                    Dim dsToFill As New clsRalbetoDsOrders
                    sdaToFill.Fill(dsToFill, "Orders")
                    Return dsToFill
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrders.GetDataSet: Error retrieving data from table ""Orders"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsOrders
        Try
            Dim aListOfWhereParams As New System.Collections.Generic.List(Of String)
            Dim strSQL As String = "SELECT [OrderID], [EmployeeID], [OrderedDate], [OrderInstructions], [OrderPackaged], [OrderPickup], [OrderCheckoutDate], [OrderInactive], [OrderNo], [OrderHalfPackaged], [CompanyID], [OrderNote], [OrderDelivery], [OrderAccountID], [OrderReady], [OrderExported], [OrderHookCount], [OrderCartonCount], [OrderSlip], [OrderLockDateTime], [OrderLocked], [OrderUploaded], [OrderUpdatePackedDate], [OrderItemsOrdered], [OrderItemsPicked], [OrderTotal], [CreditInvoiceNum], [CreditNote], [CreditReasonID], [SalesRepID], [FreightCompanyID], [OrderDiscount], [OrdersLocationID], [OrderPrinted], [OrderExportedDate], [OrderSource], [OrderTotalInc], [OrderCreditID], [OrderFreshCarton], [OrderFrozenCarton], [OrderPalletCount], [OrderIsFromStore] FROM [Orders]"

            For Each SqlParam As SqlClient.SqlParameter In aspParams

                ' The "@" prefix is required for the same reason as in GetDataTable: the name
                ' serves both as the placeholder and as the source of the column.
                If Not SqlParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & SqlParam.ParameterName)
                aListOfWhereParams.Add("[" & SqlParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & SqlParam.ParameterName)
            Next

            If aListOfWhereParams.Count > 0 Then
                strSQL &= " WHERE " & Join(aListOfWhereParams.ToArray, " AND ")
            End If

            Using scmdToExecute As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmdToExecute.CommandTimeout = 15
                ' Binding the caller's parameters supplies the values the generated placeholders
                ' refer to. Each name must appear exactly once or the command text and the
                ' collection disagree.
                scmdToExecute.Parameters.AddRange(aspParams)

                Using sdaToFill As New SqlClient.SqlDataAdapter(scmdToExecute)
                    Dim dsToFill As New clsRalbetoDsOrders
                    ' Rows land in the data set's "Orders" table, the same target as the other
                    ' GetDataSet overloads.
                    sdaToFill.Fill(dsToFill, "Orders")
                    Return dsToFill
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrders.GetDataSet: Error retrieving data from table ""Orders"": " & ex.Message, ex)
        End Try
    End Function

#End Region

End Class
