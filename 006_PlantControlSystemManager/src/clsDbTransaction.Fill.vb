Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbTransaction

    ''' <summary>Populates an existing <see cref="DataSet"/> with data from the database.</summary>
    ''' <param name="dsDataSet">The existing <see cref="DataSet"/> to which the data will be added.</param>
    ''' <param name="aspParams">The <see cref="SqlParameter"/>s from which to use to filter the data.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
            ByVal ParamArray aspParams As SqlParameter())

        ' Every failure reaches the caller as an ApplicationException whose InnerException holds
        ' the cause. That covers the '@' check, a bad sort and database errors alike. The message
        ' prefix reads "clsDbTransaction.Fill" in every overload. The ThreadAbortException catch
        ' must stay above the general one, because VB runs the first Catch whose type matches.
        Try
            ' declare local variables
            Dim strSQL As String
            Dim lstFilter As New List(Of String)
            ' retrieve the transactions from the database
            strSQL = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], " & _
                            "[fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], " & _
                            "[fldTransactionExpiryOffset], " & _
                            "[fldTransactionExpiryDate], " & _
                            "[fldTransactionPieces], [fldTransactionNetWeight], " & _
                            "[fldTransactionExport], [fldOperatorCode], " & _
                            "[fldTransactionCarton], [fldProductEAN], " & _
                            "[fldTransactionStateID], [fldTransactionSold], " & _
                            "[fldTransactionPC], [fldBatchID], " & _
                            "[fldTrasnactionMark], [fldTrasnactionNote], " & _
                            "[fldTransactionSupplier], " & _
                            "[fldTransactionPrice], [fldTransactionCustomer], " & _
                            "[fldTransactionTareWeight], [fldExternalSerial] " & _
                     "FROM [Transaction]"
            ' Each parameter name doubles as the column name. "@fldProductCode" becomes
            ' "[fldProductCode] = @fldProductCode", so the name must match a column of
            ' [Transaction] exactly or Fill fails. A DBNull value yields "= NULL", which matches
            ' no rows under SQL Server's default ANSI_NULLS setting.
            For Each spParam As SqlParameter In aspParams
                ' make sure the parameter name has a leading @
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This runs before any connection is opened, so a bad name fails without a
                    ' database round trip. It also guarantees that the text after "=" is a
                    ' parameter reference and not a literal.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' add the filter to the filter list
                lstFilter.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters there is no WHERE clause, and every row of the table is loaded.
            If lstFilter.Count > 0 Then
                ' Filters are combined with AND. Two parameters give " WHERE [fldProductCode] =
                ' @fldProductCode AND [fldGradeCode] = @fldGradeCode".
                strSQL += " WHERE " & Join(lstFilter.ToArray, " AND ")
            End If
            ' create the connection for this transaction
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' open the connection
                scConnection.Open()
                ' The caller's SqlParameter objects are moved into this command's collection. A
                ' SqlParameter can belong to only one collection at a time, so passing the same
                ' instances to a second call throws ArgumentException; build new parameters for
                ' each call.
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' set the timeout to prevent timeout errors over the internet
                    scCommand.CommandTimeout = 30
                    ' add the parameters to the command
                    scCommand.Parameters.AddRange(aspParams)
                    ' Fill creates the "Transaction" table from the result columns if the dataset
                    ' has none. If the table already exists, rows are added to it, so filling
                    ' twice without clearing appends the same rows again unless that table has a
                    ' primary key.
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        ' fill the data adapter
                        sdaDataAdapter.Fill(dsDataSet, "Transaction")
                    End Using
                End Using
                ' close the connection
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' this exception gets thrown due to the nature of aspx pages
            ' we don't actually want to handle this exception, re throw it to allow normal processing
            Throw

        Catch ex As Exception
            ' throw an error
            Throw New ApplicationException("clsDbTransaction.Fill: Error retrieving data from table ""Transaction"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>Populates an existing <see cref="DataSet"/> with data from the 
    ''' database in the specified sort order.</summary>
    ''' <param name="dsDataSet">The existing <see cref="DataSet"/> to which the data will be added.</param>
    ''' <param name="strOrderBy">The name of the column by which to sort.</param>
    ''' <param name="aspParams">The <see cref="SqlParameter"/>s from which to use to filter the data.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
    ByVal strOrderBy As String, _
            ByVal ParamArray aspParams As SqlParameter())

        ' Same as the filtered Fill plus a sort. The sort is validated while the SQL text is
        ' built, before the connection opens, so an invalid sort never reaches the database.
        Try
            ' declare local variables
            Dim strSQL As String
            Dim lstFilter As New List(Of String)
            ' retrieve the transactions from the database
            strSQL = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], " & _
                            "[fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], " & _
                            "[fldTransactionExpiryOffset], " & _
                            "[fldTransactionExpiryDate], " & _
                            "[fldTransactionPieces], [fldTransactionNetWeight], " & _
                            "[fldTransactionExport], [fldOperatorCode], " & _
                            "[fldTransactionCarton], [fldProductEAN], " & _
                            "[fldTransactionStateID], [fldTransactionSold], " & _
                            "[fldTransactionPC], [fldBatchID], " & _
                            "[fldTrasnactionMark], [fldTrasnactionNote], " & _
                            "[fldTransactionSupplier], " & _
                            "[fldTransactionPrice], [fldTransactionCustomer], " & _
                            "[fldTransactionTareWeight], [fldExternalSerial] " & _
                     "FROM [Transaction]"
            ' Parameter names map to columns exactly as in Fill: '@' is trimmed and the remainder
            ' is bracketed.
            For Each spParam As SqlParameter In aspParams
                ' make sure the parameter name has a leading @
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' add the filter to the filter list
                lstFilter.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
            Next
            ' ORDER BY must follow WHERE in SQL, so the filter clause is appended first.
            If lstFilter.Count > 0 Then
                strSQL += " WHERE " & Join(lstFilter.ToArray, " AND ")
            End If
            ' sort the list
            strSQL += " ORDER BY " & CheckedOrderBy(strOrderBy)
            ' create the connection for this transaction
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' open the connection
                scConnection.Open()
                ' As in Fill, the parameter objects join this command and cannot be reused in
                ' another call.
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' set the timeout to prevent timeout errors over the internet
                    scCommand.CommandTimeout = 30
                    ' add the parameters to the command
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        ' fill the data adapter
                        sdaDataAdapter.Fill(dsDataSet, "Transaction")
                    End Using
                End Using
                ' close the connection
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' this exception gets thrown due to the nature of aspx pages
            ' we don't actually want to handle this exception, re throw it to allow normal processing
            Throw

        Catch ex As Exception
            ' throw an error
            Throw New ApplicationException("clsDbTransaction.Fill: Error retrieving data from table ""Transaction"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>Populates an existing <see cref="DataSet"/> with data from the 
    ''' database.  Filters are applied using "LIKE" instead of "=".</summary>
    ''' <param name="dsDataSet">The existing <see cref="DataSet"/> to which the data will be added.</param>
    ''' <param name="aspParams">The <see cref="SqlParameter"/>s from which to use to filter the data.</param>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
            ByVal ParamArray aspParams As SqlParameter())

        ' Identical to Fill except that String values are compared with LIKE.
        Try
            ' declare local variables
            Dim strSQL As String
            Dim lstFilter As New List(Of String)
            ' retrieve the transactions from the database
            strSQL = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], " & _
                            "[fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], " & _
                            "[fldTransactionExpiryOffset], " & _
                            "[fldTransactionExpiryDate], " & _
                            "[fldTransactionPieces], [fldTransactionNetWeight], " & _
                            "[fldTransactionExport], [fldOperatorCode], " & _
                            "[fldTransactionCarton], [fldProductEAN], " & _
                            "[fldTransactionStateID], [fldTransactionSold], " & _
                            "[fldTransactionPC], [fldBatchID], " & _
                            "[fldTrasnactionMark], [fldTrasnactionNote], " & _
                            "[fldTransactionSupplier], " & _
                            "[fldTransactionPrice], [fldTransactionCustomer], " & _
                            "[fldTransactionTareWeight], [fldExternalSerial] " & _
                     "FROM [Transaction]"
            For Each spParam As SqlParameter In aspParams
                ' make sure the parameter name has a leading @
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice depends on the runtime type of Value, not on DbType. Only a String
                ' value gets LIKE, and callers put the % or _ wildcards into the value themselves;
                ' a value without wildcards selects only exact matches. Dates, numbers and DBNull
                ' fall through to "=".
                If TypeOf spParam.Value Is String Then
                    ' add the filter to the filter list
                    lstFilter.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & spParam.ParameterName)
                Else
                    ' add the filter to the filter list
                    lstFilter.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Mixed filters are ANDed, e.g. " WHERE [fldProductCode] LIKE @fldProductCode AND
            ' [fldBatchID] = @fldBatchID".
            If lstFilter.Count > 0 Then
                strSQL += " WHERE " & Join(lstFilter.ToArray, " AND ")
            End If
            ' create the connection for this transaction
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' open the connection
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' set the timeout to prevent timeout errors over the internet
                    scCommand.CommandTimeout = 30
                    ' add the parameters to the command
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        ' fill the data adapter
                        sdaDataAdapter.Fill(dsDataSet, "Transaction")
                    End Using
                End Using
                ' close the connection
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' this exception gets thrown due to the nature of aspx pages
            ' we don't actually want to handle this exception, re throw it to allow normal processing
            Throw

        Catch ex As Exception
            ' throw an error
            Throw New ApplicationException("clsDbTransaction.Fill: Error retrieving data from table ""Transaction"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>Populates an existing <see cref="DataSet"/> with data from the 
    ''' database in the specified sort order.  Filters are applied using "LIKE" instead of "=".</summary>
    ''' <param name="dsDataSet">The existing <see cref="DataSet"/> to which the data will be added.</param>
    ''' <param name="strOrderBy">The name of the column by which to sort.</param>
    ''' <param name="aspParams">The <see cref="SqlParameter"/>s from which to use to filter the data.</param>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
    ByVal strOrderBy As String, _
            ByVal ParamArray aspParams As SqlParameter())

        ' Combines FillLike's comparison rule with FillSort's validated ORDER BY.
        Try
            ' declare local variables
            Dim strSQL As String
            Dim lstFilter As New List(Of String)
            ' retrieve the transactions from the database
            strSQL = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], " & _
                            "[fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], " & _
                            "[fldTransactionExpiryOffset], " & _
                            "[fldTransactionExpiryDate], " & _
                            "[fldTransactionPieces], [fldTransactionNetWeight], " & _
                            "[fldTransactionExport], [fldOperatorCode], " & _
                            "[fldTransactionCarton], [fldProductEAN], " & _
                            "[fldTransactionStateID], [fldTransactionSold], " & _
                            "[fldTransactionPC], [fldBatchID], " & _
                            "[fldTrasnactionMark], [fldTrasnactionNote], " & _
                            "[fldTransactionSupplier], " & _
                            "[fldTransactionPrice], [fldTransactionCustomer], " & _
                            "[fldTransactionTareWeight], [fldExternalSerial] " & _
                     "FROM [Transaction]"
            For Each spParam As SqlParameter In aspParams
                ' make sure the parameter name has a leading @
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Same rule as FillLike: String values use LIKE and all other values use "=".
                If TypeOf spParam.Value Is String Then
                    ' add the filter to the filter list
                    lstFilter.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & spParam.ParameterName)
                Else
                    ' add the filter to the filter list
                    lstFilter.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
                End If
            Next
            ' The WHERE clause has to be in place before ORDER BY is appended.
            If lstFilter.Count > 0 Then
                strSQL += " WHERE " & Join(lstFilter.ToArray, " AND ")
            End If
            ' sort the list
            strSQL += " ORDER BY " & CheckedOrderBy(strOrderBy)
            ' create the connection for this transaction
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' open the connection
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' set the timeout to prevent timeout errors over the internet
                    scCommand.CommandTimeout = 30
                    ' add the parameters to the command
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        ' fill the data adapter
                        sdaDataAdapter.Fill(dsDataSet, "Transaction")
                    End Using
                End Using
                ' close the connection
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' this exception gets thrown due to the nature of aspx pages
            ' we don't actually want to handle this exception, re throw it to allow normal processing
            Throw

        Catch ex As Exception
            ' throw an error
            Throw New ApplicationException("clsDbTransaction.Fill: Error retrieving data from table ""Transaction"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>Populates an existing <see cref="DataSet"/> with data from the database.</summary>
    ''' <param name="dsDataSet">The existing <see cref="DataSet"/> to which the data will be added.</param>
    ''' <param name="lngfldTransactionID">This field is the primary key for the table.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngfldTransactionID As Long)

        ' Single-row lookup variant. It builds no filter list, so only @fldTransactionID is ever
        ' sent.
        Try
            ' declare local variables
            Dim strSQL As String
            ' retrieve the transactions from the database
            strSQL = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], " & _
                            "[fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], " & _
                            "[fldTransactionExpiryOffset], " & _
                            "[fldTransactionExpiryDate], " & _
                            "[fldTransactionPieces], [fldTransactionNetWeight], " & _
                            "[fldTransactionExport], [fldOperatorCode], " & _
                            "[fldTransactionCarton], [fldProductEAN], " & _
                            "[fldTransactionStateID], [fldTransactionSold], " & _
                            "[fldTransactionPC], [fldBatchID], " & _
                            "[fldTrasnactionMark], [fldTrasnactionNote], " & _
                            "[fldTransactionSupplier], " & _
                            "[fldTransactionPrice], [fldTransactionCustomer], " & _
                            "[fldTransactionTareWeight], [fldExternalSerial] " & _
                     "FROM [Transaction] " & _
                     "WHERE [fldTransactionID] = @fldTransactionID"
            ' create the connection for this transaction
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' open the connection
                scConnection.Open()
                ' AddWithValue infers the SQL type from the Long value, giving BigInt. The name
                ' must match the @fldTransactionID placeholder in the text above.
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' set the timeout to prevent timeout errors over the internet
                    scCommand.CommandTimeout = 30
                    ' add the parameters to the command
                    scCommand.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        ' fill the data adapter
                        sdaDataAdapter.Fill(dsDataSet, "Transaction")
                    End Using
                End Using
                ' close the connection
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' this exception gets thrown due to the nature of aspx pages
            ' we don't actually want to handle this exception, re throw it to allow normal processing
            Throw

        Catch ex As Exception
            ' throw an error
            Throw New ApplicationException("clsDbTransaction.Fill: Error retrieving data from table ""Transaction"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>Populates an existing <see cref="DataSet"/> with data from the database.</summary>
    ''' <param name="dsDataSet">The existing <see cref="DataSet"/> to which the data will be added.</param>
    ''' <param name="strOrderBy">The name of the column by which to sort.</param>
    ''' <param name="lngfldTransactionID">This field is the primary key for the table.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
    ByVal strOrderBy As String, ByVal lngfldTransactionID As Long)

        ' The sort is validated while the string is assembled, so an invalid sort throws before
        ' the connection is opened.
        Try
            ' declare local variables
            Dim strSQL As String
            ' retrieve the transactions from the database
            strSQL = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], " & _
                            "[fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], " & _
                            "[fldTransactionExpiryOffset], " & _
                            "[fldTransactionExpiryDate], " & _
                            "[fldTransactionPieces], [fldTransactionNetWeight], " & _
                            "[fldTransactionExport], [fldOperatorCode], " & _
                            "[fldTransactionCarton], [fldProductEAN], " & _
                            "[fldTransactionStateID], [fldTransactionSold], " & _
                            "[fldTransactionPC], [fldBatchID], " & _
                            "[fldTrasnactionMark], [fldTrasnactionNote], " & _
                            "[fldTransactionSupplier], " & _
                            "[fldTransactionPrice], [fldTransactionCustomer], " & _
                            "[fldTransactionTareWeight], [fldExternalSerial] " & _
                     "FROM [Transaction] " & _
                     "WHERE [fldTransactionID] = @fldTransactionID " & _
                     "ORDER BY " & CheckedOrderBy(strOrderBy)
            ' create the connection for this transaction
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' open the connection
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' set the timeout to prevent timeout errors over the internet
                    scCommand.CommandTimeout = 30
                    ' add the parameters to the command
                    scCommand.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        ' fill the data adapter
                        sdaDataAdapter.Fill(dsDataSet, "Transaction")
                    End Using
                End Using
                ' close the connection
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' this exception gets thrown due to the nature of aspx pages
            ' we don't actually want to handle this exception, re throw it to allow normal processing
            Throw

        Catch ex As Exception
            ' throw an error
            Throw New ApplicationException("clsDbTransaction.Fill: Error retrieving data from table ""Transaction"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>Populates an existing <see cref="DataSet"/> with data from the database.</summary>
    ''' <param name="dsDataSet">The existing <see cref="DataSet"/> to which the data will be added.</param>
    ''' <param name="scConnection">The <see cref="SqlConnection"/> to use for the database interaction.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

        ' The caller owns this connection, and it is neither opened nor disposed here.
        ' SqlDataAdapter.Fill opens a closed connection and closes it again afterwards, but leaves
        ' an already open one open. The command gets no Transaction, so Fill throws
        ' InvalidOperationException if a local transaction is pending on this connection. No
        ' filter is applied, so every row is loaded.
        Try
            ' declare local variables
            Dim strSQL As String
            ' retrieve the transactions from the database
            strSQL = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], " & _
                            "[fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], " & _
                            "[fldTransactionExpiryOffset], " & _
                            "[fldTransactionExpiryDate], " & _
                            "[fldTransactionPieces], [fldTransactionNetWeight], " & _
                            "[fldTransactionExport], [fldOperatorCode], " & _
                            "[fldTransactionCarton], [fldProductEAN], " & _
                            "[fldTransactionStateID], [fldTransactionSold], " & _
                            "[fldTransactionPC], [fldBatchID], " & _
                            "[fldTrasnactionMark], [fldTrasnactionNote], " & _
                            "[fldTransactionSupplier], " & _
                            "[fldTransactionPrice], [fldTransactionCustomer], " & _
                            "[fldTransactionTareWeight], [fldExternalSerial] " & _
                     "FROM [Transaction]"
            ' Disposing the command does not close or dispose the caller's connection.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' set the timeout to prevent timeout errors over the internet
                scCommand.CommandTimeout = 30
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    ' fill the data adapter
                    sdaDataAdapter.Fill(dsDataSet, "Transaction")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' this exception gets thrown due to the nature of aspx pages
            ' we don't actually want to handle this exception, re throw it to allow normal processing
            Throw

        Catch ex As Exception
            ' throw an error
            Throw New ApplicationException("clsDbTransaction.Fill: Error retrieving data from table ""Transaction"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>Populates an existing <see cref="DataSet"/> with data from the database.</summary>
    ''' <param name="dsDataSet">The existing <see cref="DataSet"/> to which the data will be added.</param>
    ''' <param name="strOrderBy">The name of the column by which to sort.</param>
    ''' <param name="scConnection">The <see cref="SqlConnection"/> to use for the database interaction.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
    ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

        ' Caller-owned connection as in the connection Fill, with the sort validated before the
        ' command is created.
        Try
            ' declare local variables
            Dim strSQL As String
            ' retrieve the transactions from the database
            strSQL = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], " & _
                            "[fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], " & _
                            "[fldTransactionExpiryOffset], " & _
                            "[fldTransactionExpiryDate], " & _
                            "[fldTransactionPieces], [fldTransactionNetWeight], " & _
                            "[fldTransactionExport], [fldOperatorCode], " & _
                            "[fldTransactionCarton], [fldProductEAN], " & _
                            "[fldTransactionStateID], [fldTransactionSold], " & _
                            "[fldTransactionPC], [fldBatchID], " & _
                            "[fldTrasnactionMark], [fldTrasnactionNote], " & _
                            "[fldTransactionSupplier], " & _
                            "[fldTransactionPrice], [fldTransactionCustomer], " & _
                            "[fldTransactionTareWeight], [fldExternalSerial] " & _
                     "FROM [Transaction] " & _
                     "ORDER BY " & CheckedOrderBy(strOrderBy)
            ' The connection's open or closed state is left as the caller set it.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' set the timeout to prevent timeout errors over the internet
                scCommand.CommandTimeout = 30
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    ' fill the data adapter
                    sdaDataAdapter.Fill(dsDataSet, "Transaction")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' this exception gets thrown due to the nature of aspx pages
            ' we don't actually want to handle this exception, re throw it to allow normal processing
            Throw

        Catch ex As Exception
            ' throw an error
            Throw New ApplicationException("clsDbTransaction.Fill: Error retrieving data from table ""Transaction"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>Populates an existing <see cref="DataSet"/> with data from the database.</summary>
    ''' <param name="dsDataSet">The existing <see cref="DataSet"/> to which the data will be added.</param>
    ''' <param name="scConnection">The <see cref="SqlConnection"/> to use for the database interaction.</param>
    ''' <param name="aspParams">The <see cref="SqlParameter"/>s from which to use to filter the data.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams As SqlParameter())

        ' Connection-owned variant of the filtered Fill. The same rules apply: parameter names
        ' must equal column names with '@' added, and each parameter can be passed to only one
        ' call.
        Try
            ' declare local variables
            Dim strSQL As String
            Dim lstFilter As New List(Of String)
            ' retrieve the transactions from the database
            strSQL = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], " & _
                            "[fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], " & _
                            "[fldTransactionExpiryOffset], " & _
                            "[fldTransactionExpiryDate], " & _
                            "[fldTransactionPieces], [fldTransactionNetWeight], " & _
                            "[fldTransactionExport], [fldOperatorCode], " & _
                            "[fldTransactionCarton], [fldProductEAN], " & _
                            "[fldTransactionStateID], [fldTransactionSold], " & _
                            "[fldTransactionPC], [fldBatchID], " & _
                            "[fldTrasnactionMark], [fldTrasnactionNote], " & _
                            "[fldTransactionSupplier], " & _
                            "[fldTransactionPrice], [fldTransactionCustomer], " & _
                            "[fldTransactionTareWeight], [fldExternalSerial] " & _
                     "FROM [Transaction]"
            ' An invalid name throws before the caller's connection is touched.
            For Each spParam As SqlParameter In aspParams
                ' make sure the parameter name has a leading @
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' add the filter to the filter list
                lstFilter.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
            Next
            ' Without parameters no WHERE is added and the whole table is loaded.
            If lstFilter.Count > 0 Then
                strSQL += " WHERE " & Join(lstFilter.ToArray, " AND ")
            End If
            ' The parameters are attached to this command and stay tied to it after disposal, so
            ' they cannot be reused.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' set the timeout to prevent timeout errors over the internet
                scCommand.CommandTimeout = 30
                ' add the parameters to the command
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    ' fill the data adapter
                    sdaDataAdapter.Fill(dsDataSet, "Transaction")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' this exception gets thrown due to the nature of aspx pages
            ' we don't actually want to handle this exception, re throw it to allow normal processing
            Throw

        Catch ex As Exception
            ' throw an error
            Throw New ApplicationException("clsDbTransaction.Fill: Error retrieving data from table ""Transaction"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>Populates an existing <see cref="DataSet"/> with data from the database.</summary>
    ''' <param name="dsDataSet">The existing <see cref="DataSet"/> to which the data will be added.</param>
    ''' <param name="strOrderBy">The name of the column by which to sort.</param>
    ''' <param name="scConnection">The <see cref="SqlConnection"/> to use for the database interaction.</param>
    ''' <param name="aspParams">The <see cref="SqlParameter"/>s from which to use to filter the data.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
    ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams As SqlParameter())

        ' Filtered, sorted variant on the caller's connection. Validation of both the names and
        ' the sort happens before any query is sent.
        Try
            ' declare local variables
            Dim strSQL As String
            Dim lstFilter As New List(Of String)
            ' retrieve the transactions from the database
            strSQL = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], " & _
                            "[fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], " & _
                            "[fldTransactionExpiryOffset], " & _
                            "[fldTransactionExpiryDate], " & _
                            "[fldTransactionPieces], [fldTransactionNetWeight], " & _
                            "[fldTransactionExport], [fldOperatorCode], " & _
                            "[fldTransactionCarton], [fldProductEAN], " & _
                            "[fldTransactionStateID], [fldTransactionSold], " & _
                            "[fldTransactionPC], [fldBatchID], " & _
                            "[fldTrasnactionMark], [fldTrasnactionNote], " & _
                            "[fldTransactionSupplier], " & _
                            "[fldTransactionPrice], [fldTransactionCustomer], " & _
                            "[fldTransactionTareWeight], [fldExternalSerial] " & _
                     "FROM [Transaction]"
            For Each spParam As SqlParameter In aspParams
                ' make sure the parameter name has a leading @
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' add the filter to the filter list
                lstFilter.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
            Next
            ' WHERE is appended before ORDER BY, which SQL requires.
            If lstFilter.Count > 0 Then
                strSQL += " WHERE " & Join(lstFilter.ToArray, " AND ")
            End If
            ' sort the list
            strSQL += " ORDER BY " & CheckedOrderBy(strOrderBy)
            ' The caller's connection state is preserved, as in the other connection overloads.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' set the timeout to prevent timeout errors over the internet
                scCommand.CommandTimeout = 30
                ' add the parameters to the command
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    ' fill the data adapter
                    sdaDataAdapter.Fill(dsDataSet, "Transaction")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' this exception gets thrown due to the nature of aspx pages
            ' we don't actually want to handle this exception, re throw it to allow normal processing
            Throw

        Catch ex As Exception
            ' throw an error
            Throw New ApplicationException("clsDbTransaction.Fill: Error retrieving data from table ""Transaction"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>Populates an existing <see cref="DataSet"/> with data from the 
    ''' database.  Filters are applied using "LIKE" instead of "=".</summary>
    ''' <param name="dsDataSet">The existing <see cref="DataSet"/> to which the data will be added.</param>
    ''' <param name="scConnection">The <see cref="SqlConnection"/> to use for the database interaction.</param>
    ''' <param name="aspParams">The <see cref="SqlParameter"/>s from which to use to filter the data.</param>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams As SqlParameter())

        ' FillLike on the caller's connection. String values need their own wildcards.
        Try
            ' declare local variables
            Dim strSQL As String
            Dim lstFilter As New List(Of String)
            ' retrieve the transactions from the database
            strSQL = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], " & _
                            "[fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], " & _
                            "[fldTransactionExpiryOffset], " & _
                            "[fldTransactionExpiryDate], " & _
                            "[fldTransactionPieces], [fldTransactionNetWeight], " & _
                            "[fldTransactionExport], [fldOperatorCode], " & _
                            "[fldTransactionCarton], [fldProductEAN], " & _
                            "[fldTransactionStateID], [fldTransactionSold], " & _
                            "[fldTransactionPC], [fldBatchID], " & _
                            "[fldTrasnactionMark], [fldTrasnactionNote], " & _
                            "[fldTransactionSupplier], " & _
                            "[fldTransactionPrice], [fldTransactionCustomer], " & _
                            "[fldTransactionTareWeight], [fldExternalSerial] " & _
                     "FROM [Transaction]"
            For Each spParam As SqlParameter In aspParams
                ' make sure the parameter name has a leading @
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The comparison is chosen from the value's runtime type, so a String value always
                ' gets LIKE, even without wildcards.
                If TypeOf spParam.Value Is String Then
                    ' add the filter to the filter list
                    lstFilter.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & spParam.ParameterName)
                Else
                    ' add the filter to the filter list
                    lstFilter.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstFilter.Count > 0 Then
                strSQL += " WHERE " & Join(lstFilter.ToArray, " AND ")
            End If
            ' A pending local transaction on the caller's connection makes this command fail,
            ' because no Transaction is assigned.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' set the timeout to prevent timeout errors over the internet
                scCommand.CommandTimeout = 30
                ' add the parameters to the command
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    ' fill the data adapter
                    sdaDataAdapter.Fill(dsDataSet, "Transaction")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' this exception gets thrown due to the nature of aspx pages
            ' we don't actually want to handle this exception, re throw it to allow normal processing
            Throw

        Catch ex As Exception
            ' throw an error
            Throw New ApplicationException("clsDbTransaction.Fill: Error retrieving data from table ""Transaction"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>Populates an existing <see cref="DataSet"/> with data from the 
    ''' database in the specified sort order.  Filters are applied using "LIKE" instead of "=".</summary>
    ''' <param name="dsDataSet">The existing <see cref="DataSet"/> to which the data will be added.</param>
    ''' <param name="strOrderBy">The name of the column by which to sort.</param>
    ''' <param name="scConnection">The <see cref="SqlConnection"/> to use for the database interaction.</param>
    ''' <param name="aspParams">The <see cref="SqlParameter"/>s from which to use to filter the data.</param>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
    ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams As SqlParameter())

        ' FillLike plus a validated sort, on the caller's connection.
        Try
            ' declare local variables
            Dim strSQL As String
            Dim lstFilter As New List(Of String)
            ' retrieve the transactions from the database
            strSQL = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], " & _
                            "[fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], " & _
                            "[fldTransactionExpiryOffset], " & _
                            "[fldTransactionExpiryDate], " & _
                            "[fldTransactionPieces], [fldTransactionNetWeight], " & _
                            "[fldTransactionExport], [fldOperatorCode], " & _
                            "[fldTransactionCarton], [fldProductEAN], " & _
                            "[fldTransactionStateID], [fldTransactionSold], " & _
                            "[fldTransactionPC], [fldBatchID], " & _
                            "[fldTrasnactionMark], [fldTrasnactionNote], " & _
                            "[fldTransactionSupplier], " & _
                            "[fldTransactionPrice], [fldTransactionCustomer], " & _
                            "[fldTransactionTareWeight], [fldExternalSerial] " & _
                     "FROM [Transaction]"
            For Each spParam As SqlParameter In aspParams
                ' make sure the parameter name has a leading @
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Same rule again: String values use LIKE and everything else uses "=".
                If TypeOf spParam.Value Is String Then
                    ' add the filter to the filter list
                    lstFilter.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & spParam.ParameterName)
                Else
                    ' add the filter to the filter list
                    lstFilter.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
                End If
            Next
            ' The WHERE clause comes first, and ORDER BY is appended after it.
            If lstFilter.Count > 0 Then
                strSQL += " WHERE " & Join(lstFilter.ToArray, " AND ")
            End If
            ' sort the list
            strSQL += " ORDER BY " & CheckedOrderBy(strOrderBy)
            ' The parameter objects become owned by this command's collection and cannot be passed
            ' to another call.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' set the timeout to prevent timeout errors over the internet
                scCommand.CommandTimeout = 30
                ' add the parameters to the command
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    ' fill the data adapter
                    sdaDataAdapter.Fill(dsDataSet, "Transaction")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' this exception gets thrown due to the nature of aspx pages
            ' we don't actually want to handle this exception, re throw it to allow normal processing
            Throw

        Catch ex As Exception
            ' throw an error
            Throw New ApplicationException("clsDbTransaction.Fill: Error retrieving data from table ""Transaction"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>Populates an existing <see cref="DataSet"/> with data from the database.</summary>
    ''' <param name="dsDataSet">The existing <see cref="DataSet"/> to which the data will be added.</param>
    ''' <param name="scConnection">The <see cref="SqlConnection"/> to use for the database interaction.</param>
    ''' <param name="lngfldTransactionID">This field is the primary key for the table.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlConnection, _
            ByVal lngfldTransactionID As Long)

        ' Single-row lookup on the caller's connection. The connection is neither opened nor
        ' disposed here.
        Try
            ' declare local variables
            Dim strSQL As String
            ' retrieve the transactions from the database
            strSQL = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], " & _
                            "[fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], " & _
                            "[fldTransactionExpiryOffset], " & _
                            "[fldTransactionExpiryDate], " & _
                            "[fldTransactionPieces], [fldTransactionNetWeight], " & _
                            "[fldTransactionExport], [fldOperatorCode], " & _
                            "[fldTransactionCarton], [fldProductEAN], " & _
                            "[fldTransactionStateID], [fldTransactionSold], " & _
                            "[fldTransactionPC], [fldBatchID], " & _
                            "[fldTrasnactionMark], [fldTrasnactionNote], " & _
                            "[fldTransactionSupplier], " & _
                            "[fldTransactionPrice], [fldTransactionCustomer], " & _
                            "[fldTransactionTareWeight], [fldExternalSerial] " & _
                     "FROM [Transaction] " & _
                     "WHERE [fldTransactionID] = @fldTransactionID"
            ' The parameter is created here, so no caller-supplied parameter ends up tied to this
            ' command. The Long value makes it BigInt.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' set the timeout to prevent timeout errors over the internet
                scCommand.CommandTimeout = 30
                ' add the parameters to the command
                scCommand.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    ' fill the data adapter
                    sdaDataAdapter.Fill(dsDataSet, "Transaction")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' this exception gets thrown due to the nature of aspx pages
            ' we don't actually want to handle this exception, re throw it to allow normal processing
            Throw

        Catch ex As Exception
            ' throw an error
            Throw New ApplicationException("clsDbTransaction.Fill: Error retrieving data from table ""Transaction"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>Returns the sort expression after making sure it only consists of
    ''' column names, each optionally followed by ASC or DESC.</summary>
    ''' <param name="strOrderBy">The sort expression.</param>
    Private Shared Function CheckedOrderBy(ByVal strOrderBy As String) As String
        ' Null, empty and whitespace-only input is rejected, because appending it would leave a
        ' bare ORDER BY and the statement would not parse.
        If String.IsNullOrWhiteSpace(strOrderBy) Then
            Throw New ArgumentException("Sort order is empty.", "strOrderBy")
        End If
        ' This is a plain comma split, so a bracketed name that itself contains a comma is cut in
        ' two and both halves fail the match below. An empty item from a doubled or trailing
        ' comma, as in "fldPrice,", also fails.
        For Each strItem As String In strOrderBy.Split(","c)
            ' Each item must be one column name, optionally dot-qualified and optionally followed
            ' by ASC or DESC in any letter case. A name part is either bracketed text without ']'
            ' or a letter or underscore followed by letters, digits or underscores. For example
            ' "fldProductCode, t.[fldTransactionDateTime] desc" passes, while "1", "fldPrice + 1"
            ' and "fldPrice DESC, " are rejected.
            If Not Regex.IsMatch(strItem.Trim(), _
                    "^(\[[^\]]+\]|[A-Za-z_][A-Za-z0-9_]*)(\.(\[[^\]]+\]|[A-Za-z_][A-Za-z0-9_]*))*(\s+(ASC|DESC))?$", _
                    RegexOptions.IgnoreCase) Then
                ' The message quotes the whole expression, not only the failing item. Every caller
                ' invokes this inside its Try, so the caller receives it as the InnerException of
                ' an ApplicationException.
                Throw New ArgumentException("Invalid sort order: " & strOrderBy, "strOrderBy")
            End If
        Next
        ' The original string is returned, not the trimmed items. Spaces around commas pass
        ' through unchanged, which SQL Server ignores.
        Return strOrderBy
    End Function

End Class
