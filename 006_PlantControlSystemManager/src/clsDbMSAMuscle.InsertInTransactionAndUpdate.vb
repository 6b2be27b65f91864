' Writes rows of the MSAMuscle table through parameterized SqlClient commands. The insert runs on
' a connection and transaction that the caller already holds, and it supplies every column,
' including the code key. The two updates each open and close their own connection and rewrite
' every non-key column of the row whose code matches. Because the updates take no transaction,
' they run apart from any insert the caller has not yet committed. Every method uses a 30-second
' command timeout, rethrows thread aborts unchanged and wraps any other failure in an
' ApplicationException that names the table.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbMSAMuscle

    ''' <summary>
    ''' Inserts one row using the caller's connection and transaction. The caller must open
    ''' scConnection, begin stTransaction on it, and later commit or roll back. This method never
    ''' opens, closes, commits or rolls back, so the row stays pending until the caller ends the
    ''' transaction.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDbMSAMuscle.clsDrMSAMuscle)
        Try
            ' Lists all 27 columns, the code among them, so the key comes from drRow and is not
            ' generated by the server. A duplicate code makes the server reject the statement, and
            ' that failure reaches the catch below.
            Dim strInsert As String = "INSERT INTO [MSAMuscle] ([fldMSAMuscleCode], [fldMSAMuscleHAMNo], [fldMSAMuscleATH], [fldMSAMuscleTCH], [fldMSAMuscleTSH], [fldMSAMuscleTLH], [fldMSAMuscleTXH], [fldMSAMuscleATA], [fldMSAMuscleTCA], [fldMSAMuscleTSA], [fldMSAMuscleTLA], [fldMSAMuscleTXA], [fldMSAMuscleEPBI], [fldMSAMuscleUOSS], [fldMSAMuscleUMB], [fldMSAMuscleSEX], [fldMSAMuscleMFV], [fldMSAMuscleHGPC], [fldMSAMuscleBaseGRL], [fldMSAMuscleBaseRST], [fldMSAMuscleBaseSFR], [fldMSAMuscleBaseTSL], [fldMSAMuscleBaseSCT], [fldMSAMuscleBaseCRN], [fldMSAMuscleIndex], [fldMSAMuscleBaseSSB], [fldMSAMuscleBaseYAK]) VALUES (@fldMSAMuscleCode, @fldMSAMuscleHAMNo, @fldMSAMuscleATH, @fldMSAMuscleTCH, @fldMSAMuscleTSH, @fldMSAMuscleTLH, @fldMSAMuscleTXH, @fldMSAMuscleATA, @fldMSAMuscleTCA, @fldMSAMuscleTSA, @fldMSAMuscleTLA, @fldMSAMuscleTXA, @fldMSAMuscleEPBI, @fldMSAMuscleUOSS, @fldMSAMuscleUMB, @fldMSAMuscleSEX, @fldMSAMuscleMFV, @fldMSAMuscleHGPC, @fldMSAMuscleBaseGRL, @fldMSAMuscleBaseRST, @fldMSAMuscleBaseSFR, @fldMSAMuscleBaseTSL, @fldMSAMuscleBaseSCT, @fldMSAMuscleBaseCRN, @fldMSAMuscleIndex, @fldMSAMuscleBaseSSB, @fldMSAMuscleBaseYAK)"

            ' Passing stTransaction is required when the connection has an open transaction.
            ' SqlClient refuses to run a command on such a connection unless the command is
            ' enlisted in that transaction.
            Using cmdToExecute As SqlCommand = New SqlCommand(strInsert, scConnection, stTransaction)
                ' Timeout in seconds. A statement still running after 30 seconds raises a
                ' SqlException, which is wrapped by the catch below.
                cmdToExecute.CommandTimeout = 30

                ' Each value is read from drRow through its indexer, using the shared field-name
                ' constants. Whatever object that indexer returns is sent unchanged, so a DBNull
                ' in the row becomes NULL in the column.
                cmdToExecute.Parameters.Add("@fldMSAMuscleCode", SqlDbType.VarChar).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleCode)

                cmdToExecute.Parameters.Add("@fldMSAMuscleHAMNo", SqlDbType.Int).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleHAMNo)

                ' Money parameters carry the decimal amounts. A decimal outside the range of the
                ' SQL money type fails when the command executes, not when it is assigned here.
                cmdToExecute.Parameters.Add("@fldMSAMuscleATH", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleATH)

                cmdToExecute.Parameters.Add("@fldMSAMuscleTCH", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleTCH)

                cmdToExecute.Parameters.Add("@fldMSAMuscleTSH", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleTSH)

                cmdToExecute.Parameters.Add("@fldMSAMuscleTLH", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleTLH)

                cmdToExecute.Parameters.Add("@fldMSAMuscleTXH", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleTXH)

                cmdToExecute.Parameters.Add("@fldMSAMuscleATA", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleATA)

                cmdToExecute.Parameters.Add("@fldMSAMuscleTCA", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleTCA)

                cmdToExecute.Parameters.Add("@fldMSAMuscleTSA", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleTSA)

                cmdToExecute.Parameters.Add("@fldMSAMuscleTLA", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleTLA)

                cmdToExecute.Parameters.Add("@fldMSAMuscleTXA", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleTXA)

                cmdToExecute.Parameters.Add("@fldMSAMuscleEPBI", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleEPBI)

                cmdToExecute.Parameters.Add("@fldMSAMuscleUOSS", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleUOSS)

                cmdToExecute.Parameters.Add("@fldMSAMuscleUMB", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleUMB)

                cmdToExecute.Parameters.Add("@fldMSAMuscleSEX", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleSEX)

                cmdToExecute.Parameters.Add("@fldMSAMuscleMFV", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleMFV)

                cmdToExecute.Parameters.Add("@fldMSAMuscleHGPC", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleHGPC)

                ' The Base columns and Index are the ones the typed Update overload treats as
                ' optional. Here they follow drRow just like the others.
                cmdToExecute.Parameters.Add("@fldMSAMuscleBaseGRL", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleBaseGRL)

                cmdToExecute.Parameters.Add("@fldMSAMuscleBaseRST", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleBaseRST)

                cmdToExecute.Parameters.Add("@fldMSAMuscleBaseSFR", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleBaseSFR)

                cmdToExecute.Parameters.Add("@fldMSAMuscleBaseTSL", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleBaseTSL)

                cmdToExecute.Parameters.Add("@fldMSAMuscleBaseSCT", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleBaseSCT)

                cmdToExecute.Parameters.Add("@fldMSAMuscleBaseCRN", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleBaseCRN)

                ' Index is typed Int, not Money, matching the Integer parameter of the typed
                ' Update overload.
                cmdToExecute.Parameters.Add("@fldMSAMuscleIndex", SqlDbType.Int).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleIndex)

                cmdToExecute.Parameters.Add("@fldMSAMuscleBaseSSB", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleBaseSSB)

                cmdToExecute.Parameters.Add("@fldMSAMuscleBaseYAK", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleBaseYAK)

                ' The affected-row count is discarded. Success means only that the server raised
                ' no error.
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A ThreadAbortException is rethrown unwrapped so that callers handling thread aborts
            ' still see the original type. Without this clause, the general handler below would
            ' wrap it.
            Throw
        Catch ex As Exception
            ' Any other failure becomes an ApplicationException. Its message starts with the
            ' method label and the table name and appends the original message, and the original
            ' exception stays available as InnerException.
            Throw New ApplicationException("clsDbMSAMuscle.Insert: Error inserting record to table ""MSAMuscle"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Updates the row identified by strfldMSAMuscleCode from individual typed values. The first 18
    ''' arguments are plain value types and are always written. The last nine are nullable, and any
    ''' argument without a value sets its column to NULL. The code is used only in the WHERE clause,
    ''' so this method cannot change a row's key.
    ''' </summary>
    Friend Shared Sub Update(ByVal strfldMSAMuscleCode As String, ByVal intfldMSAMuscleHAMNo As Integer, ByVal decfldMSAMuscleATH As Decimal, ByVal decfldMSAMuscleTCH As Decimal, ByVal decfldMSAMuscleTSH As Decimal, ByVal decfldMSAMuscleTLH As Decimal, ByVal decfldMSAMuscleTXH As Decimal, ByVal decfldMSAMuscleATA As Decimal, ByVal decfldMSAMuscleTCA As Decimal, ByVal decfldMSAMuscleTSA As Decimal, ByVal decfldMSAMuscleTLA As Decimal, ByVal decfldMSAMuscleTXA As Decimal, ByVal decfldMSAMuscleEPBI As Decimal, ByVal decfldMSAMuscleUOSS As Decimal, ByVal decfldMSAMuscleUMB As Decimal, ByVal decfldMSAMuscleSEX As Decimal, ByVal decfldMSAMuscleMFV As Decimal, ByVal decfldMSAMuscleHGPC As Decimal, ByVal decfldMSAMuscleBaseGRL? As Decimal, ByVal decfldMSAMuscleBaseRST? As Decimal, ByVal decfldMSAMuscleBaseSFR? As Decimal, ByVal decfldMSAMuscleBaseTSL? As Decimal, ByVal decfldMSAMuscleBaseSCT? As Decimal, ByVal decfldMSAMuscleBaseCRN? As Decimal, ByVal intfldMSAMuscleIndex? As Integer, ByVal decfldMSAMuscleBaseSSB? As Decimal, ByVal decfldMSAMuscleBaseYAK? As Decimal)
        Try
            ' The SET list covers every column except the code. If no row has the given code, the
            ' statement affects zero rows and raises no error, so the call silently changes
            ' nothing.
            Dim strUpdate As String = "UPDATE [MSAMuscle] SET [fldMSAMuscleHAMNo] = @fldMSAMuscleHAMNo, [fldMSAMuscleATH] = @fldMSAMuscleATH, [fldMSAMuscleTCH] = @fldMSAMuscleTCH, [fldMSAMuscleTSH] = @fldMSAMuscleTSH, [fldMSAMuscleTLH] = @fldMSAMuscleTLH, [fldMSAMuscleTXH] = @fldMSAMuscleTXH, [fldMSAMuscleATA] = @fldMSAMuscleATA, [fldMSAMuscleTCA] = @fldMSAMuscleTCA, [fldMSAMuscleTSA] = @fldMSAMuscleTSA, [fldMSAMuscleTLA] = @fldMSAMuscleTLA, [fldMSAMuscleTXA] = @fldMSAMuscleTXA, [fldMSAMuscleEPBI] = @fldMSAMuscleEPBI, [fldMSAMuscleUOSS] = @fldMSAMuscleUOSS, [fldMSAMuscleUMB] = @fldMSAMuscleUMB, [fldMSAMuscleSEX] = @fldMSAMuscleSEX, [fldMSAMuscleMFV] = @fldMSAMuscleMFV, [fldMSAMuscleHGPC] = @fldMSAMuscleHGPC, [fldMSAMuscleBaseGRL] = @fldMSAMuscleBaseGRL, [fldMSAMuscleBaseRST] = @fldMSAMuscleBaseRST, [fldMSAMuscleBaseSFR] = @fldMSAMuscleBaseSFR, [fldMSAMuscleBaseTSL] = @fldMSAMuscleBaseTSL, [fldMSAMuscleBaseSCT] = @fldMSAMuscleBaseSCT, [fldMSAMuscleBaseCRN] = @fldMSAMuscleBaseCRN, [fldMSAMuscleIndex] = @fldMSAMuscleIndex, [fldMSAMuscleBaseSSB] = @fldMSAMuscleBaseSSB, [fldMSAMuscleBaseYAK] = @fldMSAMuscleBaseYAK WHERE [fldMSAMuscleCode] = @fldMSAMuscleCode"
            ' Opens a fresh connection from the shared connection string. The update therefore
            ' runs outside any transaction the caller holds, and a rollback of that transaction
            ' does not undo it.
            Using cnConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strUpdate, cnConnection)
                    cmdToExecute.CommandTimeout = 30

                    ' SqlClient binds parameters by name, so the order of these Add calls does not
                    ' need to match the order of the placeholders in the statement.
                    cmdToExecute.Parameters.Add("@fldMSAMuscleCode", SqlDbType.VarChar).Value = strfldMSAMuscleCode

                    ' HAMNo and the Money values below are non-nullable arguments, so each always
                    ' sends a concrete value and can never write NULL.
                    cmdToExecute.Parameters.Add("@fldMSAMuscleHAMNo", SqlDbType.Int).Value = intfldMSAMuscleHAMNo

                    cmdToExecute.Parameters.Add("@fldMSAMuscleATH", SqlDbType.Money).Value = decfldMSAMuscleATH

                    cmdToExecute.Parameters.Add("@fldMSAMuscleTCH", SqlDbType.Money).Value = decfldMSAMuscleTCH

                    cmdToExecute.Parameters.Add("@fldMSAMuscleTSH", SqlDbType.Money).Value = decfldMSAMuscleTSH

                    cmdToExecute.Parameters.Add("@fldMSAMuscleTLH", SqlDbType.Money).Value = decfldMSAMuscleTLH

                    cmdToExecute.Parameters.Add("@fldMSAMuscleTXH", SqlDbType.Money).Value = decfldMSAMuscleTXH

                    cmdToExecute.Parameters.Add("@fldMSAMuscleATA", SqlDbType.Money).Value = decfldMSAMuscleATA

                    cmdToExecute.Parameters.Add("@fldMSAMuscleTCA", SqlDbType.Money).Value = decfldMSAMuscleTCA

                    cmdToExecute.Parameters.Add("@fldMSAMuscleTSA", SqlDbType.Money).Value = decfldMSAMuscleTSA

                    cmdToExecute.Parameters.Add("@fldMSAMuscleTLA", SqlDbType.Money).Value = decfldMSAMuscleTLA

                    cmdToExecute.Parameters.Add("@fldMSAMuscleTXA", SqlDbType.Money).Value = decfldMSAMuscleTXA

                    cmdToExecute.Parameters.Add("@fldMSAMuscleEPBI", SqlDbType.Money).Value = decfldMSAMuscleEPBI

                    cmdToExecute.Parameters.Add("@fldMSAMuscleUOSS", SqlDbType.Money).Value = decfldMSAMuscleUOSS

                    cmdToExecute.Parameters.Add("@fldMSAMuscleUMB", SqlDbType.Money).Value = decfldMSAMuscleUMB

                    cmdToExecute.Parameters.Add("@fldMSAMuscleSEX", SqlDbType.Money).Value = decfldMSAMuscleSEX

                    cmdToExecute.Parameters.Add("@fldMSAMuscleMFV", SqlDbType.Money).Value = decfldMSAMuscleMFV

                    cmdToExecute.Parameters.Add("@fldMSAMuscleHGPC", SqlDbType.Money).Value = decfldMSAMuscleHGPC

                    ' A nullable argument with no value is sent as DBNull.Value, which stores NULL
                    ' in the column. For example, passing Nothing for decfldMSAMuscleBaseGRL
                    ' writes NULL, while passing 12.5D writes 12.5.
                    If Not decfldMSAMuscleBaseGRL.HasValue Then
                        cmdToExecute.Parameters.Add("@fldMSAMuscleBaseGRL", SqlDbType.Money).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldMSAMuscleBaseGRL", SqlDbType.Money).Value = decfldMSAMuscleBaseGRL
                    End If

                    ' Same Nothing-to-NULL rule as BaseGRL, applied to BaseRST.
                    If Not decfldMSAMuscleBaseRST.HasValue Then
                        cmdToExecute.Parameters.Add("@fldMSAMuscleBaseRST", SqlDbType.Money).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldMSAMuscleBaseRST", SqlDbType.Money).Value = decfldMSAMuscleBaseRST
                    End If

                    ' Same Nothing-to-NULL rule, applied to BaseSFR.
                    If Not decfldMSAMuscleBaseSFR.HasValue Then
                        cmdToExecute.Parameters.Add("@fldMSAMuscleBaseSFR", SqlDbType.Money).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldMSAMuscleBaseSFR", SqlDbType.Money).Value = decfldMSAMuscleBaseSFR
                    End If

                    ' Same Nothing-to-NULL rule, applied to BaseTSL.
                    If Not decfldMSAMuscleBaseTSL.HasValue Then
                        cmdToExecute.Parameters.Add("@fldMSAMuscleBaseTSL", SqlDbType.Money).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldMSAMuscleBaseTSL", SqlDbType.Money).Value = decfldMSAMuscleBaseTSL
                    End If

                    ' Same Nothing-to-NULL rule, applied to BaseSCT.
                    If Not decfldMSAMuscleBaseSCT.HasValue Then
                        cmdToExecute.Parameters.Add("@fldMSAMuscleBaseSCT", SqlDbType.Money).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldMSAMuscleBaseSCT", SqlDbType.Money).Value = decfldMSAMuscleBaseSCT
                    End If

                    ' Same Nothing-to-NULL rule, applied to BaseCRN.
                    If Not decfldMSAMuscleBaseCRN.HasValue Then
                        cmdToExecute.Parameters.Add("@fldMSAMuscleBaseCRN", SqlDbType.Money).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldMSAMuscleBaseCRN", SqlDbType.Money).Value = decfldMSAMuscleBaseCRN
                    End If

                    ' Index follows the same rule as an Int column. Passing Nothing for
                    ' intfldMSAMuscleIndex writes NULL, while passing 3 writes 3.
                    If Not intfldMSAMuscleIndex.HasValue Then
                        cmdToExecute.Parameters.Add("@fldMSAMuscleIndex", SqlDbType.Int).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldMSAMuscleIndex", SqlDbType.Int).Value = intfldMSAMuscleIndex
                    End If

                    ' Same Nothing-to-NULL rule, applied to BaseSSB.
                    If Not decfldMSAMuscleBaseSSB.HasValue Then
                        cmdToExecute.Parameters.Add("@fldMSAMuscleBaseSSB", SqlDbType.Money).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldMSAMuscleBaseSSB", SqlDbType.Money).Value = decfldMSAMuscleBaseSSB
                    End If

                    ' Same Nothing-to-NULL rule, applied to BaseYAK, the last column in the
                    ' statement.
                    If Not decfldMSAMuscleBaseYAK.HasValue Then
                        cmdToExecute.Parameters.Add("@fldMSAMuscleBaseYAK", SqlDbType.Money).Value = DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldMSAMuscleBaseYAK", SqlDbType.Money).Value = decfldMSAMuscleBaseYAK
                    End If

                    ' Runs the update with the connection opened above. The affected-row count is
                    ' discarded, so a code that matches no row still counts as success.
                    cmdToExecute.ExecuteNonQuery()
                End Using
                ' This explicit Close runs only when no exception occurred. On a failure, leaving
                ' the Using block disposes the connection, which closes it too.
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped, as it does in the insert.
            Throw
        Catch ex As Exception
            ' Other failures are wrapped with the Update label and the table name, and the
            ' original exception is kept as InnerException.
            Throw New ApplicationException("clsDbMSAMuscle.Update: Error updating record in table ""MSAMuscle"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates the row whose code equals the code held in drRow, taking every value from that row.
    ''' It sends the same statement as the typed overload but has no HasValue checks: each column
    ''' receives exactly the object the row's indexer returns. Like the typed overload, it opens its
    ''' own connection and runs outside any caller transaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDbMSAMuscle.clsDrMSAMuscle)
        Try
            ' Same statement text as the typed overload. The row's code selects the target row and
            ' is never written, so changing the code in drRow retargets the update instead of
            ' renaming the row.
            Dim strUpdate As String = "UPDATE [MSAMuscle] SET [fldMSAMuscleHAMNo] = @fldMSAMuscleHAMNo, [fldMSAMuscleATH] = @fldMSAMuscleATH, [fldMSAMuscleTCH] = @fldMSAMuscleTCH, [fldMSAMuscleTSH] = @fldMSAMuscleTSH, [fldMSAMuscleTLH] = @fldMSAMuscleTLH, [fldMSAMuscleTXH] = @fldMSAMuscleTXH, [fldMSAMuscleATA] = @fldMSAMuscleATA, [fldMSAMuscleTCA] = @fldMSAMuscleTCA, [fldMSAMuscleTSA] = @fldMSAMuscleTSA, [fldMSAMuscleTLA] = @fldMSAMuscleTLA, [fldMSAMuscleTXA] = @fldMSAMuscleTXA, [fldMSAMuscleEPBI] = @fldMSAMuscleEPBI, [fldMSAMuscleUOSS] = @fldMSAMuscleUOSS, [fldMSAMuscleUMB] = @fldMSAMuscleUMB, [fldMSAMuscleSEX] = @fldMSAMuscleSEX, [fldMSAMuscleMFV] = @fldMSAMuscleMFV, [fldMSAMuscleHGPC] = @fldMSAMuscleHGPC, [fldMSAMuscleBaseGRL] = @fldMSAMuscleBaseGRL, [fldMSAMuscleBaseRST] = @fldMSAMuscleBaseRST, [fldMSAMuscleBaseSFR] = @fldMSAMuscleBaseSFR, [fldMSAMuscleBaseTSL] = @fldMSAMuscleBaseTSL, [fldMSAMuscleBaseSCT] = @fldMSAMuscleBaseSCT, [fldMSAMuscleBaseCRN] = @fldMSAMuscleBaseCRN, [fldMSAMuscleIndex] = @fldMSAMuscleIndex, [fldMSAMuscleBaseSSB] = @fldMSAMuscleBaseSSB, [fldMSAMuscleBaseYAK] = @fldMSAMuscleBaseYAK WHERE [fldMSAMuscleCode] = @fldMSAMuscleCode"
            ' A separate connection per call. Calling this for many rows opens one connection per
            ' row.
            Using cnConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()
                ' The command is created without a transaction, so it commits independently of any
                ' work still pending on another connection.
                Using cmdToExecute As SqlCommand = New SqlCommand(strUpdate, cnConnection)
                    cmdToExecute.CommandTimeout = 30

                    ' The code taken from drRow is the WHERE key. If it matches no stored row,
                    ' nothing is updated and no error is raised.
                    cmdToExecute.Parameters.Add("@fldMSAMuscleCode", SqlDbType.VarChar).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleCode)

                    ' Values are read by field-name constant, the same way the insert reads them.
                    ' A row filled for the insert can therefore be passed here unchanged.
                    cmdToExecute.Parameters.Add("@fldMSAMuscleHAMNo", SqlDbType.Int).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleHAMNo)

                    cmdToExecute.Parameters.Add("@fldMSAMuscleATH", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleATH)

                    cmdToExecute.Parameters.Add("@fldMSAMuscleTCH", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleTCH)

                    cmdToExecute.Parameters.Add("@fldMSAMuscleTSH", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleTSH)

                    cmdToExecute.Parameters.Add("@fldMSAMuscleTLH", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleTLH)

                    cmdToExecute.Parameters.Add("@fldMSAMuscleTXH", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleTXH)

                    cmdToExecute.Parameters.Add("@fldMSAMuscleATA", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleATA)

                    cmdToExecute.Parameters.Add("@fldMSAMuscleTCA", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleTCA)

                    cmdToExecute.Parameters.Add("@fldMSAMuscleTSA", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleTSA)

                    cmdToExecute.Parameters.Add("@fldMSAMuscleTLA", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleTLA)

                    cmdToExecute.Parameters.Add("@fldMSAMuscleTXA", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleTXA)

                    cmdToExecute.Parameters.Add("@fldMSAMuscleEPBI", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleEPBI)

                    cmdToExecute.Parameters.Add("@fldMSAMuscleUOSS", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleUOSS)

                    cmdToExecute.Parameters.Add("@fldMSAMuscleUMB", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleUMB)

                    cmdToExecute.Parameters.Add("@fldMSAMuscleSEX", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleSEX)

                    cmdToExecute.Parameters.Add("@fldMSAMuscleMFV", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleMFV)

                    cmdToExecute.Parameters.Add("@fldMSAMuscleHGPC", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleHGPC)

                    ' Unlike the typed overload, the nullable columns get no special handling
                    ' here. A DBNull in the row is sent as is and stores NULL.
                    cmdToExecute.Parameters.Add("@fldMSAMuscleBaseGRL", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleBaseGRL)

                    cmdToExecute.Parameters.Add("@fldMSAMuscleBaseRST", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleBaseRST)

                    cmdToExecute.Parameters.Add("@fldMSAMuscleBaseSFR", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleBaseSFR)

                    cmdToExecute.Parameters.Add("@fldMSAMuscleBaseTSL", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleBaseTSL)

                    cmdToExecute.Parameters.Add("@fldMSAMuscleBaseSCT", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleBaseSCT)

                    cmdToExecute.Parameters.Add("@fldMSAMuscleBaseCRN", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleBaseCRN)

                    ' Index is sent as Int, the same as in the insert and the typed update.
                    cmdToExecute.Parameters.Add("@fldMSAMuscleIndex", SqlDbType.Int).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleIndex)

                    cmdToExecute.Parameters.Add("@fldMSAMuscleBaseSSB", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleBaseSSB)

                    cmdToExecute.Parameters.Add("@fldMSAMuscleBaseYAK", SqlDbType.Money).Value = drRow(clsDbMSAMuscle.FieldNamefldMSAMuscleBaseYAK)

                    ' The affected-row count is ignored here as well.
                    cmdToExecute.ExecuteNonQuery()
                End Using
                ' Closes after a successful update. On failure, the Using block's disposal closes
                ' the connection instead.
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts propagate unchanged, as in the other two methods.
            Throw
        Catch ex As Exception
            ' Same wrapping as the typed overload, so callers cannot tell from the exception alone
            ' which update overload failed.
            Throw New ApplicationException("clsDbMSAMuscle.Update: Error updating record in table ""MSAMuscle"": " & ex.Message, ex)
        End Try
    End Sub

End Class
