' Writes one new row to the SubOperation table through five routines that differ in where the
' values come from and in who supplies fldSubOperationID. Two routines take each column as a
' separate argument and send a key the caller chose: one runs on a bare connection and one runs
' inside the caller's transaction. A third, the transactional Function, leaves the key out so the
' server generates it, and it returns that key. InsertAutoKeys and InsertManualKeys read the same
' columns from a clsDrSubOperation row, and InsertAutoKeys writes the generated key back into that
' row. Every routine builds a parameterised INSERT and runs it on the caller's connection, which
' must already be open. Any failure other than a thread abort comes back as an
' ApplicationException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSubOperation

#Region "Field Name Constants"

#End Region


#Region "Insert"

    ''' <summary>
    ''' Inserts a new row in the "SubOperation" table.
    ''' </summary>
    ''' <param name="scConnection">A valid SQLClient connection.</param>
    ''' <param name="lngfldSubOperationID">Field "fldSubOperationID" (not null).</param>
    ''' <param name="dtfldSubOperationDate">Field "fldSubOperationDate" (not null).</param>
    ''' <param name="decfldSubOperationWeight">Field "fldSubOperationWeight" (not null).</param>
    ''' <param name="shtfldOperatorCode">Field "fldOperatorCode" (not null).</param>
    ''' <param name="intfldProductTypeID">Field "fldProductTypeID" (not null).</param>
    ''' <param name="lngfldSubOperationTransactionID">Nullable field "fldSubOperationTransactionID".</param>
    ''' <param name="lngfldSubOperationKillNumber">Nullable field "fldSubOperationKillNumber".</param>
    ''' <param name="lngfldSubOperationProductEAN">Nullable field "fldSubOperationProductEAN".</param>
    ''' <param name="blnfldSubOperationProcessed">Nullable field "fldSubOperationProcessed".</param>
    ''' <param name="intfldSubOperationCount">Nullable field "fldSubOperationCount".</param>
    ''' <param name="blnfldSubOperationExported">Nullable field "fldSubOperationExported".</param>
    ''' <param name="strfldSubOperationProductCode">Field "fldSubOperationProductCode" (Max.Length = 14).</param>
    ''' <param name="strSubOperationMachineName">Field "SubOperationMachineName" (Max.Length = 128).</param>
    ''' <exception cref="ApplicationException">SQL Server error.</exception>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal lngfldSubOperationID As Int64, _
        ByVal dtfldSubOperationDate As Date, _
        ByVal decfldSubOperationWeight As Decimal, _
        ByVal shtfldOperatorCode As Int16, _
        ByVal intfldProductTypeID As Int32, _
        ByVal lngfldSubOperationTransactionID As Nullable(Of Int64), _
        ByVal lngfldSubOperationKillNumber As Nullable(Of Int64), _
        ByVal lngfldSubOperationProductEAN As Nullable(Of Int64), _
        ByVal blnfldSubOperationProcessed As Nullable(Of Boolean), _
        ByVal intfldSubOperationCount As Nullable(Of Int32), _
        ByVal blnfldSubOperationExported As Nullable(Of Boolean), _
        ByVal strfldSubOperationProductCode As String, _
        ByVal strSubOperationMachineName As String)

        ' Manual-key insert on a bare connection. The caller supplies fldSubOperationID, so the
        ' statement names all thirteen columns and nothing is read back afterwards.
        Dim Sql As String

        ' The Try covers building, executing and disposing the command, so a failure at any of
        ' these steps reaches the same wrapping Catch.
        Try

            ' The column list and the VALUES list are matched by position, not by name. Adding or
            ' reordering a column means editing both lists and adding the matching parameter
            ' below. Values travel only as parameters, so text in the string arguments never
            ' becomes part of the SQL itself.
            Sql = "INSERT INTO [SubOperation] ([fldSubOperationID], " _
                & "[fldSubOperationDate], [fldSubOperationWeight], [fldOperatorCode], " _
                & "[fldProductTypeID], [fldSubOperationTransactionID], [fldSubOperationKillNumber], " _
                & "[fldSubOperationProductEAN], [fldSubOperationProcessed], [fldSubOperationCount], " _
                & "[fldSubOperationExported], [fldSubOperationProductCode], [SubOperationMachineName]) " _
                & "VALUES (@fldSubOperationID, @fldSubOperationDate, @fldSubOperationWeight, " _
                & "@fldOperatorCode, @fldProductTypeID, @fldSubOperationTransactionID, " _
                & "@fldSubOperationKillNumber, @fldSubOperationProductEAN, @fldSubOperationProcessed, " _
                & "@fldSubOperationCount, @fldSubOperationExported, @fldSubOperationProductCode, " _
                & "@SubOperationMachineName)"

            ' The command runs on the caller's connection and never opens or closes it, and Using
            ' disposes only the command. If the connection has a pending local transaction,
            ' SqlClient rejects a command that is not enlisted in it, so callers inside a
            ' transaction must use the overloads that take stTransaction.
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(Sql, scConnection)

                ' This is the number of seconds the statement may run before SqlClient cancels it.
                ' A timeout surfaces as a SqlException and is wrapped by the general Catch.
                cmdToExecute.CommandTimeout = 30


                ' Each parameter's SQL type is fixed explicitly rather than inferred from the
                ' value, so Int64 goes as BigInt, Int16 as SmallInt and Int32 as Int, matching the
                ' columns' ranges exactly.
                cmdToExecute.Parameters.Add("@fldSubOperationID", SqlDbType.BigInt).Value = lngfldSubOperationID
                ' A Date below the range of SQL datetime, such as an uninitialised Date, fails
                ' when the command executes and reaches the caller as an ApplicationException.
                cmdToExecute.Parameters.Add("@fldSubOperationDate", SqlDbType.DateTime).Value = dtfldSubOperationDate
                ' The Decimal weight is sent as Money, and the SQL money type holds four decimal
                ' places.
                cmdToExecute.Parameters.Add("@fldSubOperationWeight", SqlDbType.Money).Value = decfldSubOperationWeight
                cmdToExecute.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                cmdToExecute.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = intfldProductTypeID
                ' Each nullable argument is mapped by hand. Without a value, DBNull.Value is sent
                ' and the column becomes NULL; with a value, the underlying number is sent.
                ' Assigning Nothing directly would leave the parameter without a value, and the
                ' server would report it as not supplied.
                If Not lngfldSubOperationTransactionID.HasValue Then
                    cmdToExecute.Parameters.Add("@fldSubOperationTransactionID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldSubOperationTransactionID", SqlDbType.BigInt).Value = lngfldSubOperationTransactionID
                End If
                ' The kill number follows the same mapping, so an empty Nullable(Of Int64) stores
                ' NULL rather than zero.
                If Not lngfldSubOperationKillNumber.HasValue Then
                    cmdToExecute.Parameters.Add("@fldSubOperationKillNumber", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldSubOperationKillNumber", SqlDbType.BigInt).Value = lngfldSubOperationKillNumber
                End If
                ' The EAN is carried as a plain Int64 and sent as BigInt. The column therefore
                ' holds a number, not text.
                If Not lngfldSubOperationProductEAN.HasValue Then
                    cmdToExecute.Parameters.Add("@fldSubOperationProductEAN", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldSubOperationProductEAN", SqlDbType.BigInt).Value = lngfldSubOperationProductEAN
                End If
                ' Booleans go as Bit: True is stored as 1, False as 0, and a missing value as
                ' NULL, which gives the column three distinct states.
                If Not blnfldSubOperationProcessed.HasValue Then
                    cmdToExecute.Parameters.Add("@fldSubOperationProcessed", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldSubOperationProcessed", SqlDbType.Bit).Value = blnfldSubOperationProcessed
                End If
                ' The count is NULL when absent. A value of zero is a real value and is stored as
                ' 0.
                If Not intfldSubOperationCount.HasValue Then
                    cmdToExecute.Parameters.Add("@fldSubOperationCount", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldSubOperationCount", SqlDbType.Int).Value = intfldSubOperationCount
                End If
                ' The exported flag gets the same three-state Bit mapping as the processed flag.
                If Not blnfldSubOperationExported.HasValue Then
                    cmdToExecute.Parameters.Add("@fldSubOperationExported", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldSubOperationExported", SqlDbType.Bit).Value = blnfldSubOperationExported
                End If
                ' For strings, only Nothing becomes NULL. Any other string, including an empty
                ' one, is sent as text.
                If strfldSubOperationProductCode Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldSubOperationProductCode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    ' The product code is sent as VarChar, which is non-Unicode. Its documented
                    ' 14-character limit is not checked here, so the value reaches the server as
                    ' given.
                    cmdToExecute.Parameters.Add("@fldSubOperationProductCode", SqlDbType.VarChar).Value = strfldSubOperationProductCode
                End If
                If strSubOperationMachineName Is Nothing Then
                    ' The machine name is sent as NVarChar, which keeps Unicode characters. Its
                    ' 128-character limit is likewise not checked here.
                    cmdToExecute.Parameters.Add("@SubOperationMachineName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@SubOperationMachineName", SqlDbType.NVarChar).Value = strSubOperationMachineName
                End If

                ' This runs the single INSERT. The affected-row count it returns is ignored, so
                ' success is signalled only by the absence of an exception.
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' A bare Throw rethrows the abort with its original stack. This Catch must stay before
            ' the general one, or a thread abort would be wrapped as an ApplicationException.
            Throw

        Catch ex As Exception
            ' Any other failure, such as a constraint violation, a closed connection or a
            ' conversion error, is wrapped with the routine name and the original message. The
            ' original exception is kept as InnerException for callers that need the SqlException
            ' details.
            Throw New System.ApplicationException("clsDbSubOperation.Insert: Error inserting record to table ""SubOperation"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Auto-Increment version: inserts a new row in the "SubOperation" table.
    ''' </summary>
    ''' <param name="scConnection">A valid SQLClient connection.</param>
    ''' <param name="drRow">A clsDrSubOperation object to be inserted.</param>
    ''' <exception cref="ApplicationException">SQL Server error.</exception>
    ''' <remarks>The auto-incremented value of field fldSubOperationID is written back to the clsDrSubOperation object.</remarks>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlClient.SqlConnection, _
                ByVal drRow As clsDbSubOperation.clsDrSubOperation)

        ' Auto-key insert from a row object. fldSubOperationID is left out of the statement so the
        ' server generates it, and a second command then reads that value back into the row. Both
        ' commands must run on the same connection and in this order.
        Dim Sql As String

        ' One Try spans both the INSERT and the identity read, so a failure in either is reported
        ' the same way. A failure during the read leaves the new row in the table without its key
        ' written back to drRow.
        Try

            ' There are twelve columns here, with fldSubOperationID absent, and the parameters
            ' added below must match this list one for one.
            Sql = "INSERT INTO [SubOperation] ([fldSubOperationDate], [fldSubOperationWeight], " _
                & "[fldOperatorCode], [fldProductTypeID], [fldSubOperationTransactionID], " _
                & "[fldSubOperationKillNumber], [fldSubOperationProductEAN], " _
                & "[fldSubOperationProcessed], [fldSubOperationCount], " _
                & "[fldSubOperationExported], [fldSubOperationProductCode], " _
                & "[SubOperationMachineName]) " _
                & "VALUES (@fldSubOperationDate, @fldSubOperationWeight, @fldOperatorCode, " _
                & "@fldProductTypeID, @fldSubOperationTransactionID, " _
                & "@fldSubOperationKillNumber, @fldSubOperationProductEAN, @fldSubOperationProcessed, " _
                & "@fldSubOperationCount, @fldSubOperationExported, @fldSubOperationProductCode, " _
                & "@SubOperationMachineName)"

            ' This overload takes no transaction, so it cannot be used while the connection has a
            ' pending local transaction.
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(Sql, scConnection)

                ' The same 30-second limit applies to each of the two commands separately.
                cmdToExecute.CommandTimeout = 30


                ' Values are read from the row through the field-name constants and assigned as
                ' they are, with no Nothing-to-DBNull mapping in this routine. Whatever the row
                ' returns for an empty column is what the parameter receives.
                cmdToExecute.Parameters.Add("@fldSubOperationDate", SqlDbType.DateTime).Value = drRow(clsDbSubOperation.FieldNamefldSubOperationDate)
                cmdToExecute.Parameters.Add("@fldSubOperationWeight", SqlDbType.Money).Value = drRow(clsDbSubOperation.FieldNamefldSubOperationWeight)
                cmdToExecute.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(clsDbSubOperation.FieldNamefldOperatorCode)
                cmdToExecute.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = drRow(clsDbSubOperation.FieldNamefldProductTypeID)
                ' Unlike the argument-based overloads, nullability here depends entirely on what
                ' the row holds. A row value of Nothing leaves the parameter unset, and the server
                ' rejects the statement.
                cmdToExecute.Parameters.Add("@fldSubOperationTransactionID", SqlDbType.BigInt).Value = drRow(clsDbSubOperation.FieldNamefldSubOperationTransactionID)
                cmdToExecute.Parameters.Add("@fldSubOperationKillNumber", SqlDbType.BigInt).Value = drRow(clsDbSubOperation.FieldNamefldSubOperationKillNumber)
                cmdToExecute.Parameters.Add("@fldSubOperationProductEAN", SqlDbType.BigInt).Value = drRow(clsDbSubOperation.FieldNamefldSubOperationProductEAN)
                cmdToExecute.Parameters.Add("@fldSubOperationProcessed", SqlDbType.Bit).Value = drRow(clsDbSubOperation.FieldNamefldSubOperationProcessed)
                cmdToExecute.Parameters.Add("@fldSubOperationCount", SqlDbType.Int).Value = drRow(clsDbSubOperation.FieldNamefldSubOperationCount)
                cmdToExecute.Parameters.Add("@fldSubOperationExported", SqlDbType.Bit).Value = drRow(clsDbSubOperation.FieldNamefldSubOperationExported)
                ' The same VarChar and NVarChar split as the argument-based overloads applies,
                ' again without any length check.
                cmdToExecute.Parameters.Add("@fldSubOperationProductCode", SqlDbType.VarChar).Value = drRow(clsDbSubOperation.FieldNamefldSubOperationProductCode)
                cmdToExecute.Parameters.Add("@SubOperationMachineName", SqlDbType.NVarChar).Value = drRow(clsDbSubOperation.FieldNameSubOperationMachineName)

                ' The insert must finish before the identity query. @@Identity reports the last
                ' identity value produced on this connection's session, which is why the next
                ' command reuses scConnection.
                cmdToExecute.ExecuteNonQuery()

            End Using


            ' This is a separate command on the same open connection. @@Identity covers values
            ' generated in any scope of the session, not only this statement.
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
                Dim varValue As Object

                ' This timeout is set separately because each SqlCommand carries its own
                ' CommandTimeout.
                cmdToExecute.CommandTimeout = 30

                ' ExecuteScalar returns the first column of the first row. For @@Identity, that is
                ' a numeric value arriving as a boxed Decimal, or DBNull if the session has
                ' produced no identity value.
                varValue = cmdToExecute.ExecuteScalar()
                ' The raw Object is stored in the row's key field without any conversion to Int64,
                ' so the row's indexer decides what it accepts. A value of 57, for example,
                ' arrives as Decimal 57.
                drRow(clsDbSubOperation.FieldNamefldSubOperationID) = varValue
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unchanged here too, whether they occur during the insert
            ' or during the identity read.
            Throw

        Catch ex As Exception
            ' Failures of the insert and of the identity read both end up here with the same
            ' message prefix.
            Throw New System.ApplicationException("clsDbSubOperation.InsertAutoKeys: Error inserting record to table ""SubOperation"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Manual-Increment version: inserts a new row in the "SubOperation" table.
    ''' </summary>
    ''' <param name="scConnection">A valid SQLClient connection.</param>
    ''' <param name="drRow">A clsDrSubOperation object to be inserted.</param>
    ''' <exception cref="ApplicationException">SQL Server error.</exception>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal drRow As clsDbSubOperation.clsDrSubOperation)

        ' Manual-key insert from a row object. The caller must set fldSubOperationID in the row
        ' before the call, because it is sent like any other column and nothing is read back
        ' afterwards.
        Dim Sql As String

        ' Only one command runs here, so a failure means either that the row was not inserted or
        ' that the error came from disposing the command.
        Try

            ' The same thirteen-column statement as the bare-connection manual Insert, so the two
            ' must be changed together.
            Sql = "INSERT INTO [SubOperation] ([fldSubOperationID], " _
                & "[fldSubOperationDate], [fldSubOperationWeight], [fldOperatorCode], " _
                & "[fldProductTypeID], [fldSubOperationTransactionID], [fldSubOperationKillNumber], " _
                & "[fldSubOperationProductEAN], [fldSubOperationProcessed], [fldSubOperationCount], " _
                & "[fldSubOperationExported], [fldSubOperationProductCode], " _
                & "[SubOperationMachineName]) " _
                & "VALUES (@fldSubOperationID, @fldSubOperationDate, @fldSubOperationWeight, " _
                & "@fldOperatorCode, @fldProductTypeID, @fldSubOperationTransactionID, " _
                & "@fldSubOperationKillNumber, @fldSubOperationProductEAN, @fldSubOperationProcessed, " _
                & "@fldSubOperationCount, @fldSubOperationExported, @fldSubOperationProductCode, " _
                & "@SubOperationMachineName)"

            ' There is no transaction parameter, so the same restriction applies as for
            ' InsertAutoKeys: the connection must not have a pending local transaction.
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(Sql, scConnection)

                ' This is the per-command limit, in seconds.
                cmdToExecute.CommandTimeout = 30

                ' The key is read from the row and sent as BigInt. This is the only parameter that
                ' differs from InsertAutoKeys's list.
                cmdToExecute.Parameters.Add("@fldSubOperationID", SqlDbType.BigInt).Value = drRow(clsDbSubOperation.FieldNamefldSubOperationID)
                cmdToExecute.Parameters.Add("@fldSubOperationDate", SqlDbType.DateTime).Value = drRow(clsDbSubOperation.FieldNamefldSubOperationDate)
                cmdToExecute.Parameters.Add("@fldSubOperationWeight", SqlDbType.Money).Value = drRow(clsDbSubOperation.FieldNamefldSubOperationWeight)
                cmdToExecute.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(clsDbSubOperation.FieldNamefldOperatorCode)
                cmdToExecute.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = drRow(clsDbSubOperation.FieldNamefldProductTypeID)
                ' As in InsertAutoKeys, nullable columns depend on the row supplying a value the
                ' parameter accepts, because no DBNull mapping happens in this routine.
                cmdToExecute.Parameters.Add("@fldSubOperationTransactionID", SqlDbType.BigInt).Value = drRow(clsDbSubOperation.FieldNamefldSubOperationTransactionID)
                cmdToExecute.Parameters.Add("@fldSubOperationKillNumber", SqlDbType.BigInt).Value = drRow(clsDbSubOperation.FieldNamefldSubOperationKillNumber)
                cmdToExecute.Parameters.Add("@fldSubOperationProductEAN", SqlDbType.BigInt).Value = drRow(clsDbSubOperation.FieldNamefldSubOperationProductEAN)
                cmdToExecute.Parameters.Add("@fldSubOperationProcessed", SqlDbType.Bit).Value = drRow(clsDbSubOperation.FieldNamefldSubOperationProcessed)
                cmdToExecute.Parameters.Add("@fldSubOperationCount", SqlDbType.Int).Value = drRow(clsDbSubOperation.FieldNamefldSubOperationCount)
                cmdToExecute.Parameters.Add("@fldSubOperationExported", SqlDbType.Bit).Value = drRow(clsDbSubOperation.FieldNamefldSubOperationExported)
                ' The product code is sent as VarChar and the machine name on the next line as
                ' NVarChar.
                cmdToExecute.Parameters.Add("@fldSubOperationProductCode", SqlDbType.VarChar).Value = drRow(clsDbSubOperation.FieldNamefldSubOperationProductCode)
                cmdToExecute.Parameters.Add("@SubOperationMachineName", SqlDbType.NVarChar).Value = drRow(clsDbSubOperation.FieldNameSubOperationMachineName)

                ' The row object is not modified by this call.
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Aborts are rethrown before the general Catch can wrap them.
            Throw

        Catch ex As Exception
            ' Failures come back as ApplicationException, with the SqlException or cast error kept
            ' as InnerException.
            Throw New System.ApplicationException("clsDbSubOperation.Insert: Error inserting record to table ""SubOperation"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Auto-Increment version: inserts a new row in the "SubOperation" table.
    ''' </summary>
    ''' <param name="scConnection">A valid SQLClient connection.</param>
    ''' <param name="stTransaction">A valid SQLClient local transaction.</param>
    ''' <param name="dtfldSubOperationDate">Field "fldSubOperationDate" (not null).</param>
    ''' <param name="decfldSubOperationWeight">Field "fldSubOperationWeight" (not null).</param>
    ''' <param name="shtfldOperatorCode">Field "fldOperatorCode" (not null).</param>
    ''' <param name="intfldProductTypeID">Field "fldProductTypeID" (not null).</param>
    ''' <param name="lngfldSubOperationTransactionID">Nullable field "fldSubOperationTransactionID".</param>
    ''' <param name="lngfldSubOperationKillNumber">Nullable field "fldSubOperationKillNumber".</param>
    ''' <param name="lngfldSubOperationProductEAN">Nullable field "fldSubOperationProductEAN".</param>
    ''' <param name="blnfldSubOperationProcessed">Nullable field "fldSubOperationProcessed".</param>
    ''' <param name="intfldSubOperationCount">Nullable field "fldSubOperationCount".</param>
    ''' <param name="blnfldSubOperationExported">Nullable field "fldSubOperationExported".</param>
    ''' <param name="strfldSubOperationProductCode">Field "fldSubOperationProductCode" (Max.Length = 14).</param>
    ''' <param name="strSubOperationMachineName">Field "SubOperationMachineName" (Max.Length = 128).</param>
    ''' <returns>Auto-incremented value of field fldSubOperationID.</returns>
    ''' <exception cref="ApplicationException">SQL Server error.</exception>
    Friend Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal dtfldSubOperationDate As Date, _
        ByVal decfldSubOperationWeight As Decimal, _
        ByVal shtfldOperatorCode As Int16, _
        ByVal intfldProductTypeID As Int32, _
        ByVal lngfldSubOperationTransactionID As Nullable(Of Int64), _
        ByVal lngfldSubOperationKillNumber As Nullable(Of Int64), _
        ByVal lngfldSubOperationProductEAN As Nullable(Of Int64), _
        ByVal blnfldSubOperationProcessed As Nullable(Of Boolean), _
        ByVal intfldSubOperationCount As Nullable(Of Int32), _
        ByVal blnfldSubOperationExported As Nullable(Of Boolean), _
        ByVal strfldSubOperationProductCode As String, _
        ByVal strSubOperationMachineName As String) As Int64

        ' Auto-key insert inside the caller's local transaction that returns the new
        ' fldSubOperationID. The twelve-column INSERT and then SELECT @@Identity both run under
        ' stTransaction, and the identity is converted to Int64 and returned.
        Dim Sql As String

        ' Nothing here commits or rolls back. On failure, the exception is wrapped and the
        ' transaction is left for the caller to roll back or commit.
        Try

            ' The key column is missing from both lists so the server assigns it.
            Sql = "INSERT INTO [SubOperation] ([fldSubOperationDate], " _
                & "[fldSubOperationWeight], [fldOperatorCode], [fldProductTypeID], " _
                & "[fldSubOperationTransactionID], [fldSubOperationKillNumber], " _
                & "[fldSubOperationProductEAN], [fldSubOperationProcessed], " _
                & "[fldSubOperationCount], [fldSubOperationExported], " _
                & "[fldSubOperationProductCode], [SubOperationMachineName]) " _
                & "VALUES (@fldSubOperationDate, @fldSubOperationWeight, " _
                & "@fldOperatorCode, @fldProductTypeID, @fldSubOperationTransactionID, " _
                & "@fldSubOperationKillNumber, @fldSubOperationProductEAN, @fldSubOperationProcessed, " _
                & "@fldSubOperationCount, @fldSubOperationExported, @fldSubOperationProductCode, " _
                & "@SubOperationMachineName)"

            ' Passing stTransaction enlists the command in the caller's transaction. SqlClient
            ' requires this whenever the connection has a pending local transaction, and the
            ' transaction must belong to scConnection.
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(Sql, scConnection, stTransaction)

                ' The timeout is counted per command, not across the whole transaction.
                cmdToExecute.CommandTimeout = 30

                ' There is no key argument, so the first parameter is the date. The explicit SQL
                ' types are the same as in the other overloads.
                cmdToExecute.Parameters.Add("@fldSubOperationDate", SqlDbType.DateTime).Value = dtfldSubOperationDate
                cmdToExecute.Parameters.Add("@fldSubOperationWeight", SqlDbType.Money).Value = decfldSubOperationWeight
                cmdToExecute.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                cmdToExecute.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = intfldProductTypeID
                ' Nullable arguments get the same mapping as in the bare-connection Insert: a
                ' missing value becomes DBNull.Value, and a present one is sent as its number.
                If Not lngfldSubOperationTransactionID.HasValue Then
                    cmdToExecute.Parameters.Add("@fldSubOperationTransactionID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldSubOperationTransactionID", SqlDbType.BigInt).Value = lngfldSubOperationTransactionID
                End If
                If Not lngfldSubOperationKillNumber.HasValue Then
                    cmdToExecute.Parameters.Add("@fldSubOperationKillNumber", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldSubOperationKillNumber", SqlDbType.BigInt).Value = lngfldSubOperationKillNumber
                End If
                If Not lngfldSubOperationProductEAN.HasValue Then
                    cmdToExecute.Parameters.Add("@fldSubOperationProductEAN", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldSubOperationProductEAN", SqlDbType.BigInt).Value = lngfldSubOperationProductEAN
                End If
                If Not blnfldSubOperationProcessed.HasValue Then
                    cmdToExecute.Parameters.Add("@fldSubOperationProcessed", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldSubOperationProcessed", SqlDbType.Bit).Value = blnfldSubOperationProcessed
                End If
                If Not intfldSubOperationCount.HasValue Then
                    cmdToExecute.Parameters.Add("@fldSubOperationCount", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldSubOperationCount", SqlDbType.Int).Value = intfldSubOperationCount
                End If
                If Not blnfldSubOperationExported.HasValue Then
                    cmdToExecute.Parameters.Add("@fldSubOperationExported", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldSubOperationExported", SqlDbType.Bit).Value = blnfldSubOperationExported
                End If
                ' For strings, only Nothing becomes NULL, and lengths are not checked before
                ' sending.
                If strfldSubOperationProductCode Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldSubOperationProductCode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldSubOperationProductCode", SqlDbType.VarChar).Value = strfldSubOperationProductCode
                End If
                If strSubOperationMachineName Is Nothing Then
                    cmdToExecute.Parameters.Add("@SubOperationMachineName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@SubOperationMachineName", SqlDbType.NVarChar).Value = strSubOperationMachineName
                End If

                ' Until the caller commits, the new row exists only within the transaction.
                cmdToExecute.ExecuteNonQuery()

            End Using


            ' The identity read is enlisted in the same transaction as well. Without it, SqlClient
            ' would reject the command because the connection has a pending transaction.
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                ' This holds the scalar result as Object because @@Identity arrives as a boxed
                ' numeric value, not as Int64.
                Dim varValue As Object

                ' The read is given its own timeout because this is a new command object.
                cmdToExecute.CommandTimeout = 30

                ' For example, a generated key of 1042 comes back here as a boxed Decimal 1042.
                varValue = cmdToExecute.ExecuteScalar()
                ' CType converts the boxed Decimal to Int64, so 1042D becomes 1042L. A DBNull
                ' result cannot be converted, so the cast throws and the caller receives an
                ' ApplicationException instead of a key. Returning inside Using still disposes the
                ' command.
                Return CType(varValue, Int64)
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts bypass the wrapping.
            Throw

        Catch ex As Exception
            ' Insert, identity-read and cast failures all arrive here, and the transaction stays
            ' open for the caller.
            Throw New System.ApplicationException("clsDbSubOperation.Insert: Error inserting record to table ""SubOperation"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Manual-Increment version: inserts a new row in the "SubOperation" table.
    ''' </summary>
    ''' <param name="scConnection">A valid SQLClient connection.</param>
    ''' <param name="stTransaction">A valid SQLClient local transaction.</param>
    ''' <param name="lngfldSubOperationID">Field "fldSubOperationID" (not null).</param>
    ''' <param name="dtfldSubOperationDate">Field "fldSubOperationDate" (not null).</param>
    ''' <param name="decfldSubOperationWeight">Field "fldSubOperationWeight" (not null).</param>
    ''' <param name="shtfldOperatorCode">Field "fldOperatorCode" (not null).</param>
    ''' <param name="intfldProductTypeID">Field "fldProductTypeID" (not null).</param>
    ''' <param name="lngfldSubOperationTransactionID">Nullable field "fldSubOperationTransactionID".</param>
    ''' <param name="lngfldSubOperationKillNumber">Nullable field "fldSubOperationKillNumber".</param>
    ''' <param name="lngfldSubOperationProductEAN">Nullable field "fldSubOperationProductEAN".</param>
    ''' <param name="blnfldSubOperationProcessed">Nullable field "fldSubOperationProcessed".</param>
    ''' <param name="intfldSubOperationCount">Nullable field "fldSubOperationCount".</param>
    ''' <param name="blnfldSubOperationExported">Nullable field "fldSubOperationExported".</param>
    ''' <param name="strfldSubOperationProductCode">Field "fldSubOperationProductCode" (Max.Length = 14).</param>
    ''' <param name="strSubOperationMachineName">Field "SubOperationMachineName" (Max.Length = 128).</param>
    ''' <exception cref="ApplicationException">SQL Server error.</exception>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal lngfldSubOperationID As Int64, _
        ByVal dtfldSubOperationDate As Date, _
        ByVal decfldSubOperationWeight As Decimal, _
        ByVal shtfldOperatorCode As Int16, _
        ByVal intfldProductTypeID As Int32, _
        ByVal lngfldSubOperationTransactionID As Nullable(Of Int64), _
        ByVal lngfldSubOperationKillNumber As Nullable(Of Int64), _
        ByVal lngfldSubOperationProductEAN As Nullable(Of Int64), _
        ByVal blnfldSubOperationProcessed As Nullable(Of Boolean), _
        ByVal intfldSubOperationCount As Nullable(Of Int32), _
        ByVal blnfldSubOperationExported As Nullable(Of Boolean), _
        ByVal strfldSubOperationProductCode As String, _
        ByVal strSubOperationMachineName As String)

        ' Manual-key insert inside the caller's transaction. It uses the same thirteen-column
        ' statement and the same parameter mapping as the bare-connection Insert, but the command
        ' is enlisted in stTransaction and nothing is returned.
        Dim Sql As String

        ' A failure is wrapped, and no rollback happens here.
        Try

            ' The key column is included here because the caller supplies the value.
            Sql = "INSERT INTO [SubOperation] ([fldSubOperationID], " _
                & "[fldSubOperationDate], [fldSubOperationWeight], [fldOperatorCode], " _
                & "[fldProductTypeID], [fldSubOperationTransactionID], [fldSubOperationKillNumber], " _
                & "[fldSubOperationProductEAN], [fldSubOperationProcessed], [fldSubOperationCount], " _
                & "[fldSubOperationExported], [fldSubOperationProductCode], " _
                & "[SubOperationMachineName]) " _
                & "VALUES (@fldSubOperationID, @fldSubOperationDate, @fldSubOperationWeight, " _
                & "@fldOperatorCode, @fldProductTypeID, @fldSubOperationTransactionID, " _
                & "@fldSubOperationKillNumber, @fldSubOperationProductEAN, @fldSubOperationProcessed, " _
                & "@fldSubOperationCount, @fldSubOperationExported, @fldSubOperationProductCode, " _
                & "@SubOperationMachineName)"

            ' Enlisting in stTransaction is required on a connection with a pending local
            ' transaction, and the transaction must belong to scConnection.
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(Sql, scConnection, stTransaction)

                ' Timeout in seconds for this single command.
                cmdToExecute.CommandTimeout = 30


                ' The caller's key is sent unchanged as BigInt, and no check for an existing row
                ' is made before the insert.
                cmdToExecute.Parameters.Add("@fldSubOperationID", SqlDbType.BigInt).Value = lngfldSubOperationID
                cmdToExecute.Parameters.Add("@fldSubOperationDate", SqlDbType.DateTime).Value = dtfldSubOperationDate
                cmdToExecute.Parameters.Add("@fldSubOperationWeight", SqlDbType.Money).Value = decfldSubOperationWeight
                cmdToExecute.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                cmdToExecute.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = intfldProductTypeID
                ' Nullable columns are mapped the same way as in the other argument-based
                ' overloads.
                If Not lngfldSubOperationTransactionID.HasValue Then
                    cmdToExecute.Parameters.Add("@fldSubOperationTransactionID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldSubOperationTransactionID", SqlDbType.BigInt).Value = lngfldSubOperationTransactionID
                End If
                If Not lngfldSubOperationKillNumber.HasValue Then
                    cmdToExecute.Parameters.Add("@fldSubOperationKillNumber", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldSubOperationKillNumber", SqlDbType.BigInt).Value = lngfldSubOperationKillNumber
                End If
                If Not lngfldSubOperationProductEAN.HasValue Then
                    cmdToExecute.Parameters.Add("@fldSubOperationProductEAN", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldSubOperationProductEAN", SqlDbType.BigInt).Value = lngfldSubOperationProductEAN
                End If
                If Not blnfldSubOperationProcessed.HasValue Then
                    cmdToExecute.Parameters.Add("@fldSubOperationProcessed", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldSubOperationProcessed", SqlDbType.Bit).Value = blnfldSubOperationProcessed
                End If
                If Not intfldSubOperationCount.HasValue Then
                    cmdToExecute.Parameters.Add("@fldSubOperationCount", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldSubOperationCount", SqlDbType.Int).Value = intfldSubOperationCount
                End If
                If Not blnfldSubOperationExported.HasValue Then
                    cmdToExecute.Parameters.Add("@fldSubOperationExported", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldSubOperationExported", SqlDbType.Bit).Value = blnfldSubOperationExported
                End If
                ' An empty string is stored as text, and only Nothing stores NULL.
                If strfldSubOperationProductCode Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldSubOperationProductCode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldSubOperationProductCode", SqlDbType.VarChar).Value = strfldSubOperationProductCode
                End If
                If strSubOperationMachineName Is Nothing Then
                    cmdToExecute.Parameters.Add("@SubOperationMachineName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@SubOperationMachineName", SqlDbType.NVarChar).Value = strSubOperationMachineName
                End If

                ' The row becomes durable only when the caller commits stTransaction.
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' A bare Throw keeps the abort intact.
            Throw

        Catch ex As Exception
            ' Everything else is wrapped, with the original exception kept as InnerException.
            Throw New System.ApplicationException("clsDbSubOperation.Insert: Error inserting record to table ""SubOperation"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

End Class
