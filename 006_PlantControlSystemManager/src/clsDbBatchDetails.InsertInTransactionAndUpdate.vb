' Writes rows of the BatchDetails table in SQL Server. It has one insert that runs inside a
' caller's transaction and several Update overloads that set either every non-key column or only
' caller-chosen columns of the row whose fldBatchDetailsID matches. Overloads without a connection
' argument open, use and dispose their own connection from Connection.PcsConnectionString, while
' overloads taking scConnection need it already open and leave it open. Values come either from a
' clsDrBatchDetails row read through the FieldName constants or from typed arguments. Every method
' rethrows ThreadAbortException unchanged and wraps any other failure in an ApplicationException
' that keeps the original as InnerException.
Partial Friend NotInheritable Class clsDbBatchDetails

    ''' <summary>
    ''' Inserts one row, including the key fldBatchDetailsID taken from drRow, so the caller must
    ''' supply that key and nothing here generates it. scConnection must already be open and
    ''' stTransaction must belong to it. Committing or rolling back is left entirely to the caller.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDrBatchDetails)
        Try
            Dim strSQL As String
            strSQL = "INSERT INTO [BatchDetails] ([fldBatchDetailsID], [fldBatchDetailsDate], [fldKillNumber], [fldSizeID], [fldBatchDetailsWeight], [fldBatchID], [fldBatchDetailsPrice], [fldBatchDetailsKillFee], [fldBatchDetailsBoningFee], [fldBatchDetailsHideRabate], [fldBatchDetailsOffalCharge], [BatchDetailsStatus], [BatchDetailsHotWgt]) VALUES (@fldBatchDetailsID, @fldBatchDetailsDate, @fldKillNumber, @fldSizeID, @fldBatchDetailsWeight, @fldBatchID, @fldBatchDetailsPrice, @fldBatchDetailsKillFee, @fldBatchDetailsBoningFee, @fldBatchDetailsHideRabate, @fldBatchDetailsOffalCharge, @BatchDetailsStatus, @BatchDetailsHotWgt)"
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' Each value is assigned exactly as the row's indexer returns it, so no
                ' Nothing-to-DBNull conversion happens here, unlike the typed Update overloads.
                scCommand.Parameters.Add("@fldBatchDetailsID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchDetailsID)
                scCommand.Parameters.Add("@fldBatchDetailsDate", SqlDbType.DateTime).Value = drRow(FieldNamefldBatchDetailsDate)
                scCommand.Parameters.Add("@fldKillNumber", SqlDbType.BigInt).Value = drRow(FieldNamefldKillNumber)
                scCommand.Parameters.Add("@fldSizeID", SqlDbType.BigInt).Value = drRow(FieldNamefldSizeID)
                ' The weight is sent as Money, which stores four decimal places, while the other
                ' numeric columns use Decimal.
                scCommand.Parameters.Add("@fldBatchDetailsWeight", SqlDbType.Money).Value = drRow(FieldNamefldBatchDetailsWeight)
                scCommand.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchID)
                ' No Precision or Scale is set on the Decimal parameters, so SqlClient infers them
                ' from each value it is given.
                scCommand.Parameters.Add("@fldBatchDetailsPrice", SqlDbType.Decimal).Value = drRow(FieldNamefldBatchDetailsPrice)
                scCommand.Parameters.Add("@fldBatchDetailsKillFee", SqlDbType.Decimal).Value = drRow(FieldNamefldBatchDetailsKillFee)
                scCommand.Parameters.Add("@fldBatchDetailsBoningFee", SqlDbType.Decimal).Value = drRow(FieldNamefldBatchDetailsBoningFee)
                scCommand.Parameters.Add("@fldBatchDetailsHideRabate", SqlDbType.Decimal).Value = drRow(FieldNamefldBatchDetailsHideRabate)
                scCommand.Parameters.Add("@fldBatchDetailsOffalCharge", SqlDbType.Decimal).Value = drRow(FieldNamefldBatchDetailsOffalCharge)
                ' No Size is given, so SqlClient sizes the NVarChar parameter from the length of
                ' the value.
                scCommand.Parameters.Add("@BatchDetailsStatus", SqlDbType.NVarChar).Value = drRow(FieldNameBatchDetailsStatus)
                scCommand.Parameters.Add("@BatchDetailsHotWgt", SqlDbType.Decimal).Value = drRow(FieldNameBatchDetailsHotWgt)
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' This clause must stay before the general Exception clause, because that clause would
            ' otherwise match the abort first. Here the abort propagates as itself rather than
            ' being wrapped in an ApplicationException.
            Throw
        Catch ex As Exception
            ' Nothing here rolls back stTransaction after a failure; the caller sees the wrapped
            ' exception and decides what to do with the transaction.
            Throw New ApplicationException("clsDbBatchDetails.Insert: Error inserting record to table ""BatchDetails"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites every non-key column of the row identified by lngfldBatchDetailsID, using a
    ''' connection it opens itself and no transaction. Only the three nullable arguments can write
    ''' NULL; all other arguments are always written as values. If no row has that ID, zero rows
    ''' change and no error is raised.
    ''' </summary>
    Friend Shared Sub Update(ByVal lngfldBatchDetailsID As Long, ByVal dtfldBatchDetailsDate As Date, ByVal lngfldKillNumber As Long, ByVal lngfldSizeID As Long, ByVal decfldBatchDetailsWeight As Decimal, ByVal lngfldBatchID As Long, ByVal decfldBatchDetailsPrice As Decimal, ByVal decfldBatchDetailsKillFee As Decimal, ByVal decfldBatchDetailsBoningFee As Decimal, ByVal decfldBatchDetailsHideRabate As Decimal, ByVal decfldBatchDetailsOffalCharge As Decimal?, ByVal strBatchDetailsStatus As String, ByVal decBatchDetailsHotWgt As Decimal?)
        Try
            Dim strSQL As String
            ' The ID appears only in the WHERE clause, so this statement can never change a row's
            ' key.
            strSQL = "UPDATE [BatchDetails] SET [fldBatchDetailsDate] = @fldBatchDetailsDate, [fldKillNumber] = @fldKillNumber, [fldSizeID] = @fldSizeID, [fldBatchDetailsWeight] = @fldBatchDetailsWeight, [fldBatchID] = @fldBatchID, [fldBatchDetailsPrice] = @fldBatchDetailsPrice, [fldBatchDetailsKillFee] = @fldBatchDetailsKillFee, [fldBatchDetailsBoningFee] = @fldBatchDetailsBoningFee, [fldBatchDetailsHideRabate] = @fldBatchDetailsHideRabate, [fldBatchDetailsOffalCharge] = @fldBatchDetailsOffalCharge, [BatchDetailsStatus] = @BatchDetailsStatus, [BatchDetailsHotWgt] = @BatchDetailsHotWgt WHERE [fldBatchDetailsID] = @fldBatchDetailsID"
            ' A new connection per call means this update cannot join any transaction the caller
            ' has open elsewhere.
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.Add("@fldBatchDetailsID", SqlDbType.BigInt).Value = lngfldBatchDetailsID
                    scCommand.Parameters.Add("@fldBatchDetailsDate", SqlDbType.DateTime).Value = dtfldBatchDetailsDate
                    scCommand.Parameters.Add("@fldKillNumber", SqlDbType.BigInt).Value = lngfldKillNumber
                    scCommand.Parameters.Add("@fldSizeID", SqlDbType.BigInt).Value = lngfldSizeID
                    ' Money keeps four decimal places, matching the insert's treatment of the
                    ' weight.
                    scCommand.Parameters.Add("@fldBatchDetailsWeight", SqlDbType.Money).Value = decfldBatchDetailsWeight
                    scCommand.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = lngfldBatchID
                    scCommand.Parameters.Add("@fldBatchDetailsPrice", SqlDbType.Decimal).Value = decfldBatchDetailsPrice
                    scCommand.Parameters.Add("@fldBatchDetailsKillFee", SqlDbType.Decimal).Value = decfldBatchDetailsKillFee
                    scCommand.Parameters.Add("@fldBatchDetailsBoningFee", SqlDbType.Decimal).Value = decfldBatchDetailsBoningFee
                    scCommand.Parameters.Add("@fldBatchDetailsHideRabate", SqlDbType.Decimal).Value = decfldBatchDetailsHideRabate
                    ' A Nullable with no value boxes to Nothing, and SqlClient treats a parameter
                    ' whose Value is Nothing as not supplied. DBNull is therefore set explicitly
                    ' so the column is written as NULL.
                    If Not decfldBatchDetailsOffalCharge.HasValue Then
                        scCommand.Parameters.Add("@fldBatchDetailsOffalCharge", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldBatchDetailsOffalCharge", SqlDbType.Decimal).Value = decfldBatchDetailsOffalCharge
                    End If
                    ' Only Nothing becomes NULL; an empty string is written as an empty string.
                    If strBatchDetailsStatus Is Nothing Then
                        scCommand.Parameters.Add("@BatchDetailsStatus", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@BatchDetailsStatus", SqlDbType.NVarChar).Value = strBatchDetailsStatus
                    End If
                    ' Same NULL mapping as the offal charge: no value means the hot weight column
                    ' becomes NULL.
                    If Not decBatchDetailsHotWgt.HasValue Then
                        scCommand.Parameters.Add("@BatchDetailsHotWgt", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@BatchDetailsHotWgt", SqlDbType.Decimal).Value = decBatchDetailsHotWgt
                    End If
                    ' The affected-row count is discarded, so a missing ID goes unnoticed by the
                    ' caller.
                    scCommand.ExecuteNonQuery()
                End Using
                ' The explicit Close runs only on success; on an exception the Using block still
                ' disposes, and so closes, the connection.
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The wrapped message is the same across the Update overloads, so the stack trace is
            ' needed to tell which overload failed.
            Throw New ApplicationException("clsDbBatchDetails.Update: Error updating record in table ""BatchDetails"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same full-column update as the typed overload, but every value, including the key that
    ''' selects the target row, is read from drRow on a connection opened for this call.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDrBatchDetails)
        Try
            Dim strSQL As String
            strSQL = "UPDATE [BatchDetails] SET [fldBatchDetailsDate] = @fldBatchDetailsDate, [fldKillNumber] = @fldKillNumber, [fldSizeID] = @fldSizeID, [fldBatchDetailsWeight] = @fldBatchDetailsWeight, [fldBatchID] = @fldBatchID, [fldBatchDetailsPrice] = @fldBatchDetailsPrice, [fldBatchDetailsKillFee] = @fldBatchDetailsKillFee, [fldBatchDetailsBoningFee] = @fldBatchDetailsBoningFee, [fldBatchDetailsHideRabate] = @fldBatchDetailsHideRabate, [fldBatchDetailsOffalCharge] = @fldBatchDetailsOffalCharge, [BatchDetailsStatus] = @BatchDetailsStatus, [BatchDetailsHotWgt] = @BatchDetailsHotWgt WHERE [fldBatchDetailsID] = @fldBatchDetailsID"
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The row's ID value is used only in WHERE, so changing it in drRow redirects
                    ' the update to a different record rather than rekeying the current one.
                    scCommand.Parameters.Add("@fldBatchDetailsID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchDetailsID)
                    scCommand.Parameters.Add("@fldBatchDetailsDate", SqlDbType.DateTime).Value = drRow(FieldNamefldBatchDetailsDate)
                    scCommand.Parameters.Add("@fldKillNumber", SqlDbType.BigInt).Value = drRow(FieldNamefldKillNumber)
                    scCommand.Parameters.Add("@fldSizeID", SqlDbType.BigInt).Value = drRow(FieldNamefldSizeID)
                    scCommand.Parameters.Add("@fldBatchDetailsWeight", SqlDbType.Money).Value = drRow(FieldNamefldBatchDetailsWeight)
                    scCommand.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchID)
                    scCommand.Parameters.Add("@fldBatchDetailsPrice", SqlDbType.Decimal).Value = drRow(FieldNamefldBatchDetailsPrice)
                    scCommand.Parameters.Add("@fldBatchDetailsKillFee", SqlDbType.Decimal).Value = drRow(FieldNamefldBatchDetailsKillFee)
                    scCommand.Parameters.Add("@fldBatchDetailsBoningFee", SqlDbType.Decimal).Value = drRow(FieldNamefldBatchDetailsBoningFee)
                    scCommand.Parameters.Add("@fldBatchDetailsHideRabate", SqlDbType.Decimal).Value = drRow(FieldNamefldBatchDetailsHideRabate)
                    ' Unlike the typed overload there is no HasValue check here; whatever the row
                    ' returns for these columns is sent unchanged.
                    scCommand.Parameters.Add("@fldBatchDetailsOffalCharge", SqlDbType.Decimal).Value = drRow(FieldNamefldBatchDetailsOffalCharge)
                    scCommand.Parameters.Add("@BatchDetailsStatus", SqlDbType.NVarChar).Value = drRow(FieldNameBatchDetailsStatus)
                    scCommand.Parameters.Add("@BatchDetailsHotWgt", SqlDbType.Decimal).Value = drRow(FieldNameBatchDetailsHotWgt)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchDetails.Update: Error updating record in table ""BatchDetails"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub Update(ByVal lngfldBatchDetailsID As Long, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Dim strSQL As String
        Dim lstrColumns As New List(Of String)
        Try
            ' With no parameters the loop adds nothing, String.Join returns an empty string, and
            ' the SQL becomes SET followed directly by WHERE. The server rejects that syntax, and
            ' the error surfaces as the wrapped ApplicationException.
            For Each sp As SqlClient.SqlParameter In aspParams
                ' The leading '@' is required because the same name serves as both the placeholder
                ' and, once trimmed, the column name. This throw sits inside the Try, so the
                ' general catch wraps it again behind the clsDbBatchDetails.Update prefix.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' The trimmed name is used verbatim as the column, so it must match a BatchDetails
                ' column exactly. A caller parameter named @fldBatchDetailsID would duplicate the
                ' key parameter added below, and the command would fail.
                lstrColumns.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " & sp.ParameterName)
            Next
            strSQL = "UPDATE [BatchDetails] SET " & String.Join(", ", lstrColumns.ToArray) & " WHERE [fldBatchDetailsID] = @fldBatchDetailsID"
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.Add("@fldBatchDetailsID", SqlDbType.BigInt).Value = lngfldBatchDetailsID
                    ' The caller's own SqlParameter objects are attached. SqlClient refuses a
                    ' parameter that already belongs to another command's collection, so fresh
                    ' instances are needed for each call.
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchDetails.Update: Error updating record in table ""BatchDetails"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Full-column update on a connection the caller has already opened; the connection is left
    ''' open afterwards. No transaction argument exists, so if the connection has an active local
    ''' transaction, ADO.NET requires the command's Transaction to be set and ExecuteNonQuery throws
    ''' instead.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldBatchDetailsID As Long, ByVal dtfldBatchDetailsDate As Date, ByVal lngfldKillNumber As Long, ByVal lngfldSizeID As Long, ByVal decfldBatchDetailsWeight As Decimal, ByVal lngfldBatchID As Long, ByVal decfldBatchDetailsPrice As Decimal, ByVal decfldBatchDetailsKillFee As Decimal, ByVal decfldBatchDetailsBoningFee As Decimal, ByVal decfldBatchDetailsHideRabate As Decimal, ByVal decfldBatchDetailsOffalCharge As Decimal?, ByVal strBatchDetailsStatus As String, ByVal decBatchDetailsHotWgt As Decimal?)
        Try
            Dim strSQL As String
            strSQL = "UPDATE [BatchDetails] SET [fldBatchDetailsDate] = @fldBatchDetailsDate, [fldKillNumber] = @fldKillNumber, [fldSizeID] = @fldSizeID, [fldBatchDetailsWeight] = @fldBatchDetailsWeight, [fldBatchID] = @fldBatchID, [fldBatchDetailsPrice] = @fldBatchDetailsPrice, [fldBatchDetailsKillFee] = @fldBatchDetailsKillFee, [fldBatchDetailsBoningFee] = @fldBatchDetailsBoningFee, [fldBatchDetailsHideRabate] = @fldBatchDetailsHideRabate, [fldBatchDetailsOffalCharge] = @fldBatchDetailsOffalCharge, [BatchDetailsStatus] = @BatchDetailsStatus, [BatchDetailsHotWgt] = @BatchDetailsHotWgt WHERE [fldBatchDetailsID] = @fldBatchDetailsID"
            ' The command is built without a transaction, which is why the overload cannot run
            ' inside one on this connection.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldBatchDetailsID", SqlDbType.BigInt).Value = lngfldBatchDetailsID
                scCommand.Parameters.Add("@fldBatchDetailsDate", SqlDbType.DateTime).Value = dtfldBatchDetailsDate
                scCommand.Parameters.Add("@fldKillNumber", SqlDbType.BigInt).Value = lngfldKillNumber
                scCommand.Parameters.Add("@fldSizeID", SqlDbType.BigInt).Value = lngfldSizeID
                scCommand.Parameters.Add("@fldBatchDetailsWeight", SqlDbType.Money).Value = decfldBatchDetailsWeight
                scCommand.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = lngfldBatchID
                scCommand.Parameters.Add("@fldBatchDetailsPrice", SqlDbType.Decimal).Value = decfldBatchDetailsPrice
                scCommand.Parameters.Add("@fldBatchDetailsKillFee", SqlDbType.Decimal).Value = decfldBatchDetailsKillFee
                scCommand.Parameters.Add("@fldBatchDetailsBoningFee", SqlDbType.Decimal).Value = decfldBatchDetailsBoningFee
                scCommand.Parameters.Add("@fldBatchDetailsHideRabate", SqlDbType.Decimal).Value = decfldBatchDetailsHideRabate
                ' Same DBNull mapping as the self-connecting typed overload, because a valueless
                ' Nullable would otherwise leave the parameter unsupplied.
                If Not decfldBatchDetailsOffalCharge.HasValue Then
                    scCommand.Parameters.Add("@fldBatchDetailsOffalCharge", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldBatchDetailsOffalCharge", SqlDbType.Decimal).Value = decfldBatchDetailsOffalCharge
                End If
                ' Nothing maps to NULL, while an empty string is still written as a value.
                If strBatchDetailsStatus Is Nothing Then
                    scCommand.Parameters.Add("@BatchDetailsStatus", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@BatchDetailsStatus", SqlDbType.NVarChar).Value = strBatchDetailsStatus
                End If
                If Not decBatchDetailsHotWgt.HasValue Then
                    scCommand.Parameters.Add("@BatchDetailsHotWgt", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@BatchDetailsHotWgt", SqlDbType.Decimal).Value = decBatchDetailsHotWgt
                End If
                ' Only the command is disposed here; the caller keeps ownership of scConnection
                ' and must close it.
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchDetails.Update: Error updating record in table ""BatchDetails"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based full-column update on the caller's open connection. It has the same key-from-row
    ''' rule and the same transaction restriction as the other connection-taking overloads.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDrBatchDetails)
        Try
            Dim strSQL As String
            strSQL = "UPDATE [BatchDetails] SET [fldBatchDetailsDate] = @fldBatchDetailsDate, [fldKillNumber] = @fldKillNumber, [fldSizeID] = @fldSizeID, [fldBatchDetailsWeight] = @fldBatchDetailsWeight, [fldBatchID] = @fldBatchID, [fldBatchDetailsPrice] = @fldBatchDetailsPrice, [fldBatchDetailsKillFee] = @fldBatchDetailsKillFee, [fldBatchDetailsBoningFee] = @fldBatchDetailsBoningFee, [fldBatchDetailsHideRabate] = @fldBatchDetailsHideRabate, [fldBatchDetailsOffalCharge] = @fldBatchDetailsOffalCharge, [BatchDetailsStatus] = @BatchDetailsStatus, [BatchDetailsHotWgt] = @BatchDetailsHotWgt WHERE [fldBatchDetailsID] = @fldBatchDetailsID"
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The WHERE key comes from the row, so the row must carry the ID of an existing
                ' record for anything to change.
                scCommand.Parameters.Add("@fldBatchDetailsID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchDetailsID)
                scCommand.Parameters.Add("@fldBatchDetailsDate", SqlDbType.DateTime).Value = drRow(FieldNamefldBatchDetailsDate)
                scCommand.Parameters.Add("@fldKillNumber", SqlDbType.BigInt).Value = drRow(FieldNamefldKillNumber)
                scCommand.Parameters.Add("@fldSizeID", SqlDbType.BigInt).Value = drRow(FieldNamefldSizeID)
                scCommand.Parameters.Add("@fldBatchDetailsWeight", SqlDbType.Money).Value = drRow(FieldNamefldBatchDetailsWeight)
                scCommand.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchID)
                scCommand.Parameters.Add("@fldBatchDetailsPrice", SqlDbType.Decimal).Value = drRow(FieldNamefldBatchDetailsPrice)
                scCommand.Parameters.Add("@fldBatchDetailsKillFee", SqlDbType.Decimal).Value = drRow(FieldNamefldBatchDetailsKillFee)
                scCommand.Parameters.Add("@fldBatchDetailsBoningFee", SqlDbType.Decimal).Value = drRow(FieldNamefldBatchDetailsBoningFee)
                scCommand.Parameters.Add("@fldBatchDetailsHideRabate", SqlDbType.Decimal).Value = drRow(FieldNamefldBatchDetailsHideRabate)
                scCommand.Parameters.Add("@fldBatchDetailsOffalCharge", SqlDbType.Decimal).Value = drRow(FieldNamefldBatchDetailsOffalCharge)
                scCommand.Parameters.Add("@BatchDetailsStatus", SqlDbType.NVarChar).Value = drRow(FieldNameBatchDetailsStatus)
                scCommand.Parameters.Add("@BatchDetailsHotWgt", SqlDbType.Decimal).Value = drRow(FieldNameBatchDetailsHotWgt)
                ' The affected-row count is ignored, so zero rows updated looks the same as
                ' success.
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchDetails.Update: Error updating record in table ""BatchDetails"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldBatchDetailsID As Long, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Dim strSQL As String
        Dim lstrColumns As New List(Of String)
        Try
            ' An empty aspParams again yields an invalid SET clause, which fails at execution and
            ' is wrapped.
            For Each sp As SqlClient.SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                lstrColumns.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " & sp.ParameterName)
            Next
            ' For parameters @fldBatchDetailsPrice and @BatchDetailsStatus the clause becomes SET
            ' [fldBatchDetailsPrice] = @fldBatchDetailsPrice, [BatchDetailsStatus] =
            ' @BatchDetailsStatus, in the order the parameters were passed.
            strSQL = "UPDATE [BatchDetails] SET " & String.Join(", ", lstrColumns.ToArray) & " WHERE [fldBatchDetailsID] = @fldBatchDetailsID"
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldBatchDetailsID", SqlDbType.BigInt).Value = lngfldBatchDetailsID
                ' The key parameter is added before the caller's parameters, so a caller-supplied
                ' duplicate of it collides rather than replacing it.
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The connection is not closed on failure; the caller still owns it and must clean it
            ' up.
            Throw New ApplicationException("clsDbBatchDetails.Update: Error updating record in table ""BatchDetails"": " & ex.Message, ex)
        End Try
    End Sub

End Class
