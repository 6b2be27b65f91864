' Reads and updates rows of the SQL Server table [Transaction] through shared helpers that return
' typed rows (clsDrTransaction) or tables (clsDtTransaction). The two Update overloads run on a
' connection and transaction the caller already holds, so their writes commit or roll back with
' the caller's other work. Every read opens its own connection from
' modGlobals.Connection.PcsConnectionString and closes it before returning. Filtered reads and the
' partial update build their SQL from the names of the SqlParameter objects passed in, so each
' name must be "@" plus a real column name. Any failure other than a thread abort is rethrown as
' an ApplicationException naming the method and the table.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend Class clsDbTransaction

#Region "Public Methods"

    ''' <summary>
    ''' Writes every column of drRow back to the row with the same fldTransactionID. It uses the
    ''' caller's connection, which must already be open, and the transaction, which must belong to
    ''' that connection. The number of affected rows is not checked, so an ID that matches nothing
    ''' changes nothing and raises no error.
    ''' </summary>
    Friend Shared Sub Update( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal drRow As clsDrTransaction)

        Try

            'Create the update command
            Dim strUpdate As String = _
              "UPDATE [Transaction] " & _
              "SET [fldProductCode] = @fldProductCode, [fldGradeCode] = @fldGradeCode, [fldTransactionFresh] = @fldTransactionFresh, [fldPackageCode] = @fldPackageCode, [fldTransactionDateTime] = @fldTransactionDateTime, [fldTransactionExpiryOffset] = @fldTransactionExpiryOffset, [fldTransactionExpiryDate] = @fldTransactionExpiryDate, [fldTransactionPieces] = @fldTransactionPieces, [fldTransactionNetWeight] = @fldTransactionNetWeight, [fldTransactionExport] = @fldTransactionExport, [fldOperatorCode] = @fldOperatorCode, [fldTransactionCarton] = @fldTransactionCarton, [fldProductEAN] = @fldProductEAN, [fldTransactionStateID] = @fldTransactionStateID, [fldTransactionSold] = @fldTransactionSold, [fldTransactionPC] = @fldTransactionPC, [fldBatchID] = @fldBatchID, [fldTrasnactionMark] = @fldTrasnactionMark, [fldTrasnactionNote] = @fldTrasnactionNote, [fldTransactionSupplier] = @fldTransactionSupplier, [fldTransactionPrice] = @fldTransactionPrice, [fldTransactionCustomer] = @fldTransactionCustomer, [fldTransactionTareWeight] = @fldTransactionTareWeight, [fldExternalSerial] = @fldExternalSerial " & _
              "WHERE [fldTransactionID] = @fldTransactionID"

            ' Passing stTransaction ties the command to the caller's transaction; SqlClient
            ' rejects a command that runs on a connection with an open transaction but is not
            ' enlisted in it.
            Using cmdUpdate As New SqlCommand(strUpdate, scConnection, stTransaction)

                ' The timeout is in seconds. A timeout surfaces as a SqlException, which the catch
                ' below wraps like any other error.
                cmdUpdate.CommandTimeout = 30

                ' SqlClient binds parameters by name, so the order they are added in does not have
                ' to match their order in the SET list. A DBNull value in the row is sent as SQL
                ' NULL.
                cmdUpdate.Parameters.Add("@fldTransactionID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldTransactionID)
                cmdUpdate.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductCode)
                cmdUpdate.Parameters.Add("@fldGradeCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldGradeCode)
                cmdUpdate.Parameters.Add("@fldTransactionFresh", SqlDbType.Bit).Value = drRow.Item(FieldNamefldTransactionFresh)
                cmdUpdate.Parameters.Add("@fldPackageCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldPackageCode)
                cmdUpdate.Parameters.Add("@fldTransactionDateTime", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldTransactionDateTime)
                cmdUpdate.Parameters.Add("@fldTransactionExpiryOffset", SqlDbType.Int).Value = drRow.Item(FieldNamefldTransactionExpiryOffset)
                cmdUpdate.Parameters.Add("@fldTransactionExpiryDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldTransactionExpiryDate)
                cmdUpdate.Parameters.Add("@fldTransactionPieces", SqlDbType.Int).Value = drRow.Item(FieldNamefldTransactionPieces)
                ' Weights and prices are sent as Money, which keeps four decimal places.
                cmdUpdate.Parameters.Add("@fldTransactionNetWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldTransactionNetWeight)
                cmdUpdate.Parameters.Add("@fldTransactionExport", SqlDbType.Bit).Value = drRow.Item(FieldNamefldTransactionExport)
                cmdUpdate.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow.Item(FieldNamefldOperatorCode)
                cmdUpdate.Parameters.Add("@fldTransactionCarton", SqlDbType.Bit).Value = drRow.Item(FieldNamefldTransactionCarton)
                cmdUpdate.Parameters.Add("@fldProductEAN", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldProductEAN)
                cmdUpdate.Parameters.Add("@fldTransactionStateID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldTransactionStateID)
                cmdUpdate.Parameters.Add("@fldTransactionSold", SqlDbType.Bit).Value = drRow.Item(FieldNamefldTransactionSold)
                cmdUpdate.Parameters.Add("@fldTransactionPC", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldTransactionPC)
                cmdUpdate.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldBatchID)
                cmdUpdate.Parameters.Add("@fldTrasnactionMark", SqlDbType.Bit).Value = drRow.Item(FieldNamefldTrasnactionMark)
                cmdUpdate.Parameters.Add("@fldTrasnactionNote", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldTrasnactionNote)
                cmdUpdate.Parameters.Add("@fldTransactionSupplier", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldTransactionSupplier)
                cmdUpdate.Parameters.Add("@fldTransactionPrice", SqlDbType.Money).Value = drRow.Item(FieldNamefldTransactionPrice)
                cmdUpdate.Parameters.Add("@fldTransactionCustomer", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldTransactionCustomer)
                cmdUpdate.Parameters.Add("@fldTransactionTareWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldTransactionTareWeight)
                ' The external serial is the only NVarChar parameter; the other text columns are
                ' sent as VarChar.
                cmdUpdate.Parameters.Add("@fldExternalSerial", SqlDbType.NVarChar).Value = drRow.Item(FieldNamefldExternalSerial)

                ' Rows that fail a database constraint or type conversion raise an error here,
                ' which the catch wraps with the update message.
                cmdUpdate.ExecuteNonQuery()

            End Using

        Catch tae As Threading.ThreadAbortException
            ' A thread abort is passed on unchanged instead of being wrapped in the
            ' ApplicationException below.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, so a SqlException's number and
            ' details stay reachable by the caller.
            Throw New ApplicationException( _
              "clsDbTransaction.Update: " & _
              "Error updating record in table ""Transaction"": " & _
              ex.Message, ex)
        End Try

    End Sub


    Friend Shared Sub Update( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal lngfldTransactionID As Long, _
            ByVal ParamArray aspParams() As SqlParameter)

        Dim strUpdate As String

        'Create the update list
        Dim lstFields As New List(Of String)

        Try

            ' Each parameter name doubles as the column name, so a name must match a column of
            ' [Transaction] exactly or the server reports an invalid column.
            For Each spParam As SqlParameter In aspParams

                ' This exception is raised inside the Try, so the caller sees it wrapped, for
                ' example "clsDbTransaction.Update: Error updating record in table "Transaction":
                ' Parameter name missing leading '@'. Parameter: fldBatchID".
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                      "Parameter: " & spParam.ParameterName)
                End If

                ' TrimStart removes the leading "@" characters only, so "@fldBatchID" becomes
                ' "[fldBatchID] = @fldBatchID".
                lstFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & _
                  "] = " & spParam.ParameterName)

            Next

            ' Each SET item is joined with ", "; the ID is always matched through its own
            ' @fldTransactionID parameter, added below.
            strUpdate = _
              "UPDATE [Transaction] " & _
              "SET " & String.Join(", ", lstFields.ToArray()) & " " & _
              "WHERE [fldTransactionID] = @fldTransactionID"

            Using cmdUpdate As New SqlCommand(strUpdate, scConnection, stTransaction)

                cmdUpdate.CommandTimeout = 30

                ' The ID is added explicitly as BigInt, so callers must not also pass
                ' @fldTransactionID in aspParams.
                cmdUpdate.Parameters.Add("@fldTransactionID", SqlDbType.BigInt).Value = lngfldTransactionID
                ' AddRange puts the caller's own SqlParameter objects into this command's
                ' collection. A SqlParameter can belong to only one collection, so callers need
                ' fresh parameter objects for each call.
                cmdUpdate.Parameters.AddRange(aspParams)

                ' As with the full-row update, the affected row count is ignored.
                cmdUpdate.ExecuteNonQuery()

            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
              "clsDbTransaction.Update: " & _
              "Error updating record in table ""Transaction"": " & _
              ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the first row of an unfiltered, unordered SELECT over the whole table, or Nothing if
    ''' the table is empty. Which row comes first is up to the database because there is no ORDER
    ''' BY.
    ''' </summary>
    Friend Shared Function GetDataRow( _
            ) As clsDrTransaction

        Dim drData As clsDrTransaction = Nothing

        Try

            'Create the select command
            Dim strSelect As String = _
              "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction]"

            'Open the database
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' The connection is opened only for this read and is closed and disposed before
                ' the method returns, so the returned row is disconnected data.
                scConnection.Open()

                'Create the command object
                Using cmdSelect As New SqlCommand(strSelect, scConnection)

                    cmdSelect.CommandTimeout = 30

                    'Create the data adapter
                    Using daData As New SqlDataAdapter(cmdSelect)

                        'Create the data table
                        Using dtData As New clsDtTransaction

                            'Fill the data table
                            daData.Fill(dtData)

                            ' Only the first row is kept. The DirectCast works because
                            ' clsDtTransaction creates rows of type clsDrTransaction; a table
                            ' producing other row types would make the cast fail.
                            If dtData.Rows.Count > 0 Then
                                drData = DirectCast(dtData.Rows(0), clsDrTransaction)
                            End If

                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
              "clsDbTransaction.GetDataRow: " & _
              "Error retrieving data from table ""Transaction"": " & _
              ex.Message, ex)
        End Try

        ' drData is still Nothing when no row was found, so callers must check for Nothing before
        ' using it.
        Return drData

    End Function

    ''' <summary>
    ''' Returns the first row whose columns equal all the given parameter values, ANDed together, or
    ''' Nothing if none match. With no parameters no WHERE clause is added, so it acts like the
    ''' parameterless overload.
    ''' </summary>
    Friend Shared Function GetDataRow( _
            ByVal ParamArray aspParams() As SqlParameter _
            ) As clsDrTransaction

        Dim drData As clsDrTransaction = Nothing

        Try

            'Create the select command
            Dim strSelect As String = _
              "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction]"

            'Add the parameters to the where clause
            Dim lstWhere As New List(Of String)

            ' Parameter names become column names in the WHERE clause, so each must be "@" plus an
            ' existing column of [Transaction].
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                      "Parameter: " & spParam.ParameterName)
                End If

                ' Trim strips "@" from both ends of the name. For example, @fldBatchID = 7 and
                ' @fldTransactionSold = False give "WHERE [fldBatchID] = @fldBatchID AND
                ' [fldTransactionSold] = @fldTransactionSold".
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & _
                  "] = " & spParam.ParameterName)

            Next

            'Add the where clause to the select
            If lstWhere.Count > 0 Then strSelect &= _
              " WHERE " & Join(lstWhere.ToArray, " AND ")

            'Open the database
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' The parameters are attached after the WHERE text is built; the names in the text
                ' and in the collection must match for the server to bind them.
                scConnection.Open()

                'Create the command object
                Using cmdSelect As New SqlCommand(strSelect, scConnection)

                    cmdSelect.CommandTimeout = 30

                    'Add the parameters to the select command
                    cmdSelect.Parameters.AddRange(aspParams)

                    'Create the data adapter
                    Using daData As New SqlDataAdapter(cmdSelect)

                        'Create the data table
                        Using dtData As New clsDtTransaction

                            'Fill the data table
                            daData.Fill(dtData)

                            ' When several rows match, only the first one returned by the server
                            ' is kept, in no defined order.
                            If dtData.Rows.Count > 0 Then
                                drData = DirectCast(dtData.Rows(0), clsDrTransaction)
                            End If

                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
              "clsDbTransaction.GetDataRow: " & _
              "Error retrieving data from table ""Transaction"": " & _
              ex.Message, ex)
        End Try

        ' Returns Nothing when no row matches the filter.
        Return drData

    End Function

    ''' <summary>
    ''' Works like the filtered GetDataRow, except that string values are compared with LIKE.
    ''' Callers therefore supply their own wildcards, and a plain string with no wildcard behaves
    ''' like an equality test.
    ''' </summary>
    Friend Shared Function GetDataRowLike( _
            ByVal ParamArray aspParams() As SqlParameter _
            ) As clsDrTransaction

        Dim drData As clsDrTransaction = Nothing

        Try

            'Create the select command
            Dim strSelect As String = _
              "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction]"

            'Add the parameters to the where clause
            Dim lstWhere As New List(Of String)

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                      "Parameter: " & spParam.ParameterName)
                End If

                ' The choice depends on the runtime type of Value, not on the declared SqlDbType.
                ' For example, @fldProductCode = "A%" and @fldBatchID = 7 give "WHERE
                ' [fldProductCode] LIKE @fldProductCode AND [fldBatchID] = @fldBatchID".
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & _
                      "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values, including DBNull and numbers, use plain equality.
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & _
                      "] = " & spParam.ParameterName)
                End If

            Next

            'Add the where clause to the select
            If lstWhere.Count > 0 Then strSelect &= _
              " WHERE " & Join(lstWhere.ToArray, " AND ")

            'Open the database
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                'Create the command object
                Using cmdSelect As New SqlCommand(strSelect, scConnection)

                    cmdSelect.CommandTimeout = 30

                    'Add the parameters to the select command
                    cmdSelect.Parameters.AddRange(aspParams)

                    'Create the data adapter
                    Using daData As New SqlDataAdapter(cmdSelect)

                        'Create the data table
                        Using dtData As New clsDtTransaction

                            'Fill the data table
                            daData.Fill(dtData)

                            If dtData.Rows.Count > 0 Then
                                drData = DirectCast(dtData.Rows(0), clsDrTransaction)
                            End If

                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The error prefix reads GetDataRow, so failures from this method are reported under
            ' that name.
            Throw New ApplicationException( _
              "clsDbTransaction.GetDataRow: " & _
              "Error retrieving data from table ""Transaction"": " & _
              ex.Message, ex)
        End Try

        Return drData

    End Function

    ''' <summary>
    ''' Fetches the row whose primary key is lngfldTransactionID, or Nothing if there is no such ID.
    ''' This is the read that pairs with the two Update overloads.
    ''' </summary>
    Friend Shared Function GetDataRow( _
            ByVal lngfldTransactionID As Long _
            ) As clsDrTransaction

        Dim drData As clsDrTransaction = Nothing

        Try

            'Create the select command
            Dim strSelect As String = _
              "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction] WHERE [fldTransactionID] = @fldTransactionID"

            'Open the database
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                'Create the command object
                Using cmdSelect As New SqlCommand(strSelect, scConnection)

                    cmdSelect.CommandTimeout = 30

                    ' AddWithValue infers the type from the Long argument, which maps to BigInt
                    ' and matches the explicit type used by Update.
                    cmdSelect.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)

                    'Create the data adapter
                    Using daData As New SqlDataAdapter(cmdSelect)

                        'Create the data table
                        Using dtData As New clsDtTransaction

                            'Fill the data table
                            daData.Fill(dtData)

                            ' At most one row is expected because the filter is on
                            ' fldTransactionID; the first row is taken either way.
                            If dtData.Rows.Count > 0 Then
                                drData = DirectCast(dtData.Rows(0), clsDrTransaction)
                            End If

                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
              "clsDbTransaction.GetDataRow: " & _
              "Error retrieving data from table ""Transaction"": " & _
              ex.Message, ex)
        End Try

        Return drData

    End Function

    ''' <summary>
    ''' Loads the whole table, unordered, into a new clsDtTransaction. If no exception is raised,
    ''' the result is never Nothing; an empty table comes back with zero rows.
    ''' </summary>
    Friend Shared Function GetDataTable( _
            ) As clsDtTransaction

        Dim dtData As clsDtTransaction

        Try

            'Create the select command
            Dim strSelect As String = _
              "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction]"

            'Open the database
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                'Create the command object
                Using cmdSelect As New SqlCommand(strSelect, scConnection)

                    cmdSelect.CommandTimeout = 30

                    'Create the data adapter
                    Using daData As New SqlDataAdapter(cmdSelect)

                        'Create the data table
                        dtData = New clsDtTransaction

                        'Fill the data table
                        daData.Fill(dtData)

                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
              "clsDbTransaction.GetDataTable: " & _
              "Error retrieving data from table ""Transaction"": " & _
              ex.Message, ex)
        End Try

        ' Every path that skips the assignment of dtData throws, so dtData is always assigned when
        ' this line is reached.
        Return dtData

    End Function

    ''' <summary>
    ''' Loads the whole table ordered by strOrderBy. Because the sort text is pasted into the SQL,
    ''' it is checked against SortListPattern first. A Nothing value is matched as an empty string.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String _
            ) As clsDtTransaction

        Dim dtData As clsDtTransaction

        Try

            'Accept only column names, brackets, commas and sort keywords
            If Not Regex.IsMatch(If(strOrderBy, String.Empty), SortListPattern) Then
                ' The rejected text is included in the message. Like the other errors, it is then
                ' wrapped by the catch below with the GetDataTable prefix.
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            'Create the select command
            Dim strSelect As String = _
              "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction]" & _
              " ORDER BY " & strOrderBy

            'Open the database
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' The ORDER BY text was appended only after the pattern check passed, so no
                ' command is built from a rejected sort expression.
                scConnection.Open()

                'Create the command object
                Using cmdSelect As New SqlCommand(strSelect, scConnection)

                    cmdSelect.CommandTimeout = 30

                    'Create the data adapter
                    Using daData As New SqlDataAdapter(cmdSelect)

                        'Create the data table
                        dtData = New clsDtTransaction

                        'Fill the data table
                        daData.Fill(dtData)

                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
              "clsDbTransaction.GetDataTable: " & _
              "Error retrieving data from table ""Transaction"": " & _
              ex.Message, ex)
        End Try

        Return dtData

    End Function

    ''' <summary>
    ''' Loads all rows whose columns equal every given parameter value, combined with AND. With no
    ''' parameters it returns the whole table; with no matches it returns an empty table, not
    ''' Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable( _
            ByVal ParamArray aspParams() As SqlParameter _
            ) As clsDtTransaction

        Dim dtData As clsDtTransaction

        Try

            'Create the select command
            Dim strSelect As String = _
              "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction]"

            'Add the parameters to the where clause
            Dim lstWhere As New List(Of String)

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                      "Parameter: " & spParam.ParameterName)
                End If

                ' The same name rule applies as in GetDataRow: "@fldOperatorCode" filters column
                ' [fldOperatorCode] with equality, never LIKE.
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & _
                  "] = " & spParam.ParameterName)

            Next

            'Add the where clause to the select
            If lstWhere.Count > 0 Then strSelect &= _
              " WHERE " & Join(lstWhere.ToArray, " AND ")

            'Open the database
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                'Create the command object
                Using cmdSelect As New SqlCommand(strSelect, scConnection)

                    cmdSelect.CommandTimeout = 30

                    'Add the parameters to the select command
                    cmdSelect.Parameters.AddRange(aspParams)

                    'Create the data adapter
                    Using daData As New SqlDataAdapter(cmdSelect)

                        'Create the data table
                        dtData = New clsDtTransaction

                        'Fill the data table
                        daData.Fill(dtData)

                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
              "clsDbTransaction.GetDataTable: " & _
              "Error retrieving data from table ""Transaction"": " & _
              ex.Message, ex)
        End Try

        Return dtData

    End Function

    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlParameter _
            ) As clsDtTransaction

        Dim dtData As clsDtTransaction

        Try

            'Create the select command
            Dim strSelect As String = _
              "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction]"

            'Add the parameters to the where clause
            Dim lstWhere As New List(Of String)

            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " & _
                      "Parameter: " & spParam.ParameterName)
                End If

                ' The WHERE clause is finished before ORDER BY is appended because SQL requires
                ' ORDER BY to come after WHERE.
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & _
                  "] = " & spParam.ParameterName)

            Next

            'Add the where clause to the select
            If lstWhere.Count > 0 Then strSelect &= _
              " WHERE " & Join(lstWhere.ToArray, " AND ")

            'Accept only column names, brackets, commas and sort keywords
            If Not Regex.IsMatch(If(strOrderBy, String.Empty), SortListPattern) Then
                ' Parameter names are checked before the sort text, so a bad parameter name is
                ' reported even when the sort expression is also invalid.
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            ' Only text that passed SortListPattern reaches the SQL; the filter values themselves
            ' travel as parameters.
            strSelect &= _
              " ORDER BY " & strOrderBy

            'Open the database
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                'Create the command object
                Using cmdSelect As New SqlCommand(strSelect, scConnection)

                    cmdSelect.CommandTimeout = 30

                    'Add the parameters to the select command
                    cmdSelect.Parameters.AddRange(aspParams)

                    'Create the data adapter
                    Using daData As New SqlDataAdapter(cmdSelect)

                        'Create the data table
                        dtData = New clsDtTransaction

                        'Fill the data table
                        daData.Fill(dtData)

                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
              "clsDbTransaction.GetDataTable: " & _
              "Error retrieving data from table ""Transaction"": " & _
              ex.Message, ex)
        End Try

        ' As with the other table readers, the table is new on each call and holds no link to the
        ' closed connection.
        Return dtData

    End Function


#End Region

End Class
