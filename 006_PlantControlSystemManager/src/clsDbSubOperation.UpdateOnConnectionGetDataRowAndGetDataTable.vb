' Reads and writes rows of the SQL Server table SubOperation as part of the shared class
' clsDbSubOperation. The Update overloads run on a connection the caller has already opened,
' optionally inside the caller's transaction. They either overwrite all twelve non-key columns,
' taking values from a clsDrSubOperation row or from typed arguments, or set only the columns
' named by caller-built SqlParameter objects, always matching on fldSubOperationID. The Get
' methods open their own connection from modGlobals.Connection.PcsConnectionString and fill a
' clsDtSubOperation with the thirteen selected columns. They return either the first row or the
' whole table. Every method re-throws ThreadAbortException unchanged and wraps any other failure
' in an ApplicationException that keeps the original as InnerException.
Option Strict On

Partial Friend NotInheritable Class clsDbSubOperation

#Region "Field Name Constants"
    '-------------------------------------------------------------------------------
    ' Table "SubOperation"
    '-------------------------------------------------------------------------------
#End Region

#Region "Update Methods"
    '-------------------------------------------------------------------------------
    ' Update
    '-------------------------------------------------------------------------------
    '''<summary>
    ''' Update a record in table "SubOperation" in the datasource.
    ''' Match table fields to values in the datarow parameter.
    ''' This function assumes all fields in the table will be updated with the corresponding values in the datarow object.
    ''' In order to save time on update of fields which are not likely to be changed, use the alternative overloaded Update functions which allow partial updates (fewer fields) specifying the data on a field by field basis.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection</param>
    ''' <param name="drRow">DataRow Object</param>
    ''' <remarks>
    ''' Raises exception if update does not succeed.
    ''' Automatically generated.
    ''' </remarks>
    Friend Overloads Shared Sub Update(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
    ByVal drRow As clsDrSubOperation)

        ' Writes every non-key column of the record whose key is the row's own fldSubOperationID.
        ' The command runs on the caller's connection, which is neither opened nor closed here, so
        ' it must already be open when this is called.
        Try
            Dim strUpdate As String
            ' Twelve columns are set and fldSubOperationID appears only in the WHERE clause, so
            ' the key itself is never changed and the record must already exist for anything to be
            ' updated.
            strUpdate = "UPDATE [SubOperation] SET" & _
            " [fldSubOperationDate] = @fldSubOperationDate," & _
            " [fldSubOperationWeight] = @fldSubOperationWeight," & _
            " [fldOperatorCode] = @fldOperatorCode," & _
            " [fldProductTypeID] = @fldProductTypeID," & _
            " [fldSubOperationTransactionID] = @fldSubOperationTransactionID," & _
            " [fldSubOperationKillNumber] = @fldSubOperationKillNumber," & _
            " [fldSubOperationProductEAN] = @fldSubOperationProductEAN," & _
            " [fldSubOperationProcessed] = @fldSubOperationProcessed," & _
            " [fldSubOperationCount] = @fldSubOperationCount," & _
            " [fldSubOperationExported] = @fldSubOperationExported," & _
            " [fldSubOperationProductCode] = @fldSubOperationProductCode," & _
            " [SubOperationMachineName] = @SubOperationMachineName" & _
            " WHERE [fldSubOperationID] = @fldSubOperationID"

            ' No transaction is attached, so this overload can only run on a connection without a
            ' pending local transaction; if one is pending, SqlClient refuses to execute the
            ' command and the error is wrapped below.
            Using scCommand As New SqlClient.SqlCommand(strUpdate, scConnection)
                ' Thirty seconds is the limit used by every method here; a statement that runs
                ' longer raises a timeout, which is wrapped like any other failure.
                scCommand.CommandTimeout = 30
                ' Values are read by column name through the class's field-name constants. A NULL
                ' column arrives as DBNull and is passed through as is, so the database column is
                ' set to NULL.
                scCommand.Parameters.Add("@fldSubOperationID", SqlDbType.BigInt).Value = drRow(FieldNamefldSubOperationID)
                scCommand.Parameters.Add("@fldSubOperationDate", SqlDbType.DateTime).Value = drRow(FieldNamefldSubOperationDate)
                ' Money holds four decimal places, so any finer fraction of the weight is not
                ' kept.
                scCommand.Parameters.Add("@fldSubOperationWeight", SqlDbType.Money).Value = drRow(FieldNamefldSubOperationWeight)
                scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                scCommand.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = drRow(FieldNamefldProductTypeID)
                scCommand.Parameters.Add("@fldSubOperationTransactionID", SqlDbType.BigInt).Value = drRow(FieldNamefldSubOperationTransactionID)
                scCommand.Parameters.Add("@fldSubOperationKillNumber", SqlDbType.BigInt).Value = drRow(FieldNamefldSubOperationKillNumber)
                scCommand.Parameters.Add("@fldSubOperationProductEAN", SqlDbType.BigInt).Value = drRow(FieldNamefldSubOperationProductEAN)
                scCommand.Parameters.Add("@fldSubOperationProcessed", SqlDbType.Bit).Value = drRow(FieldNamefldSubOperationProcessed)
                scCommand.Parameters.Add("@fldSubOperationCount", SqlDbType.Int).Value = drRow(FieldNamefldSubOperationCount)
                scCommand.Parameters.Add("@fldSubOperationExported", SqlDbType.Bit).Value = drRow(FieldNamefldSubOperationExported)
                scCommand.Parameters.Add("@fldSubOperationProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldSubOperationProductCode)
                scCommand.Parameters.Add("@SubOperationMachineName", SqlDbType.NVarChar).Value = drRow(FieldNameSubOperationMachineName)

                ' The affected-row count is discarded. An ID that matches no record therefore
                ' completes without error, and only database or connection failures reach the
                ' Catch blocks.
                scCommand.ExecuteNonQuery()

            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' The abort is re-thrown as is, so callers see the ThreadAbortException itself rather
            ' than an ApplicationException wrapper.
            Throw
        Catch ex As Exception
            ' The message names the method and table, and the original exception, for example a
            ' SqlException, stays available as InnerException.
            Throw New System.ApplicationException("clsDbSubOperation.Update: Error updating record in table ""SubOperation"": " & ex.Message, ex)
        End Try

    End Sub


    '''<summary>
    ''' Partial update of table "SubOperation" in the datasource.
    ''' Specify table field values using Parameter objects.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection</param>
    ''' <param name="lngfldSubOperationID">SqlDbType.BigInt - Primary Key</param>
    ''' <param name="aspParams">The rest of the fields specified as ParamArray of SqlClient.SqlParameter objects (e.g. New SqlClient.SqlParameter("@fldMyField", "A Value")).</param>
    ''' <remarks>
    ''' Raises exception if update does not succeed.
    ''' Automatically generated.
    ''' </remarks>
    Friend Overloads Shared Sub Update(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
    ByVal lngfldSubOperationID As Long, _
    ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)

        Dim strUpdate As String
        ' Collects one "[column] = @column" fragment per caller parameter, in the order the
        ' parameters were passed.
        Dim strSetList As New List(Of String)

        Try
            ' Each caller parameter supplies both the value and, through its name, the target
            ' column. For example, "@fldSubOperationCount" updates [fldSubOperationCount], so
            ' parameter names must match column names exactly.
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                ' A name without a leading '@' stops the method before any SQL is built, so no
                ' column is updated and the caller gets a wrapped ApplicationException.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' TrimStart removes every leading '@' to form the column name. The full parameter
                ' name is kept on the right-hand side so it matches the parameter object added to
                ' the command below.
                strSetList.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' For parameters @fldSubOperationExported and @fldSubOperationCount this gives "UPDATE
            ' [SubOperation] SET [fldSubOperationExported] = @fldSubOperationExported,
            ' [fldSubOperationCount] = @fldSubOperationCount WHERE [fldSubOperationID] =
            ' @fldSubOperationID". With no parameters the SET list is empty, the server rejects
            ' the statement, and the error arrives wrapped.
            strUpdate = "UPDATE [SubOperation] SET " & String.Join(", ", strSetList.ToArray) & " WHERE [fldSubOperationID] = @fldSubOperationID"

            Using scCommand As New SqlClient.SqlCommand(strUpdate, scConnection)
                scCommand.CommandTimeout = 30
                ' The key parameter is added here, so callers pass only the columns to change; it
                ' is typed BigInt to match the Long argument.
                scCommand.Parameters.Add("@fldSubOperationID", SqlDbType.BigInt).Value = lngfldSubOperationID
                ' The caller's own SqlParameter objects join this command's collection, keeping
                ' whatever type, size and value the caller gave them. SqlClient does not let one
                ' parameter belong to two collections at the same time.
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' As in the other methods, an abort passes through unwrapped.
            Throw
        Catch ex As Exception
            ' Every other failure, including the missing '@' check above, is reported with this
            ' message prefix.
            Throw New System.ApplicationException("clsDbSubOperation.Update: Error updating record in table ""SubOperation"": " & ex.Message, ex)
        End Try

    End Sub

    '''<summary>
    ''' Update a record in table "SubOperation" in the datasource using the specified Transaction.
    ''' All fields in the table are updated with the corresponding parameter values.
    ''' In order to save time on update of fields which are not likely to be changed, use the alternative overloaded Update functions which allow partial updates (fewer fields) specifying the data on a field by field basis.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object</param>
    ''' <param name="stTransaction">SqlTransaction object</param>
    ''' <param name="lngfldSubOperationID">SqlDbType.BigInt - Primary Key</param>
    ''' <param name="dtfldSubOperationDate">SqlDbType.DateTime</param>
    ''' <param name="decfldSubOperationWeight">SqlDbType.Money</param>
    ''' <param name="shtfldOperatorCode">SqlDbType.SmallInt</param>
    ''' <param name="intfldProductTypeID">SqlDbType.Int</param>
    ''' <param name="lngfldSubOperationTransactionID">SqlDbType.BigInt</param>
    ''' <param name="lngfldSubOperationKillNumber">SqlDbType.BigInt</param>
    ''' <param name="lngfldSubOperationProductEAN">SqlDbType.BigInt</param>
    ''' <param name="blnfldSubOperationProcessed">SqlDbType.Bit</param>
    ''' <param name="intfldSubOperationCount">SqlDbType.Int</param>
    ''' <param name="blnfldSubOperationExported">SqlDbType.Bit</param>
    ''' <param name="strfldSubOperationProductCode">SqlDbType.VarChar</param>
    ''' <param name="strSubOperationMachineName">SqlDbType.NVarChar</param>
    ''' <remarks>
    ''' Raises exception if update does not succeed.
    ''' Automatically generated.
    ''' </remarks>
    Friend Overloads Shared Sub Update(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
    ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
    ByVal lngfldSubOperationID As Long, _
    ByVal dtfldSubOperationDate As System.DateTime, _
    ByVal decfldSubOperationWeight As Decimal, _
    ByVal shtfldOperatorCode As Short, _
    ByVal intfldProductTypeID As Integer, _
    ByVal lngfldSubOperationTransactionID As System.Nullable(Of Long), _
    ByVal lngfldSubOperationKillNumber As System.Nullable(Of Long), _
    ByVal lngfldSubOperationProductEAN As System.Nullable(Of Long), _
    ByVal blnfldSubOperationProcessed As System.Nullable(Of Boolean), _
    ByVal intfldSubOperationCount As System.Nullable(Of Integer), _
    ByVal blnfldSubOperationExported As System.Nullable(Of Boolean), _
    ByVal strfldSubOperationProductCode As String, _
    ByVal strSubOperationMachineName As String)

        ' Builds the same full statement as the row-based overload, but takes values from typed
        ' arguments and runs inside the caller's transaction, so the change is kept only if the
        ' caller commits.
        Try
            Dim strUpdate As String
            strUpdate = "UPDATE [SubOperation] SET" & _
            " [fldSubOperationDate] = @fldSubOperationDate," & _
            " [fldSubOperationWeight] = @fldSubOperationWeight," & _
            " [fldOperatorCode] = @fldOperatorCode," & _
            " [fldProductTypeID] = @fldProductTypeID," & _
            " [fldSubOperationTransactionID] = @fldSubOperationTransactionID," & _
            " [fldSubOperationKillNumber] = @fldSubOperationKillNumber," & _
            " [fldSubOperationProductEAN] = @fldSubOperationProductEAN," & _
            " [fldSubOperationProcessed] = @fldSubOperationProcessed," & _
            " [fldSubOperationCount] = @fldSubOperationCount," & _
            " [fldSubOperationExported] = @fldSubOperationExported," & _
            " [fldSubOperationProductCode] = @fldSubOperationProductCode," & _
            " [SubOperationMachineName] = @SubOperationMachineName" & _
            " WHERE [fldSubOperationID] = @fldSubOperationID"

            ' Passing stTransaction enlists the command in it. The transaction must belong to
            ' scConnection, otherwise SqlClient rejects the command when it executes.
            Using scCommand As New SqlClient.SqlCommand(strUpdate, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The key and the four non-nullable arguments that follow always carry a value, so
                ' this overload can never write NULL to those columns.
                scCommand.Parameters.Add("@fldSubOperationID", SqlDbType.BigInt).Value = lngfldSubOperationID
                ' A DateTime outside the range of the SQL datetime type is rejected by SqlClient,
                ' and that error is wrapped like any other failure.
                scCommand.Parameters.Add("@fldSubOperationDate", SqlDbType.DateTime).Value = dtfldSubOperationDate
                scCommand.Parameters.Add("@fldSubOperationWeight", SqlDbType.Money).Value = decfldSubOperationWeight
                scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                scCommand.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = intfldProductTypeID
                ' A Nullable argument without a value is sent as DBNull, which stores NULL; with a
                ' value, the boxed Nullable becomes the plain number. For example, passing Nothing
                ' writes NULL while passing 0 writes zero. The same pattern repeats for each of
                ' the six nullable columns.
                If Not lngfldSubOperationTransactionID.HasValue Then
                    scCommand.Parameters.Add("@fldSubOperationTransactionID", SqlDbType.BigInt).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldSubOperationTransactionID", SqlDbType.BigInt).Value = lngfldSubOperationTransactionID
                End If
                If Not lngfldSubOperationKillNumber.HasValue Then
                    scCommand.Parameters.Add("@fldSubOperationKillNumber", SqlDbType.BigInt).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldSubOperationKillNumber", SqlDbType.BigInt).Value = lngfldSubOperationKillNumber
                End If
                If Not lngfldSubOperationProductEAN.HasValue Then
                    scCommand.Parameters.Add("@fldSubOperationProductEAN", SqlDbType.BigInt).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldSubOperationProductEAN", SqlDbType.BigInt).Value = lngfldSubOperationProductEAN
                End If
                If Not blnfldSubOperationProcessed.HasValue Then
                    scCommand.Parameters.Add("@fldSubOperationProcessed", SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldSubOperationProcessed", SqlDbType.Bit).Value = blnfldSubOperationProcessed
                End If
                If Not intfldSubOperationCount.HasValue Then
                    scCommand.Parameters.Add("@fldSubOperationCount", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldSubOperationCount", SqlDbType.Int).Value = intfldSubOperationCount
                End If
                If Not blnfldSubOperationExported.HasValue Then
                    scCommand.Parameters.Add("@fldSubOperationExported", SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldSubOperationExported", SqlDbType.Bit).Value = blnfldSubOperationExported
                End If
                ' Strings are tested only for Nothing: Nothing stores NULL, while an empty string
                ' is stored as an empty string.
                If strfldSubOperationProductCode Is Nothing Then
                    scCommand.Parameters.Add("@fldSubOperationProductCode", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldSubOperationProductCode", SqlDbType.VarChar).Value = strfldSubOperationProductCode
                End If
                ' The machine name is sent as NVarChar and the product code above as VarChar,
                ' matching the types used by the row-based overloads.
                If strSubOperationMachineName Is Nothing Then
                    scCommand.Parameters.Add("@SubOperationMachineName", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@SubOperationMachineName", SqlDbType.NVarChar).Value = strSubOperationMachineName
                End If

                ' As with the other full updates, no row count is checked, so a key that matches
                ' no record leaves the table unchanged and returns normally.
                scCommand.ExecuteNonQuery()

            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Abort passes through unwrapped.
            Throw
        Catch ex As Exception
            ' The transaction is left for the caller to commit or roll back after this exception.
            Throw New System.ApplicationException("clsDbSubOperation.Update: Error updating record in table ""SubOperation"": " & ex.Message, ex)
        End Try

    End Sub


    '''<summary>
    ''' Update a record in table "SubOperation" in the datasource using the specified Transaction.
    ''' Match table fields to values in the datarow parameter.
    ''' This function assumes all fields in the table will be updated with the corresponding values in the datarow object.
    ''' In order to save time on update of fields which are not likely to be changed, use the alternative overloaded Update functions which allow partial updates (fewer fields) specifying the data on a field by field basis.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection</param>
    ''' <param name="stTransaction">SqlTransaction</param>
    ''' <param name="drRow">DataRow Object</param>
    ''' <remarks>
    ''' Raises exception if update does not succeed.
    ''' Automatically generated.
    ''' </remarks>
    Friend Overloads Shared Sub Update(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
    ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
    ByVal drRow As clsDrSubOperation)

        ' Transaction version of the first row-based update: the same twelve columns, values taken
        ' from the row, and the command enlisted in stTransaction.
        Try
            Dim strUpdate As String
            strUpdate = "UPDATE [SubOperation] SET" & _
            " [fldSubOperationDate] = @fldSubOperationDate," & _
            " [fldSubOperationWeight] = @fldSubOperationWeight," & _
            " [fldOperatorCode] = @fldOperatorCode," & _
            " [fldProductTypeID] = @fldProductTypeID," & _
            " [fldSubOperationTransactionID] = @fldSubOperationTransactionID," & _
            " [fldSubOperationKillNumber] = @fldSubOperationKillNumber," & _
            " [fldSubOperationProductEAN] = @fldSubOperationProductEAN," & _
            " [fldSubOperationProcessed] = @fldSubOperationProcessed," & _
            " [fldSubOperationCount] = @fldSubOperationCount," & _
            " [fldSubOperationExported] = @fldSubOperationExported," & _
            " [fldSubOperationProductCode] = @fldSubOperationProductCode," & _
            " [SubOperationMachineName] = @SubOperationMachineName" & _
            " WHERE [fldSubOperationID] = @fldSubOperationID"

            ' The caller owns both the connection and the transaction; nothing here opens, closes,
            ' commits or rolls back either of them.
            Using scCommand As New SqlClient.SqlCommand(strUpdate, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The key comes from the row itself, so the row passed in decides which record is
                ' overwritten.
                scCommand.Parameters.Add("@fldSubOperationID", SqlDbType.BigInt).Value = drRow(FieldNamefldSubOperationID)
                scCommand.Parameters.Add("@fldSubOperationDate", SqlDbType.DateTime).Value = drRow(FieldNamefldSubOperationDate)
                scCommand.Parameters.Add("@fldSubOperationWeight", SqlDbType.Money).Value = drRow(FieldNamefldSubOperationWeight)
                scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                scCommand.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = drRow(FieldNamefldProductTypeID)
                scCommand.Parameters.Add("@fldSubOperationTransactionID", SqlDbType.BigInt).Value = drRow(FieldNamefldSubOperationTransactionID)
                scCommand.Parameters.Add("@fldSubOperationKillNumber", SqlDbType.BigInt).Value = drRow(FieldNamefldSubOperationKillNumber)
                scCommand.Parameters.Add("@fldSubOperationProductEAN", SqlDbType.BigInt).Value = drRow(FieldNamefldSubOperationProductEAN)
                scCommand.Parameters.Add("@fldSubOperationProcessed", SqlDbType.Bit).Value = drRow(FieldNamefldSubOperationProcessed)
                scCommand.Parameters.Add("@fldSubOperationCount", SqlDbType.Int).Value = drRow(FieldNamefldSubOperationCount)
                scCommand.Parameters.Add("@fldSubOperationExported", SqlDbType.Bit).Value = drRow(FieldNamefldSubOperationExported)
                scCommand.Parameters.Add("@fldSubOperationProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldSubOperationProductCode)
                scCommand.Parameters.Add("@SubOperationMachineName", SqlDbType.NVarChar).Value = drRow(FieldNameSubOperationMachineName)

                ' No affected-row check, so a missing key is not reported.
                scCommand.ExecuteNonQuery()

            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Abort passes through unwrapped.
            Throw
        Catch ex As Exception
            ' The wrapped exception leaves the decision to roll back with the caller.
            Throw New System.ApplicationException("clsDbSubOperation.Update: Error updating record in table ""SubOperation"": " & ex.Message, ex)
        End Try

    End Sub


    '''<summary>
    ''' Partial update of table "SubOperation" in the datasource.
    ''' Specify table field values using Parameter objects.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection</param>
    ''' <param name="stTransaction">SqlTransaction</param>
    ''' <param name="lngfldSubOperationID">SqlDbType.BigInt - Primary Key</param>
    ''' <param name="aspParams">The rest of the fields specified as ParamArray of SqlClient.SqlParameter objects (e.g. New SqlClient.SqlParameter("@fldMyField", "A Value")).</param>
    ''' <remarks>
    ''' Raises exception if update does not succeed.
    ''' Automatically generated.
    ''' </remarks>
    Friend Overloads Shared Sub Update(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
    ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
    ByVal lngfldSubOperationID As Long, _
    ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)

        Dim strUpdate As String
        ' Collects the SET fragments in the same way as the non-transaction partial update.
        Dim strSetList As New List(Of String)

        Try
            ' Each parameter name, minus its '@', names the column to update; for example,
            ' "@fldSubOperationProcessed" sets [fldSubOperationProcessed].
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                ' A name without '@' aborts the whole update before any statement reaches the
                ' transaction.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' TrimStart strips only leading '@' characters, and the untouched name stays as
                ' the placeholder.
                strSetList.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' Only the listed columns change and all other columns keep their values. An empty
            ' parameter list produces an empty SET clause, which the server rejects.
            strUpdate = "UPDATE [SubOperation] SET " & String.Join(", ", strSetList.ToArray) & " WHERE [fldSubOperationID] = @fldSubOperationID"

            ' Enlisted in the caller's transaction, so several partial updates can be committed or
            ' rolled back together by the caller.
            Using scCommand As New SqlClient.SqlCommand(strUpdate, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The key parameter is supplied here and must not also be among the caller's
                ' parameters.
                scCommand.Parameters.Add("@fldSubOperationID", SqlDbType.BigInt).Value = lngfldSubOperationID
                ' The caller's parameter objects are attached with the types and values they
                ' already carry.
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Abort passes through unwrapped.
            Throw
        Catch ex As Exception
            ' Same message prefix as the other Update overloads, so the overload that failed is
            ' not distinguished in the text.
            Throw New System.ApplicationException("clsDbSubOperation.Update: Error updating record in table ""SubOperation"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "Get Methods"
    '-------------------------------------------------------------------------------
    ' Get
    '-------------------------------------------------------------------------------
    '''<summary>
    ''' Get data row for the first record encountered in the datasource for table "SubOperation".
    ''' </summary>
    ''' <returns>clsDrSubOperation</returns>
    ''' <remarks>
    ''' Automatically generated.
    ''' </remarks>
    Friend Shared Function GetDataRow() As clsDrSubOperation

        ' Stays Nothing when the table has no rows, and that is what the caller receives in that
        ' case.
        Dim drRow As clsDrSubOperation = Nothing

        Try
            Dim strSelect As String
            ' Without WHERE or ORDER BY, the whole table is read, and which row counts as first
            ' depends on the order the server returns, which SQL does not guarantee.
            strSelect = "SELECT [fldSubOperationID], [fldSubOperationDate], [fldSubOperationWeight], [fldOperatorCode], [fldProductTypeID], [fldSubOperationTransactionID], [fldSubOperationKillNumber], [fldSubOperationProductEAN], [fldSubOperationProcessed], [fldSubOperationCount], [fldSubOperationExported], [fldSubOperationProductCode], [SubOperationMachineName]" & _
            " FROM [SubOperation]"

            ' Unlike the Update overloads, each Get method opens and closes its own connection
            ' from the shared connection string, so none of them can take part in a caller's
            ' transaction.
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)
                    scCommand.CommandTimeout = 30
                    Using adpAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' The cast below relies on clsDtSubOperation producing rows of type
                        ' clsDrSubOperation.
                        Using dtTable As New clsDtSubOperation
                            ' Fill loads every row into memory even though only the first one is
                            ' kept.
                            adpAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                ' Only row 0 is taken, and any further rows are dropped with the
                                ' table.
                                drRow = CType(dtTable.Rows(0), clsDrSubOperation)
                            End If
                        End Using
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Abort passes through unwrapped.
            Throw
        Catch ex As Exception
            ' Read failures are wrapped with the method name and the table.
            Throw New System.ApplicationException("clsDbSubOperation.GetDataRow: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
        End Try

        ' Returns either the first row or Nothing for an empty table.
        Return drRow

    End Function

    '''<summary>
    ''' Get data row from table "SubOperation" in the datasource matching the specified parameters.
    ''' </summary>
    ''' <param name="aspParams">The fields specified as ParamArray of SqlClient.SqlParameter objects (e.g. New SqlClient.SqlParameter("@fldMyField", "A Value")).</param>
    ''' <returns>clsDrSubOperation object</returns>
    ''' <remarks>
    ''' Automatically generated.
    ''' </remarks>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrSubOperation

        ' Remains Nothing when no row matches the conditions.
        Dim drRow As clsDrSubOperation = Nothing

        Try
            Dim strSelect As String
            Dim strWhere As New List(Of String)

            strSelect = "SELECT [fldSubOperationID], [fldSubOperationDate], [fldSubOperationWeight], [fldOperatorCode], [fldProductTypeID], [fldSubOperationTransactionID], [fldSubOperationKillNumber], [fldSubOperationProductEAN], [fldSubOperationProcessed], [fldSubOperationCount], [fldSubOperationExported], [fldSubOperationProductCode], [SubOperationMachineName]" & _
            " FROM [SubOperation]"

            ' Each parameter adds one equality test on the column its name points to. The tests
            ' are joined with AND, so a row must satisfy all of them.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The '@' check is the same as in the partial updates; a failing name stops the
                ' query before it runs.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes '@' from both ends of the name to form the column name.
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' For example, @fldOperatorCode = 7 and @fldSubOperationProcessed = False give "WHERE
            ' [fldOperatorCode] = @fldOperatorCode AND [fldSubOperationProcessed] =
            ' @fldSubOperationProcessed". With no parameters the WHERE clause is left out and the
            ' result equals the parameterless GetDataRow. A DBNull value compared with = matches
            ' no rows under standard NULL handling.
            If strWhere.Count > 0 Then strSelect &= " WHERE " & Join(strWhere.ToArray, " AND ")

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The same parameter objects that named the columns now supply the values, so
                    ' each name and its value stay paired.
                    scCommand.Parameters.AddRange(aspParams)
                    Using adpAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Using dtTable As New clsDtSubOperation
                            adpAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                ' When several rows match, the first one returned is kept; without
                                ' ORDER BY, which row that is can vary.
                                drRow = CType(dtTable.Rows(0), clsDrSubOperation)
                            End If
                        End Using
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSubOperation.GetDataRow: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
        End Try

        ' Nothing means no row satisfied all the conditions.
        Return drRow

    End Function

    '''<summary>
    ''' Get data row from table "SubOperation" in the datasource matching the specified parameters.
    ''' String values are matched with LIKE, other values with equality.
    ''' </summary>
    ''' <param name="aspParams">SqlClient.SqlParameter objects (e.g. New SqlClient.SqlParameter("@fldMyField", "A Value")).</param>
    ''' <returns>clsDrSubOperation object</returns>
    ''' <remarks>
    ''' Automatically generated.
    ''' </remarks>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrSubOperation

        ' Remains Nothing when nothing matches.
        Dim drRow As clsDrSubOperation = Nothing

        Try
            Dim strSelect As String
            Dim strWhere As New List(Of String)

            strSelect = "SELECT [fldSubOperationID], [fldSubOperationDate], [fldSubOperationWeight], [fldOperatorCode], [fldProductTypeID], [fldSubOperationTransactionID], [fldSubOperationKillNumber], [fldSubOperationProductEAN], [fldSubOperationProcessed], [fldSubOperationCount], [fldSubOperationExported], [fldSubOperationProductCode], [SubOperationMachineName]" & _
            " FROM [SubOperation]"

            ' Same name check and AND joining as GetDataRow; only the comparison operator differs.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice depends on the parameter's Value, not its SqlDbType. A String value
                ' produces LIKE, and anything else, including Nothing or DBNull, produces =.
                If TypeOf spParam.Value Is String Then
                    ' The caller supplies the wildcards inside the value. "ABC%" matches product
                    ' codes that start with ABC, "%ABC%" matches codes that contain it, and a
                    ' value without wildcards matches like a plain comparison.
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' A mix of conditions, such as LIKE on the product code and = on the operator code,
            ' must all hold for a row to match.
            If strWhere.Count > 0 Then strSelect &= " WHERE " & Join(strWhere.ToArray, " AND ")

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Values are sent exactly as the caller set them, so wildcard characters reach
                    ' the server unchanged.
                    scCommand.Parameters.AddRange(aspParams)
                    Using adpAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Using dtTable As New clsDtSubOperation
                            adpAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                ' Only the first matching row is returned, even when the pattern
                                ' matches many rows.
                                drRow = CType(dtTable.Rows(0), clsDrSubOperation)
                            End If
                        End Using
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' This message text uses the GetDataRow name, so failures from this method appear
            ' under that name.
            Throw New System.ApplicationException("clsDbSubOperation.GetDataRow: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
        End Try

        Return drRow

    End Function

    '''<summary>
    ''' Get data row from table "SubOperation" in the datasource matching the specified primary key value.
    ''' </summary>
    ''' <param name="lngfldSubOperationID">SqlDbType.BigInt - Primary Key</param>
    ''' <returns>clsDrSubOperation object or Nothing if not record is found.</returns>
    ''' <remarks>
    ''' Automatically generated.
    ''' </remarks>
    Friend Shared Function GetDataRow(ByVal lngfldSubOperationID As Long) As clsDrSubOperation

        ' Remains Nothing when no record has the requested key.
        Dim drRow As clsDrSubOperation = Nothing

        Try
            Dim strSelect As String
            ' Filters on the primary key, so at most the one record with that ID is returned.
            strSelect = "SELECT [fldSubOperationID], [fldSubOperationDate], [fldSubOperationWeight], [fldOperatorCode], [fldProductTypeID], [fldSubOperationTransactionID], [fldSubOperationKillNumber], [fldSubOperationProductEAN], [fldSubOperationProcessed], [fldSubOperationCount], [fldSubOperationExported], [fldSubOperationProductCode], [SubOperationMachineName]" & _
            " FROM [SubOperation] WHERE [fldSubOperationID] = @fldSubOperationID"

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)
                    scCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Long argument, which gives BigInt,
                    ' the same type the Update methods declare explicitly.
                    scCommand.Parameters.AddWithValue("@fldSubOperationID", lngfldSubOperationID)
                    Using adpAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Using dtTable As New clsDtSubOperation
                            adpAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                ' A match yields the single typed row for that key.
                                drRow = CType(dtTable.Rows(0), clsDrSubOperation)
                            End If
                        End Using
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbSubOperation.GetDataRow: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
        End Try

        ' Callers must check for Nothing before using the result, since a missing ID does not
        ' raise an error.
        Return drRow

    End Function

    '''<summary>
    ''' Get data in a clsDtSubOperation object for table "SubOperation" in the datasource.
    ''' </summary>
    ''' <returns>clsDtSubOperation object or Nothing</returns>
    ''' <remarks>
    ''' Automatically generated.
    ''' </remarks>
    Friend Shared Function GetDataTable() As clsDtSubOperation

        ' Declared without a value: it is assigned just before Fill, and any earlier failure is
        ' re-thrown, so the Return is only reached with a table.
        Dim dtTable As clsDtSubOperation

        Try
            Dim strSelect As String
            ' Same column list as the GetDataRow methods, with no filter.
            strSelect = "SELECT [fldSubOperationID], [fldSubOperationDate], [fldSubOperationWeight], [fldOperatorCode], [fldProductTypeID], [fldSubOperationTransactionID], [fldSubOperationKillNumber], [fldSubOperationProductEAN], [fldSubOperationProcessed], [fldSubOperationCount], [fldSubOperationExported], [fldSubOperationProductCode], [SubOperationMachineName]" & _
            " FROM [SubOperation]"

            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSelect, scConnection)
                    scCommand.CommandTimeout = 30
                    Using adpAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' Created outside any Using, unlike in the GetDataRow methods, because the
                        ' table itself is returned and the caller takes charge of its lifetime.
                        dtTable = New clsDtSubOperation
                        ' Loads every row of SubOperation; a table with no rows gives an empty
                        ' clsDtSubOperation, not Nothing.
                        adpAdapter.Fill(dtTable)
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Abort passes through unwrapped.
            Throw
        Catch ex As Exception
            ' Read failures are wrapped under the GetDataTable name.
            Throw New System.ApplicationException("clsDbSubOperation.GetDataTable: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
        End Try

        ' The returned table holds the full contents of SubOperation at the time of the query.
        Return dtTable

    End Function

#End Region

End Class
