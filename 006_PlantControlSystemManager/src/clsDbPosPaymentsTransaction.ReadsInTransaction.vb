Partial Friend NotInheritable Class clsDbPosPaymentsTransaction
#Region "Methods - Retrieval"
    ' ------------------------------------------------------------------------------
    ' Retrieve single data row with 1 filter.
    ' ------------------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDrPosPaymentsTransaction
        Dim drData As clsDrPosPaymentsTransaction = Nothing

        Try
            Dim strCommand As String
            Dim lstParams As List(Of String)
            Dim pParam As SqlClient.SqlParameter

            lstParams = New List(Of String)

            ' Build command line.
            strCommand = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded] FROM [PosPaymentsTransaction]"

            ' Add filters.
            For Each pParam In aspParams
                ' Check that parameter starts with "@".
                If Not pParam.ParameterName.StartsWith("@") Then
                    ' This is thrown inside the Try, so the caller receives it wrapped by the
                    ' generic catch below, with this exception kept as InnerException.
                    Throw New ApplicationException(String.Concat("Parameter name missing leading '@'. Parameter: ", pParam.ParameterName))
                End If

                ' The column name is the parameter name with "@" trimmed, so each parameter must
                ' be named exactly after a column. For example "@TransactionSaleID" becomes
                ' "[TransactionSaleID] = @TransactionSaleID". Trim also strips any trailing "@".
                lstParams.Add(String.Concat("[", pParam.ParameterName.Trim(New Char() {"@"c}), "] = ", pParam.ParameterName))
            Next

            ' Add WERE clauses.
            If lstParams.Count > 0 Then
                ' Filters are joined with AND. With no parameters no WHERE is added, the whole
                ' table is read, and its first row is returned. Two parameters give " WHERE
                ' [TransactionSaleID] = @TransactionSaleID AND [TransactionReversed] =
                ' @TransactionReversed".
                strCommand &= String.Concat(" WHERE ", Join(lstParams.ToArray, " AND "))
            End If

            ' Create command.
            Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
                ' CommandTimeout is in seconds, and expiry raises a SqlException that is wrapped
                ' below. The parameters passed in are attached to this command. A SqlParameter can
                ' belong to only one parameter collection at a time, so the same instances cannot
                ' be passed to a second call.
                scCommand.CommandTimeout = 30

                ' Add params.
                scCommand.Parameters.AddRange(aspParams)

                ' Create adapter.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Retrieve table data.
                    Using dtData As New clsDtPosPaymentsTransaction()
                        ' Fill opens scConnection if it is closed and closes it again afterwards;
                        ' an already open connection is left open. When the connection has a
                        ' pending transaction, stTransaction must be that transaction or the
                        ' command fails.
                        sdaAdapter.Fill(dtData)

                        ' If row found, make strongly type data row available.
                        If dtData.Rows.Count > 0 Then
                            ' Only the first row is returned. When the filters match several rows,
                            ' there is no ORDER BY, so SQL Server does not define which row comes
                            ' first.
                            drData = CType(dtData.Rows(0), clsDrPosPaymentsTransaction)
                        End If
                    End Using
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' This catch block will handle any errors that may have occurred on the server that would
            ' cause this thread to abort. Generally this happens as a result of a timeout.
            Throw
        Catch ex As Exception
            ' Every failure except a thread abort leaves as an ApplicationException with the
            ' original as InnerException. That includes timeouts, SQL errors and the "@" check
            ' above. The thread abort is rethrown separately so callers see it unwrapped.
            Throw New ApplicationException(String.Concat("clsDbPosPaymentsTransaction.GetDataRow: Error retrieving data from table ""PosPaymentsTransaction"": ", ex.Message), ex)
        End Try

        Return drData
    End Function

    ' ------------------------------------------------------------------------------
    ' Retrieve single data row with 1 filter.
    ' ------------------------------------------------------------------------------
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDrPosPaymentsTransaction
        Dim drData As clsDrPosPaymentsTransaction = Nothing

        Try
            Dim strCommand As String
            Dim lstParams As List(Of String)
            Dim pParam As SqlClient.SqlParameter

            lstParams = New List(Of String)

            ' Build command line.
            strCommand = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded] FROM [PosPaymentsTransaction]"

            ' Add filters.
            For Each pParam In aspParams
                ' Check that parameter starts with "@".
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException(String.Concat("Parameter name missing leading '@'. Parameter: ", pParam.ParameterName))
                End If

                ' Only String values are compared with LIKE, so the caller supplies any wildcards.
                ' For example "AB%" matches every value starting with "AB", and % or _ inside a
                ' value act as wildcards. Numbers, dates, Guids and Booleans still use "=".
                If TypeOf pParam.Value Is String Then
                    lstParams.Add(String.Concat("[", pParam.ParameterName.Trim(New Char() {"@"c}), "] LIKE ", pParam.ParameterName))
                Else
                    ' A DBNull.Value filter is not a String, so it lands here as "= @Name". Under
                    ' the default ANSI_NULLS setting that comparison matches no row.
                    lstParams.Add(String.Concat("[", pParam.ParameterName.Trim(New Char() {"@"c}), "] = ", pParam.ParameterName))
                End If
            Next

            ' Add WERE clauses.
            If lstParams.Count > 0 Then
                strCommand &= String.Concat(" WHERE ", Join(lstParams.ToArray, " AND "))
            End If

            ' Create command.
            Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' Add params.
                scCommand.Parameters.AddRange(aspParams)

                ' Create adapter.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Retrieve table data.
                    Using dtData As New clsDtPosPaymentsTransaction()
                        sdaAdapter.Fill(dtData)

                        ' If row found, make strongly type data row available.
                        If dtData.Rows.Count > 0 Then
                            ' As in GetDataRow, only the first matching row is returned, and
                            ' Nothing when none match.
                            drData = CType(dtData.Rows(0), clsDrPosPaymentsTransaction)
                        End If
                    End Using
                End Using
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' This catch block will handle any errors that may have occurred on the server that would
            ' cause this thread to abort. Generally this happens as a result of a timeout.
            Throw
        Catch ex As Exception
            Throw New ApplicationException(String.Concat("clsDbPosPaymentsTransaction.GetDataRow: Error retrieving data from table ""PosPaymentsTransaction"": ", ex.Message), ex)
        End Try

        ' Nothing when no row matched, so callers must check before use.
        Return drData
    End Function

    ' ------------------------------------------------------------------------------
    ' Retrieve single data with filters for all primary keys.
    ' ------------------------------------------------------------------------------
    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal guidTransactionGuid As System.Guid _
    ) As clsDrPosPaymentsTransaction

        Dim drData As clsDrPosPaymentsTransaction = Nothing

        Try
            Dim strCommand As String

            ' Build command line.
            strCommand = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded] FROM [PosPaymentsTransaction] WHERE [TransactionGuid] = @TransactionGuid"

            ' Create command.
            Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
                ' AddWithValue sends the Guid as a uniqueidentifier, matching the
                ' [TransactionGuid] filter in the text above.
                scCommand.CommandTimeout = 30
                ' Add params.
                scCommand.Parameters.AddWithValue("@TransactionGuid", guidTransactionGuid)
                ' Create adapter.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Retrieve table data.
                    Using dtData As New clsDtPosPaymentsTransaction
                        sdaAdapter.Fill(dtData)

                        ' If row found, make strongly type data row available.
                        If dtData.Rows.Count > 0 Then
                            drData = CType(dtData.Rows(0), clsDrPosPaymentsTransaction)
                        End If

                    End Using

                End Using

            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' This catch block will handle any errors that may have occurred on the server that would
            ' cause this thread to abort. Generally this happens as a result of a timeout.
            Throw

        Catch ex As Exception
            Throw New ApplicationException(String.Concat("clsDbPosPaymentsTransaction.GetDataRow: Error retrieving data from table ""PosPaymentsTransaction"": ", ex.Message), ex)

        End Try

        ' Nothing is returned when no row has this TransactionGuid, so callers must check before
        ' use.
        Return drData

    End Function


    ' ------------------------------------------------------------------------------
    ' Retrieve table data with no filters.
    ' ------------------------------------------------------------------------------
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDtPosPaymentsTransaction
        Dim dtData As clsDtPosPaymentsTransaction

        Try
            Dim strCommand As String

            ' Build command line.
            strCommand = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded] FROM [PosPaymentsTransaction]"

            ' Create command.
            Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' Create adapter.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Retrieve table data.
                    dtData = New clsDtPosPaymentsTransaction
                    ' With no matching rows the table is empty, never Nothing.
                    sdaAdapter.Fill(dtData)

                End Using

            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' This catch block will handle any errors that may have occurred on the server that would
            ' cause this thread to abort. Generally this happens as a result of a timeout.
            Throw

        Catch ex As Exception
            Throw New ApplicationException(String.Concat("clsDbPosPaymentsTransaction.GetDataTable: Error retrieving data from table ""PosPaymentsTransaction"": ", ex.Message), ex)

        End Try

        Return dtData

    End Function

    ' ------------------------------------------------------------------------------
    ' Retrieve table data with no filters. Sort using strOrderBy, which is expected
    ' to be column names, comma-delimited. Order by may end with ASC or DESC to 
    ' specify sort direction.
    ' ------------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDtPosPaymentsTransaction
        Dim dtData As clsDtPosPaymentsTransaction

        Try
            ' The sort text is concatenated into the command because column names cannot be sent
            ' as SqlParameters. It must therefore pass ValidateOrderBy before the string is built.
            Dim strCommand As String

            ' Check sort.
            ValidateOrderBy(strOrderBy)

            ' Build command line.
            strCommand = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded] FROM [PosPaymentsTransaction] ORDER BY " & strOrderBy

            ' Create command.
            Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' Create adapter.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Retrieve table data.
                    dtData = New clsDtPosPaymentsTransaction
                    sdaAdapter.Fill(dtData)

                End Using

            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' This catch block will handle any errors that may have occurred on the server that would
            ' cause this thread to abort. Generally this happens as a result of a timeout.
            Throw

        Catch ex As Exception
            Throw New ApplicationException(String.Concat("clsDbPosPaymentsTransaction.GetDataTable: Error retrieving data from table ""PosPaymentsTransaction"": ", ex.Message), ex)

        End Try

        Return dtData

    End Function


    ' ------------------------------------------------------------------------------
    ' Retrieve table data using the filters provided in aspParams.
    ' ------------------------------------------------------------------------------
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDtPosPaymentsTransaction
        Dim dtData As clsDtPosPaymentsTransaction

        Try
            Dim strCommand As String
            Dim lstParams As List(Of String)
            Dim pParam As SqlClient.SqlParameter

            lstParams = New List(Of String)

            ' Build command line.
            strCommand = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded] FROM [PosPaymentsTransaction]"

            ' Add filters.
            For Each pParam In aspParams
                ' Check that parameter starts with "@".
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException(String.Concat("Parameter name missing leading '@'. Parameter: ", pParam.ParameterName))
                End If

                lstParams.Add(String.Concat("[", pParam.ParameterName.Trim(New Char() {"@"c}), "] = ", pParam.ParameterName))
            Next

            ' Add WERE clauses.
            If lstParams.Count > 0 Then
                ' As in GetDataRow, no parameters means no WHERE, and every row of the table is
                ' returned.
                strCommand &= String.Concat(" WHERE ", Join(lstParams.ToArray, " AND "))
            End If

            ' Create command.
            Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' Add params.
                scCommand.Parameters.AddRange(aspParams)

                ' Create adapter.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Retrieve table data.
                    dtData = New clsDtPosPaymentsTransaction
                    sdaAdapter.Fill(dtData)

                End Using

            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' This catch block will handle any errors that may have occurred on the server that would
            ' cause this thread to abort. Generally this happens as a result of a timeout.
            Throw

        Catch ex As Exception
            Throw New ApplicationException(String.Concat("clsDbPosPaymentsTransaction.GetDataTable: Error retrieving data from table ""PosPaymentsTransaction"": ", ex.Message), ex)

        End Try

        Return dtData

    End Function

    ' ------------------------------------------------------------------------------
    ' Retrieve table data using the filters provided in aspParams.
    ' ------------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDtPosPaymentsTransaction
        Dim dtData As clsDtPosPaymentsTransaction

        Try
            Dim strCommand As String
            Dim lstParams As List(Of String)
            Dim pParam As SqlClient.SqlParameter

            lstParams = New List(Of String)

            ' Build command line.
            strCommand = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded] FROM [PosPaymentsTransaction]"

            ' Add filters.
            For Each pParam In aspParams
                ' Check that parameter starts with "@".
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException(String.Concat("Parameter name missing leading '@'. Parameter: ", pParam.ParameterName))
                End If

                lstParams.Add(String.Concat("[", pParam.ParameterName.Trim(New Char() {"@"c}), "] = ", pParam.ParameterName))
            Next

            ' Add WERE clauses.
            If lstParams.Count > 0 Then
                strCommand &= String.Concat(" WHERE ", Join(lstParams.ToArray, " AND "))
            End If

            ' Add sort.
            ValidateOrderBy(strOrderBy)
            ' ORDER BY must follow WHERE in the SQL text, so the sort is appended after the
            ' filters. Validation happens after the filters are built, and a failure is wrapped
            ' like any other error.
            strCommand &= " ORDER BY " & strOrderBy

            ' Create command.
            Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' Add params.
                scCommand.Parameters.AddRange(aspParams)

                ' Create adapter.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Retrieve table data.
                    dtData = New clsDtPosPaymentsTransaction
                    sdaAdapter.Fill(dtData)

                End Using

            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' This catch block will handle any errors that may have occurred on the server that would
            ' cause this thread to abort. Generally this happens as a result of a timeout.
            Throw

        Catch ex As Exception
            Throw New ApplicationException(String.Concat("clsDbPosPaymentsTransaction.GetDataTable: Error retrieving data from table ""PosPaymentsTransaction"": ", ex.Message), ex)

        End Try

        Return dtData

    End Function

    ' ------------------------------------------------------------------------------
    ' Retrieve table data using the filters provided in aspParams. Like syntax is 
    ' used on string fields.
    ' ------------------------------------------------------------------------------
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDtPosPaymentsTransaction
        Dim dtData As clsDtPosPaymentsTransaction

        ' The command text depends on the runtime type of each parameter value, so the same
        ' parameter names can produce different WHERE clauses.
        Try
            Dim strCommand As String
            Dim lstParams As List(Of String)
            Dim pParam As SqlClient.SqlParameter

            lstParams = New List(Of String)

            ' Build command line.
            strCommand = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded] FROM [PosPaymentsTransaction]"

            ' Add filters.
            For Each pParam In aspParams
                ' Check that parameter starts with "@".
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException(String.Concat("Parameter name missing leading '@'. Parameter: ", pParam.ParameterName))
                End If

                ' Same rule as GetDataRowLike: String values use LIKE with caller-supplied
                ' wildcards, and everything else, including DBNull.Value, uses "=".
                If TypeOf pParam.Value Is String Then
                    lstParams.Add(String.Concat("[", pParam.ParameterName.Trim(New Char() {"@"c}), "] LIKE ", pParam.ParameterName))
                Else
                    lstParams.Add(String.Concat("[", pParam.ParameterName.Trim(New Char() {"@"c}), "] = ", pParam.ParameterName))
                End If
            Next

            ' Add WERE clauses.
            If lstParams.Count > 0 Then
                strCommand &= String.Concat(" WHERE ", Join(lstParams.ToArray, " AND "))
            End If

            ' Create command.
            Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' Add params.
                scCommand.Parameters.AddRange(aspParams)

                ' Create adapter.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Retrieve table data.
                    dtData = New clsDtPosPaymentsTransaction
                    sdaAdapter.Fill(dtData)

                End Using

            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' This catch block will handle any errors that may have occurred on the server that would
            ' cause this thread to abort. Generally this happens as a result of a timeout.
            Throw

        Catch ex As Exception
            Throw New ApplicationException(String.Concat("clsDbPosPaymentsTransaction.GetDataTable: Error retrieving data from table ""PosPaymentsTransaction"": ", ex.Message), ex)

        End Try

        Return dtData

    End Function

    ' ------------------------------------------------------------------------------
    ' Retrieve table data using the filters provided in aspParams.
    ' ------------------------------------------------------------------------------
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDtPosPaymentsTransaction
        Dim dtData As clsDtPosPaymentsTransaction

        ' Filters are built as in GetDataTableLike and the sort is appended after them.
        Try
            Dim strCommand As String
            Dim lstParams As List(Of String)
            Dim pParam As SqlClient.SqlParameter

            lstParams = New List(Of String)

            ' Build command line.
            strCommand = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded] FROM [PosPaymentsTransaction]"

            ' Add filters.
            For Each pParam In aspParams
                ' Check that parameter starts with "@".
                If Not pParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException(String.Concat("Parameter name missing leading '@'. Parameter: ", pParam.ParameterName))
                End If

                If TypeOf pParam.Value Is String Then
                    lstParams.Add(String.Concat("[", pParam.ParameterName.Trim(New Char() {"@"c}), "] LIKE ", pParam.ParameterName))
                Else
                    lstParams.Add(String.Concat("[", pParam.ParameterName.Trim(New Char() {"@"c}), "] = ", pParam.ParameterName))
                End If
            Next

            ' Add WERE clauses.
            If lstParams.Count > 0 Then
                strCommand &= String.Concat(" WHERE ", Join(lstParams.ToArray, " AND "))
            End If

            ' Add sort.
            ValidateOrderBy(strOrderBy)
            ' The sort is appended after the WHERE clause and validated first, as in
            ' GetDataTableSort with filters.
            strCommand &= " ORDER BY " & strOrderBy

            ' Create command.
            Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' Add params.
                scCommand.Parameters.AddRange(aspParams)

                ' Create adapter.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Retrieve table data.
                    dtData = New clsDtPosPaymentsTransaction
                    sdaAdapter.Fill(dtData)

                End Using

            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' This catch block will handle any errors that may have occurred on the server that would
            ' cause this thread to abort. Generally this happens as a result of a timeout.
            Throw

        Catch ex As Exception
            Throw New ApplicationException(String.Concat("clsDbPosPaymentsTransaction.GetDataTable: Error retrieving data from table ""PosPaymentsTransaction"": ", ex.Message), ex)

        End Try

        Return dtData

    End Function


    ' ------------------------------------------------------------------------------
    ' Retrieve table data with filter for all primary keys.
    ' ------------------------------------------------------------------------------
    Friend Shared Function GetDataTable( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal guidTransactionGuid As System.Guid _
    ) As clsDtPosPaymentsTransaction

        ' The same key lookup as the GetDataRow overload, but the result is a table: it is empty
        ' when the key is not found, never Nothing.
        Dim dtData As clsDtPosPaymentsTransaction

        Try
            Dim strCommand As String

            ' Build command line.
            strCommand = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded] FROM [PosPaymentsTransaction] WHERE [TransactionGuid] = @TransactionGuid"

            ' Create command.
            Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' Add params.
                scCommand.Parameters.AddWithValue("@TransactionGuid", guidTransactionGuid)
                ' Create adapter.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Retrieve table data.
                    dtData = New clsDtPosPaymentsTransaction
                    sdaAdapter.Fill(dtData)

                End Using

            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' This catch block will handle any errors that may have occurred on the server that would
            ' cause this thread to abort. Generally this happens as a result of a timeout.
            Throw

        Catch ex As Exception
            Throw New ApplicationException(String.Concat("clsDbPosPaymentsTransaction.GetDataTable: Error retrieving data from table ""PosPaymentsTransaction"": ", ex.Message), ex)

        End Try

        Return dtData

    End Function

    ' ------------------------------------------------------------------------------
    ' Retrieve table data with filter for primary key(s). Sort using strOrderBy,
    ' which is expected to be column names, comma-delimited. Order by may end with
    ' ASC or DESC to specify sort direction.
    ' ------------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal guidTransactionGuid As System.Guid _
    ) As clsDtPosPaymentsTransaction

        Dim dtData As clsDtPosPaymentsTransaction

        Try
            ' The sort text is checked before it is concatenated after the key filter. It only
            ' changes the result if several rows share the TransactionGuid.
            Dim strCommand As String

            ' Check sort.
            ValidateOrderBy(strOrderBy)

            ' Build command line.
            strCommand = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded] FROM [PosPaymentsTransaction] WHERE [TransactionGuid] = @TransactionGuid ORDER BY " & strOrderBy

            ' Create command.
            Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' Add params.
                scCommand.Parameters.AddWithValue("@TransactionGuid", guidTransactionGuid)
                ' Create adapter.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Retrieve table data.
                    dtData = New clsDtPosPaymentsTransaction
                    sdaAdapter.Fill(dtData)

                End Using

            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' This catch block will handle any errors that may have occurred on the server that would
            ' cause this thread to abort. Generally this happens as a result of a timeout.
            Throw

        Catch ex As Exception
            Throw New ApplicationException(String.Concat("clsDbPosPaymentsTransaction.GetDataTable: Error retrieving data from table ""PosPaymentsTransaction"": ", ex.Message), ex)

        End Try

        Return dtData

    End Function


    ' ------------------------------------------------------------------------------
    ' Retrieve data set with no filters.
    ' ------------------------------------------------------------------------------
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDsPosPaymentsTransaction
        Dim dsData As clsDsPosPaymentsTransaction

        Try
            ' With no filters every row of the table is loaded into the data set.
            Dim strCommand As String

            ' Build command line.
            strCommand = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded] FROM [PosPaymentsTransaction]"

            ' Create command.
            Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' Create adapter.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Retrieve table data.
                    dsData = New clsDsPosPaymentsTransaction
                    ' The name picks the DataTable in the data set that receives the rows. If the
                    ' typed data set has no table of that name, Fill adds a new untyped table
                    ' instead of filling the typed one.
                    sdaAdapter.Fill(dsData, "PosPaymentsTransaction")

                End Using

            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' This catch block will handle any errors that may have occurred on the server that would
            ' cause this thread to abort. Generally this happens as a result of a timeout.
            Throw

        Catch ex As Exception
            Throw New ApplicationException(String.Concat("clsDbPosPaymentsTransaction.GetDataSet: Error retrieving data from table ""PosPaymentsTransaction"": ", ex.Message), ex)

        End Try

        Return dsData

    End Function

    ' ------------------------------------------------------------------------------
    ' Retrieve data set with no filters. Sort using strOrderBy, which is expected
    ' to be column names, comma-delimited. Order by may end with ASC or DESC to 
    ' specify sort direction.
    ' ------------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDsPosPaymentsTransaction
        Dim dsData As clsDsPosPaymentsTransaction

        Try
            ' The sort text is checked before it is concatenated, as in GetDataTableSort.
            Dim strCommand As String

            ' Check sort.
            ValidateOrderBy(strOrderBy)

            ' Build command line.
            strCommand = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded] FROM [PosPaymentsTransaction] ORDER BY " & strOrderBy

            ' Create command.
            Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' Create adapter.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' Retrieve table data.
                    dsData = New clsDsPosPaymentsTransaction
                    ' The table name must match the one used by GetDataSet so both fill the same
                    ' typed table.
                    sdaAdapter.Fill(dsData, "PosPaymentsTransaction")

                End Using

            End Using

        Catch exThread As System.Threading.ThreadAbortException
            ' This catch block will handle any errors that may have occurred on the server that would
            ' cause this thread to abort. Generally this happens as a result of a timeout.
            Throw

        Catch ex As Exception
            Throw New ApplicationException(String.Concat("clsDbPosPaymentsTransaction.GetDataSet: Error retrieving data from table ""PosPaymentsTransaction"": ", ex.Message), ex)

        End Try

        Return dsData

    End Function

    ' ------------------------------------------------------------------------------
    ' Ensure that an order by clause holds only column names, comma-delimited,
    ' each optionally followed by ASC or DESC.
    ' ------------------------------------------------------------------------------
    Private Shared Sub ValidateOrderBy(ByVal strOrderBy As String)
        ' One sort term is either a bracketed name holding no "]" or a plain name starting with a
        ' letter or underscore. It may be dot-qualified and may be followed by whitespace and ASC
        ' or DESC. For example "[TransactionTimestamp] DESC, TransactionSaleID" passes, while "2
        ' DESC" and "TransactionAmount DESC ASC" fail.
        Dim strColumn As String = "(\[[^\]]+\]|[A-Za-z_][A-Za-z0-9_]*)(\.(\[[^\]]+\]|[A-Za-z_][A-Za-z0-9_]*))*(\s+(ASC|DESC))?"

        ' A missing or empty clause is rejected, because the pattern needs at least one column.
        ' IgnoreCase lets "asc" and "desc" pass in any case. Only the shape of the text is
        ' checked, so a column that does not exist in the table passes here and is reported later
        ' by the server.
        If strOrderBy Is Nothing OrElse Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*" & strColumn & "(\s*,\s*" & strColumn & ")*\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
            ' Every caller runs this inside its Try, so this exception reaches their callers
            ' wrapped in the generic retrieval error, with this one as InnerException.
            Throw New ApplicationException(String.Concat("Invalid order by clause: ", strOrderBy))
        End If
    End Sub


#End Region

End Class
