' Writes rows into the BatchDetails table through parameterized INSERT statements on a
' SqlConnection the caller supplies, optionally enlisted in a SqlTransaction the caller supplies.
' Some methods send a fldBatchDetailsID the caller chose. The others leave that column out and
' read the database-generated value back with SELECT @@Identity on the same connection, then
' either return it or write it into the row object. Values arrive either as separate typed
' arguments, where missing optional values are turned into DBNull, or from a clsDrBatchDetails row
' indexed by the class's FieldName constants, where they are passed through unchanged. None of the
' methods opens, closes, commits or rolls back anything, so the caller owns the connection's
' lifetime and the transaction's outcome; failures other than a thread abort come back as an
' ApplicationException that wraps the original.
Partial Friend NotInheritable Class clsDbBatchDetails

    ''' <summary>
    ''' Inserts one row with a key the caller chooses and no transaction on the command, so it suits
    ''' an open connection with no pending SqlTransaction. On a connection that has one, SqlClient
    ''' refuses to run the command, and that error comes back wrapped like any other.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, _
                                 ByVal lngfldBatchDetailsID As Long, _
                                 ByVal dtfldBatchDetailsDate As Date, _
                                 ByVal lngfldKillNumber As Long, _
                                 ByVal lngfldSizeID As Long, _
                                 ByVal decfldBatchDetailsWeight As Decimal, _
                                 ByVal lngfldBatchID As Long, _
                                 ByVal decfldBatchDetailsPrice As Decimal, _
                                 ByVal decfldBatchDetailsKillFee As Decimal, _
                                 ByVal decfldBatchDetailsBoningFee As Decimal, _
                                 ByVal decfldBatchDetailsHideRabate As Decimal, _
                                 ByVal decfldBatchDetailsOffalCharge As Nullable(Of Decimal), _
                                 ByVal strBatchDetailsStatus As String, _
                                 ByVal decBatchDetailsHotWgt As Nullable(Of Decimal))

        'Returns: Nothing

        Try
            ' The column list and the VALUES list pair up by position, not by name, so a column
            ' added to one must go into the other at the same place. The @names must also match
            ' the Parameters.Add calls below exactly, or the server reports an undeclared or
            ' unsupplied variable.
            Const strSQL_INSERT As String = "INSERT INTO [BatchDetails] ([fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], " & _
            "[fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt]) " & _
            "VALUES (@fldBatchDetailsID, @fldBatchDetailsDate, @fldKillNumber, @fldSizeID, @fldBatchDetailsWeight, " & _
            "@fldBatchID, @fldBatchDetailsPrice, @fldBatchDetailsKillFee, @fldBatchDetailsBoningFee, @fldBatchDetailsHideRabate, @fldBatchDetailsOffalCharge, @BatchDetailsStatus, @BatchDetailsHotWgt)"

            ' Using disposes the command when the block ends, including on error. The connection
            ' itself stays open for the caller.
            Using cmdToExecute As New SqlClient.SqlCommand(strSQL_INSERT, scConnection)
                ' CommandTimeout is in seconds. An insert blocked for more than 30 seconds, for
                ' example by locks held elsewhere, raises a SqlException, which ends up wrapped
                ' below.
                cmdToExecute.CommandTimeout = 30

                ' Each parameter gets an explicit SqlDbType rather than one inferred from the .NET
                ' value, so Long always goes out as BigInt and Date as DateTime.
                cmdToExecute.Parameters.Add("@fldBatchDetailsID", SqlDbType.BigInt).Value = lngfldBatchDetailsID
                ' SqlDbType.DateTime has a narrower range than .NET Date, so an unset Date
                ' (Date.MinValue) is outside it and fails when the command executes.
                cmdToExecute.Parameters.Add("@fldBatchDetailsDate", SqlDbType.DateTime).Value = dtfldBatchDetailsDate
                cmdToExecute.Parameters.Add("@fldKillNumber", SqlDbType.BigInt).Value = lngfldKillNumber
                cmdToExecute.Parameters.Add("@fldSizeID", SqlDbType.BigInt).Value = lngfldSizeID
                ' Weight is typed Money, while the charge columns below use Decimal. Money keeps
                ' four decimal places, and changing the column's type means changing this
                ' SqlDbType to match.
                cmdToExecute.Parameters.Add("@fldBatchDetailsWeight", SqlDbType.Money).Value = decfldBatchDetailsWeight
                cmdToExecute.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = lngfldBatchID
                ' Decimal parameters are added without Precision or Scale, so SqlClient derives
                ' them from each value and the server converts the value to the column's declared
                ' type.
                cmdToExecute.Parameters.Add("@fldBatchDetailsPrice", SqlDbType.Decimal).Value = decfldBatchDetailsPrice
                cmdToExecute.Parameters.Add("@fldBatchDetailsKillFee", SqlDbType.Decimal).Value = decfldBatchDetailsKillFee
                cmdToExecute.Parameters.Add("@fldBatchDetailsBoningFee", SqlDbType.Decimal).Value = decfldBatchDetailsBoningFee
                cmdToExecute.Parameters.Add("@fldBatchDetailsHideRabate", SqlDbType.Decimal).Value = decfldBatchDetailsHideRabate

                ' For a Nullable, Is Nothing means HasValue is False. The DBNull branch matters
                ' because SqlClient treats a parameter whose Value is Nothing as not supplied, and
                ' the statement fails, whereas DBNull.Value stores SQL NULL.
                If (decfldBatchDetailsOffalCharge Is Nothing) Then
                    cmdToExecute.Parameters.Add("@fldBatchDetailsOffalCharge", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    ' With a value present, the Nullable is boxed as its plain Decimal, so 12.50
                    ' goes out as 12.50.
                    cmdToExecute.Parameters.Add("@fldBatchDetailsOffalCharge", SqlDbType.Decimal).Value = decfldBatchDetailsOffalCharge
                End If

                ' Only a Nothing string becomes NULL. An empty string is not Nothing, so it is
                ' stored as a zero-length value. Without an explicit Size, SqlClient sizes the
                ' NVarChar parameter from the string.
                If strBatchDetailsStatus Is Nothing Then
                    cmdToExecute.Parameters.Add("@BatchDetailsStatus", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@BatchDetailsStatus", SqlDbType.NVarChar).Value = strBatchDetailsStatus
                End If

                ' Same mapping as the offal charge: a missing hot weight is stored as NULL, not as
                ' zero.
                If decBatchDetailsHotWgt Is Nothing Then
                    cmdToExecute.Parameters.Add("@BatchDetailsHotWgt", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@BatchDetailsHotWgt", SqlDbType.Decimal).Value = decBatchDetailsHotWgt
                End If

                ' The rows-affected count is ignored. Success is signalled only by the absence of
                ' an exception.
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch excError As Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, with its stack intact, instead of being
            ' wrapped. The runtime re-raises it at the end of any catch anyway, and keeping its
            ' own type lets callers recognise it.
            Throw

        Catch excError As Exception
            ' Everything else, from a SqlException to the InvalidOperationException for a closed
            ' connection, becomes an ApplicationException. Its message starts with the method and
            ' table name, and its InnerException keeps the original for inspection.
            Throw New ApplicationException("clsDbBatchDetails.Insert: Error inserting record to table ""BatchDetails"": " & _
                            excError.Message, excError)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts the values held in drRow, lets the database assign fldBatchDetailsID, then stores
    ''' that new key back into the same row. After the call, drRow carries its own ID.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDrBatchDetails)

        'Returns: Nothing

        Try
            ' fldBatchDetailsID is left out of both lists, so the database supplies it. That is
            ' why the key has to be read back after the insert.
            Const strSQL_INSERT As String = "INSERT INTO [BatchDetails] ([fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], " & _
            "[fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt]) " & _
            "VALUES (@fldBatchDetailsDate, @fldKillNumber, @fldSizeID, @fldBatchDetailsWeight, " & _
            "@fldBatchID, @fldBatchDetailsPrice, @fldBatchDetailsKillFee, @fldBatchDetailsBoningFee, @fldBatchDetailsHideRabate, @fldBatchDetailsOffalCharge, @BatchDetailsStatus, @BatchDetailsHotWgt)"

            Using cmdToExecute As New SqlClient.SqlCommand(strSQL_INSERT, scConnection)
                cmdToExecute.CommandTimeout = 30

                ' The row's values go straight to the parameters, with none of the
                ' Nothing-to-DBNull mapping done in the argument overloads. Whatever the row holds
                ' for a missing value is what gets sent.
                cmdToExecute.Parameters.Add("@fldBatchDetailsDate", SqlDbType.DateTime).Value = drRow(clsDbBatchDetails.FieldNamefldBatchDetailsDate)
                cmdToExecute.Parameters.Add("@fldKillNumber", SqlDbType.BigInt).Value = drRow(clsDbBatchDetails.FieldNamefldKillNumber)
                cmdToExecute.Parameters.Add("@fldSizeID", SqlDbType.BigInt).Value = drRow(clsDbBatchDetails.FieldNamefldSizeID)
                cmdToExecute.Parameters.Add("@fldBatchDetailsWeight", SqlDbType.Money).Value = drRow(clsDbBatchDetails.FieldNamefldBatchDetailsWeight)
                cmdToExecute.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = drRow(clsDbBatchDetails.FieldNamefldBatchID)
                cmdToExecute.Parameters.Add("@fldBatchDetailsPrice", SqlDbType.Decimal).Value = drRow(clsDbBatchDetails.FieldNamefldBatchDetailsPrice)
                cmdToExecute.Parameters.Add("@fldBatchDetailsKillFee", SqlDbType.Decimal).Value = drRow(clsDbBatchDetails.FieldNamefldBatchDetailsKillFee)
                cmdToExecute.Parameters.Add("@fldBatchDetailsBoningFee", SqlDbType.Decimal).Value = drRow(clsDbBatchDetails.FieldNamefldBatchDetailsBoningFee)
                cmdToExecute.Parameters.Add("@fldBatchDetailsHideRabate", SqlDbType.Decimal).Value = drRow(clsDbBatchDetails.FieldNamefldBatchDetailsHideRabate)
                cmdToExecute.Parameters.Add("@fldBatchDetailsOffalCharge", SqlDbType.Decimal).Value = drRow(clsDbBatchDetails.FieldNamefldBatchDetailsOffalCharge)
                cmdToExecute.Parameters.Add("@BatchDetailsStatus", SqlDbType.NVarChar).Value = drRow(clsDbBatchDetails.FieldNameBatchDetailsStatus)
                cmdToExecute.Parameters.Add("@BatchDetailsHotWgt", SqlDbType.Decimal).Value = drRow(clsDbBatchDetails.FieldNameBatchDetailsHotWgt)
                ' The insert must finish before the key query below, because that query reports
                ' the identity value generated most recently on this connection.
                cmdToExecute.ExecuteNonQuery()
            End Using

            'get the new primary key
            Using cmdGet As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
                ' The key query runs as a separate command on the same connection because
                ' @@Identity belongs to the connection's session; a query on another connection
                ' would not see this insert's value. It returns the last identity generated
                ' anywhere in the session, which includes any produced by triggers that the insert
                ' fires.
                cmdGet.CommandTimeout = 30
                ' ExecuteScalar returns an Object. The server types @@Identity as numeric, so it
                ' arrives as a Decimal, and it is assigned to the row without conversion.
                drRow(clsDbBatchDetails.FieldNamefldBatchDetailsID) = cmdGet.ExecuteScalar()
            End Using

        Catch excError As Threading.ThreadAbortException
            ' Same handling as in Insert: a thread abort passes through unwrapped.
            Throw

        Catch excError As Exception
            ' The message names InsertAutoKeys, and the inner exception holds the failure from
            ' either the insert or the key query.
            Throw New ApplicationException("clsDbBatchDetails.InsertAutoKeys: Error inserting record to table ""BatchDetails"": " & _
                            excError.Message, excError)
        End Try
    End Sub

    ''' <summary>
    ''' Works like InsertAutoKeys but takes fldBatchDetailsID from drRow and sends it in the INSERT.
    ''' No key is read back, and drRow is not modified.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDrBatchDetails)

        'Returns: Nothing

        Try
            ' Uses the same column list as the first Insert, key column included, so the
            ' parameters below must stay aligned with it.
            Const strSQL_INSERT As String = "INSERT INTO [BatchDetails] ([fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], " & _
                                        "[fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt]) " & _
                                        "VALUES (@fldBatchDetailsID, @fldBatchDetailsDate, @fldKillNumber, @fldSizeID, @fldBatchDetailsWeight, " & _
                                        "@fldBatchID, @fldBatchDetailsPrice, @fldBatchDetailsKillFee, @fldBatchDetailsBoningFee, @fldBatchDetailsHideRabate, @fldBatchDetailsOffalCharge, @BatchDetailsStatus, @BatchDetailsHotWgt)"

            Using cmdToExecute As New SqlClient.SqlCommand(strSQL_INSERT, scConnection)
                cmdToExecute.CommandTimeout = 30
                ' The key is read from the row like every other value, so the caller must fill
                ' fldBatchDetailsID before calling.
                cmdToExecute.Parameters.Add("@fldBatchDetailsID", SqlDbType.BigInt).Value = drRow(clsDbBatchDetails.FieldNamefldBatchDetailsID)
                cmdToExecute.Parameters.Add("@fldBatchDetailsDate", SqlDbType.DateTime).Value = drRow(clsDbBatchDetails.FieldNamefldBatchDetailsDate)
                cmdToExecute.Parameters.Add("@fldKillNumber", SqlDbType.BigInt).Value = drRow(clsDbBatchDetails.FieldNamefldKillNumber)
                cmdToExecute.Parameters.Add("@fldSizeID", SqlDbType.BigInt).Value = drRow(clsDbBatchDetails.FieldNamefldSizeID)
                cmdToExecute.Parameters.Add("@fldBatchDetailsWeight", SqlDbType.Money).Value = drRow(clsDbBatchDetails.FieldNamefldBatchDetailsWeight)
                cmdToExecute.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = drRow(clsDbBatchDetails.FieldNamefldBatchID)
                cmdToExecute.Parameters.Add("@fldBatchDetailsPrice", SqlDbType.Decimal).Value = drRow(clsDbBatchDetails.FieldNamefldBatchDetailsPrice)
                cmdToExecute.Parameters.Add("@fldBatchDetailsKillFee", SqlDbType.Decimal).Value = drRow(clsDbBatchDetails.FieldNamefldBatchDetailsKillFee)
                cmdToExecute.Parameters.Add("@fldBatchDetailsBoningFee", SqlDbType.Decimal).Value = drRow(clsDbBatchDetails.FieldNamefldBatchDetailsBoningFee)
                cmdToExecute.Parameters.Add("@fldBatchDetailsHideRabate", SqlDbType.Decimal).Value = drRow(clsDbBatchDetails.FieldNamefldBatchDetailsHideRabate)
                cmdToExecute.Parameters.Add("@fldBatchDetailsOffalCharge", SqlDbType.Decimal).Value = drRow(clsDbBatchDetails.FieldNamefldBatchDetailsOffalCharge)
                cmdToExecute.Parameters.Add("@BatchDetailsStatus", SqlDbType.NVarChar).Value = drRow(clsDbBatchDetails.FieldNameBatchDetailsStatus)
                cmdToExecute.Parameters.Add("@BatchDetailsHotWgt", SqlDbType.Decimal).Value = drRow(clsDbBatchDetails.FieldNameBatchDetailsHotWgt)
                ' Once this returns, the row exists under the key the caller supplied. There is no
                ' follow-up query.
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch excError As Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            Throw New ApplicationException("clsDbBatchDetails.Insert: Error inserting record to table ""BatchDetails"": " & _
                            excError.Message, excError)
        End Try
    End Sub

    ''' <summary>
    ''' Transactional form of the generated-key insert: the INSERT and the key query both run on
    ''' stTransaction, and the new key is returned as a Long instead of being written into a row.
    ''' Nothing is committed here, so if the caller rolls back, the returned ID refers to a row that
    ''' was never kept.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, _
                                           ByVal stTransaction As SqlClient.SqlTransaction, _
                                           ByVal dtfldBatchDetailsDate As Date, _
                                           ByVal lngfldKillNumber As Long, _
                                           ByVal lngfldSizeID As Long, _
                                           ByVal decfldBatchDetailsWeight As Decimal, _
                                           ByVal lngfldBatchID As Long, _
                                           ByVal decfldBatchDetailsPrice As Decimal, _
                                           ByVal decfldBatchDetailsKillFee As Decimal, _
                                           ByVal decfldBatchDetailsBoningFee As Decimal, _
                                           ByVal decfldBatchDetailsHideRabate As Decimal, _
                                           ByVal decfldBatchDetailsOffalCharge As Nullable(Of Decimal), _
                                           ByVal strBatchDetailsStatus As String, _
                                           ByVal decBatchDetailsHotWgt As Nullable(Of Decimal)) As Long
        'Returns: new autoID

        Try
            ' Holds the key between the scalar query's Using block and the Return.
            Dim lngNewAutoID As Long

            Const strSQL_INSERT As String = "INSERT INTO [BatchDetails] ([fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], " & _
            "[fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt]) " & _
            "VALUES (@fldBatchDetailsDate, @fldKillNumber, @fldSizeID, @fldBatchDetailsWeight, " & _
            "@fldBatchID, @fldBatchDetailsPrice, @fldBatchDetailsKillFee, @fldBatchDetailsBoningFee, @fldBatchDetailsHideRabate, @fldBatchDetailsOffalCharge, @BatchDetailsStatus, @BatchDetailsHotWgt)"

            ' Passing stTransaction is required when the connection has a pending transaction,
            ' because SqlClient will not run a command whose Transaction does not match it. It
            ' must be a transaction begun on scConnection.
            Using cmdToExecute As New SqlClient.SqlCommand(strSQL_INSERT, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30

                ' These arguments are plain value types and always have a value, so only the three
                ' optional columns further down can become NULL.
                cmdToExecute.Parameters.Add("@fldBatchDetailsDate", SqlDbType.DateTime).Value = dtfldBatchDetailsDate
                cmdToExecute.Parameters.Add("@fldKillNumber", SqlDbType.BigInt).Value = lngfldKillNumber
                cmdToExecute.Parameters.Add("@fldSizeID", SqlDbType.BigInt).Value = lngfldSizeID
                cmdToExecute.Parameters.Add("@fldBatchDetailsWeight", SqlDbType.Money).Value = decfldBatchDetailsWeight
                cmdToExecute.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = lngfldBatchID
                cmdToExecute.Parameters.Add("@fldBatchDetailsPrice", SqlDbType.Decimal).Value = decfldBatchDetailsPrice
                cmdToExecute.Parameters.Add("@fldBatchDetailsKillFee", SqlDbType.Decimal).Value = decfldBatchDetailsKillFee
                cmdToExecute.Parameters.Add("@fldBatchDetailsBoningFee", SqlDbType.Decimal).Value = decfldBatchDetailsBoningFee
                cmdToExecute.Parameters.Add("@fldBatchDetailsHideRabate", SqlDbType.Decimal).Value = decfldBatchDetailsHideRabate

                ' The Nullable arguments map to NULL exactly as in the first Insert: no value
                ' gives DBNull, and a value is sent as its Decimal.
                If (decfldBatchDetailsOffalCharge Is Nothing) Then
                    cmdToExecute.Parameters.Add("@fldBatchDetailsOffalCharge", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldBatchDetailsOffalCharge", SqlDbType.Decimal).Value = decfldBatchDetailsOffalCharge
                End If

                If strBatchDetailsStatus Is Nothing Then
                    cmdToExecute.Parameters.Add("@BatchDetailsStatus", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@BatchDetailsStatus", SqlDbType.NVarChar).Value = strBatchDetailsStatus
                End If

                If decBatchDetailsHotWgt Is Nothing Then
                    cmdToExecute.Parameters.Add("@BatchDetailsHotWgt", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@BatchDetailsHotWgt", SqlDbType.Decimal).Value = decBatchDetailsHotWgt
                End If

                ' This must run before the identity query so that the query sees this insert's
                ' key.
                cmdToExecute.ExecuteNonQuery()
            End Using

            'get the new ID used
            Using cmdToExecuteScalar As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                ' Also bound to stTransaction. Without it, SqlClient would reject the command on a
                ' connection with an open transaction, and on a different connection @@Identity
                ' would not reflect this insert.
                cmdToExecuteScalar.CommandTimeout = 30
                ' CLng converts the Object from ExecuteScalar, so a Decimal 1042 becomes the Long
                ' 1042. If no identity was generated, the scalar is DBNull, CLng throws, and the
                ' catch below wraps that error.
                lngNewAutoID = CLng(cmdToExecuteScalar.ExecuteScalar())
            End Using

            ' The key is returned only after both commands succeed. Any failure leaves through the
            ' catch blocks without a value.
            Return lngNewAutoID

        Catch excError As Threading.ThreadAbortException
            ' A thread abort propagates unchanged, as in the other methods.
            Throw

        Catch excError As Exception
            ' The inner exception tells a failed INSERT apart from a failed key query, since both
            ' are wrapped under the same message prefix.
            Throw New ApplicationException("clsDbBatchDetails.Insert: Error inserting record to table ""BatchDetails"": " & _
                            excError.Message, excError)
        End Try
    End Function

    ''' <summary>
    ''' Transactional counterpart of the first Insert: the caller supplies the key, and the row
    ''' stays uncommitted until the caller commits stTransaction.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, _
                              ByVal stTransaction As SqlClient.SqlTransaction, _
                                   ByVal lngfldBatchDetailsID As Long, _
                                 ByVal dtfldBatchDetailsDate As Date, _
                                 ByVal lngfldKillNumber As Long, _
                                 ByVal lngfldSizeID As Long, _
                                 ByVal decfldBatchDetailsWeight As Decimal, _
                                 ByVal lngfldBatchID As Long, _
                                 ByVal decfldBatchDetailsPrice As Decimal, _
                                 ByVal decfldBatchDetailsKillFee As Decimal, _
                                 ByVal decfldBatchDetailsBoningFee As Decimal, _
                                 ByVal decfldBatchDetailsHideRabate As Decimal, _
                                 ByVal decfldBatchDetailsOffalCharge As Nullable(Of Decimal), _
                                 ByVal strBatchDetailsStatus As String, _
                                 ByVal decBatchDetailsHotWgt As Nullable(Of Decimal))

        'Returns: Nothing

        Try
            ' Same column list as the non-transactional explicit-key Insert. Keep the two in step
            ' when the table changes.
            Const strSQL_INSERT As String = "INSERT INTO [BatchDetails] ([fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], " & _
            "[fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt]) " & _
            "VALUES (@fldBatchDetailsID, @fldBatchDetailsDate, @fldKillNumber, @fldSizeID, @fldBatchDetailsWeight, " & _
            "@fldBatchID, @fldBatchDetailsPrice, @fldBatchDetailsKillFee, @fldBatchDetailsBoningFee, @fldBatchDetailsHideRabate, @fldBatchDetailsOffalCharge, @BatchDetailsStatus, @BatchDetailsHotWgt)"
            ' Bound to stTransaction, so the locks this insert takes are held until the caller
            ' commits or rolls back.
            Using cmdToExecute As New SqlClient.SqlCommand(strSQL_INSERT, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' The explicit key is sent as BigInt like the other Long arguments, so any value
                ' the caller passes reaches the column unchanged.
                cmdToExecute.Parameters.Add("@fldBatchDetailsID", SqlDbType.BigInt).Value = lngfldBatchDetailsID
                cmdToExecute.Parameters.Add("@fldBatchDetailsDate", SqlDbType.DateTime).Value = dtfldBatchDetailsDate
                cmdToExecute.Parameters.Add("@fldKillNumber", SqlDbType.BigInt).Value = lngfldKillNumber
                cmdToExecute.Parameters.Add("@fldSizeID", SqlDbType.BigInt).Value = lngfldSizeID
                cmdToExecute.Parameters.Add("@fldBatchDetailsWeight", SqlDbType.Money).Value = decfldBatchDetailsWeight
                cmdToExecute.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = lngfldBatchID
                cmdToExecute.Parameters.Add("@fldBatchDetailsPrice", SqlDbType.Decimal).Value = decfldBatchDetailsPrice
                cmdToExecute.Parameters.Add("@fldBatchDetailsKillFee", SqlDbType.Decimal).Value = decfldBatchDetailsKillFee
                cmdToExecute.Parameters.Add("@fldBatchDetailsBoningFee", SqlDbType.Decimal).Value = decfldBatchDetailsBoningFee
                cmdToExecute.Parameters.Add("@fldBatchDetailsHideRabate", SqlDbType.Decimal).Value = decfldBatchDetailsHideRabate

                ' Same NULL mapping as the other argument overloads: only a missing value becomes
                ' DBNull.
                If (decfldBatchDetailsOffalCharge Is Nothing) Then
                    cmdToExecute.Parameters.Add("@fldBatchDetailsOffalCharge", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldBatchDetailsOffalCharge", SqlDbType.Decimal).Value = decfldBatchDetailsOffalCharge
                End If

                ' A Nothing status is stored as NULL, while an empty string is stored as an empty
                ' value.
                If strBatchDetailsStatus Is Nothing Then
                    cmdToExecute.Parameters.Add("@BatchDetailsStatus", SqlDbType.NVarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@BatchDetailsStatus", SqlDbType.NVarChar).Value = strBatchDetailsStatus
                End If

                If decBatchDetailsHotWgt Is Nothing Then
                    cmdToExecute.Parameters.Add("@BatchDetailsHotWgt", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@BatchDetailsHotWgt", SqlDbType.Decimal).Value = decBatchDetailsHotWgt
                End If

                ' There is no key read-back here, because the caller already knows the ID it
                ' passed.
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch excError As Threading.ThreadAbortException
            ' A thread abort is rethrown without wrapping.
            Throw

        Catch excError As Exception
            ' Other errors are wrapped the same way as in the non-transactional overloads, so
            ' callers can catch ApplicationException whichever overload they call.
            Throw New ApplicationException("clsDbBatchDetails.Insert: Error inserting record to table ""BatchDetails"": " & _
                            excError.Message, excError)
        End Try
    End Sub

    ''' <summary>
    ''' Transactional counterpart of InsertAutoKeys: the insert and the key query share
    ''' stTransaction, and the generated key is written into drRow before any commit. On rollback,
    ''' drRow still holds a key for a row that was never kept.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlClient.SqlConnection, _
                                     ByVal stTransaction As SqlClient.SqlTransaction, _
                                     ByVal drRow As clsDrBatchDetails)

        'Returns: Nothing

        Try
            ' The key column is omitted, as in the other generated-key inserts, so the database
            ' assigns it inside the caller's transaction.
            Const strSQL_INSERT As String = "INSERT INTO [BatchDetails] ([fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], " & _
            "[fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt]) " & _
            "VALUES (@fldBatchDetailsDate, @fldKillNumber, @fldSizeID, @fldBatchDetailsWeight, " & _
            "@fldBatchID, @fldBatchDetailsPrice, @fldBatchDetailsKillFee, @fldBatchDetailsBoningFee, @fldBatchDetailsHideRabate, @fldBatchDetailsOffalCharge, @BatchDetailsStatus, @BatchDetailsHotWgt)"

            ' The transaction must be the one open on scConnection; otherwise SqlClient rejects
            ' the command before anything is inserted.
            Using cmdToExecute As New SqlClient.SqlCommand(strSQL_INSERT, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30

                ' As in the non-transactional InsertAutoKeys, row values are sent as they are,
                ' with no null conversion.
                cmdToExecute.Parameters.Add("@fldBatchDetailsDate", SqlDbType.DateTime).Value = drRow(clsDbBatchDetails.FieldNamefldBatchDetailsDate)
                cmdToExecute.Parameters.Add("@fldKillNumber", SqlDbType.BigInt).Value = drRow(clsDbBatchDetails.FieldNamefldKillNumber)
                cmdToExecute.Parameters.Add("@fldSizeID", SqlDbType.BigInt).Value = drRow(clsDbBatchDetails.FieldNamefldSizeID)
                cmdToExecute.Parameters.Add("@fldBatchDetailsWeight", SqlDbType.Money).Value = drRow(clsDbBatchDetails.FieldNamefldBatchDetailsWeight)
                cmdToExecute.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = drRow(clsDbBatchDetails.FieldNamefldBatchID)
                cmdToExecute.Parameters.Add("@fldBatchDetailsPrice", SqlDbType.Decimal).Value = drRow(clsDbBatchDetails.FieldNamefldBatchDetailsPrice)
                cmdToExecute.Parameters.Add("@fldBatchDetailsKillFee", SqlDbType.Decimal).Value = drRow(clsDbBatchDetails.FieldNamefldBatchDetailsKillFee)
                cmdToExecute.Parameters.Add("@fldBatchDetailsBoningFee", SqlDbType.Decimal).Value = drRow(clsDbBatchDetails.FieldNamefldBatchDetailsBoningFee)
                cmdToExecute.Parameters.Add("@fldBatchDetailsHideRabate", SqlDbType.Decimal).Value = drRow(clsDbBatchDetails.FieldNamefldBatchDetailsHideRabate)
                cmdToExecute.Parameters.Add("@fldBatchDetailsOffalCharge", SqlDbType.Decimal).Value = drRow(clsDbBatchDetails.FieldNamefldBatchDetailsOffalCharge)
                cmdToExecute.Parameters.Add("@BatchDetailsStatus", SqlDbType.NVarChar).Value = drRow(clsDbBatchDetails.FieldNameBatchDetailsStatus)
                cmdToExecute.Parameters.Add("@BatchDetailsHotWgt", SqlDbType.Decimal).Value = drRow(clsDbBatchDetails.FieldNameBatchDetailsHotWgt)
                ' The insert must complete before the key query below, because @@Identity reports
                ' the latest identity value generated on this connection.
                cmdToExecute.ExecuteNonQuery()
            End Using

            'get the new ID used
            Using cmdToExecuteScalar As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                ' The key query runs on the same connection and the same transaction, for the same
                ' reasons as in the transactional Insert function.
                cmdToExecuteScalar.CommandTimeout = 30
                ' The scalar is written into the row unconverted, so drRow's key field is updated
                ' only when both commands succeed.
                drRow(clsDbBatchDetails.FieldNamefldBatchDetailsID) = cmdToExecuteScalar.ExecuteScalar()
            End Using

        Catch excError As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged.
            Throw

        Catch excError As Exception
            ' If the key query fails after the insert succeeded, the inserted row stays in the
            ' open transaction, and the caller's rollback or commit decides its fate.
            Throw New ApplicationException("clsDbBatchDetails.InsertAutoKeys: Error inserting record to table ""BatchDetails"": " & _
                            excError.Message, excError)
        End Try
    End Sub
End Class
