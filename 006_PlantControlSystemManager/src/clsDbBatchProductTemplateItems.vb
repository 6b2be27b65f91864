' Writes rows of the BatchProductTemplateItems table through parameterized INSERT and UPDATE
' statements, one row per call. Each operation has overloads for three connection styles: some
' open and close their own connection from modGlobals.Connection.PcsConnectionString, some run on
' a caller's connection, which must already be open and is left open, and some also enlist in a
' caller's SqlTransaction. Values arrive either as typed arguments or from a
' clsDrBatchProductTemplateItems row, read through the column-name constants declared at the top
' of the class. A row is identified by the pair fldBatchProductTemplateID and
' fldBatchProductTemplateDetailsID, and updates rewrite the other columns. Every failure except
' ThreadAbortException reaches the caller wrapped in an ApplicationException that keeps the
' original as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbBatchProductTemplateItems

    ''' <summary>
    ''' Column names paired with their SQL types; the names are the keys the row-based overloads use
    ''' to read values out of the data row, so each must match the row's column names exactly.
    ''' </summary>
    Public Const FieldNamefldBatchProductTemplateID As String = "fldBatchProductTemplateID"
    ''' <summary>
    ''' BigInt is a 64-bit integer, which is why the typed overloads take both key columns as Long.
    ''' </summary>
    Public Const FieldTypefldBatchProductTemplateID As SqlDbType = SqlDbType.BigInt
    Public Const FieldNamefldBatchProductTemplateDetailsID As String = "fldBatchProductTemplateDetailsID"
    Public Const FieldTypefldBatchProductTemplateDetailsID As SqlDbType = SqlDbType.BigInt
    Public Const FieldNamefldProductCode As String = "fldProductCode"
    Public Const FieldTypefldProductCode As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldBatchProductTemplateQuantity As String = "fldBatchProductTemplateQuantity"
    ''' <summary>
    ''' Quantity and weight use the SQL Server money type, which stores four decimal places, so the
    ''' Decimal arguments keep at most that precision once written.
    ''' </summary>
    Public Const FieldTypefldBatchProductTemplateQuantity As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldBatchProductTemplateWeight As String = "fldBatchProductTemplateWeight"
    Public Const FieldTypefldBatchProductTemplateWeight As SqlDbType = SqlDbType.Money
    ''' <summary>
    ''' The total is the only column whose typed argument is Nullable, so it is the only one the
    ''' typed overloads can deliberately write as NULL.
    ''' </summary>
    Public Const FieldNameBatchProductTemplateItemTotal As String = "BatchProductTemplateItemTotal"
    Public Const FieldTypeBatchProductTemplateItemTotal As SqlDbType = SqlDbType.Decimal


    ''' <summary>
    ''' Inserts one row on a connection of its own, opened here and closed before returning; the
    ''' caller supplies both key values, so nothing is generated or returned.
    ''' </summary>
    Friend Shared Sub Insert( _
                ByVal lngfldBatchProductTemplateID As Long, _
                ByVal lngfldBatchProductTemplateDetailsID As Long, _
                ByVal strfldProductCode As String, _
                ByVal decfldBatchProductTemplateQuantity As Decimal, _
                ByVal decfldBatchProductTemplateWeight As Decimal, _
                ByVal decBatchProductTemplateItemTotal As System.Nullable(Of Decimal) _
            )

        ' Any error from opening, building or executing is caught below and rewrapped with the
        ' table name.
        Try

            ' assign the query
            Const strInsertQuery As String = "INSERT INTO [BatchProductTemplateItems] ([fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal]) VALUES (@fldBatchProductTemplateID, @fldBatchProductTemplateDetailsID, @fldProductCode, @fldBatchProductTemplateQuantity, @fldBatchProductTemplateWeight, @BatchProductTemplateItemTotal)"

            ' make the connection
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' open the connection
                scConnection.Open()

                ' define the SqlCommand object
                Using scCommand As New SqlCommand(strInsertQuery, scConnection)

                    ' Allows the statement 30 seconds before SqlClient abandons it with a timeout
                    ' error, which is then wrapped like any other failure.
                    scCommand.CommandTimeout = 30

                    ' define the parameters
                    scCommand.Parameters.Add("@fldBatchProductTemplateID", SqlDbType.BigInt).Value = lngfldBatchProductTemplateID
                    ' Together with the template ID, this details ID forms the pair the UPDATE
                    ' statements later match on.
                    scCommand.Parameters.Add("@fldBatchProductTemplateDetailsID", SqlDbType.BigInt).Value = lngfldBatchProductTemplateDetailsID
                    ' The product code is passed as given; only the total below has an explicit
                    ' mapping to DBNull.
                    scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                    scCommand.Parameters.Add("@fldBatchProductTemplateQuantity", SqlDbType.Money).Value = decfldBatchProductTemplateQuantity
                    scCommand.Parameters.Add("@fldBatchProductTemplateWeight", SqlDbType.Money).Value = decfldBatchProductTemplateWeight
                    ' A missing total must become DBNull.Value, because a parameter whose Value is
                    ' Nothing is treated as not supplied and the statement fails; so Nothing
                    ' writes NULL, while 12.5 writes 12.5.
                    If Not decBatchProductTemplateItemTotal.HasValue Then
                        scCommand.Parameters.Add("@BatchProductTemplateItemTotal", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        ' Assigning the Nullable that has a value stores the boxed Decimal itself
                        ' as the parameter value.
                        scCommand.Parameters.Add("@BatchProductTemplateItemTotal", SqlDbType.Decimal).Value = decBatchProductTemplateItemTotal
                    End If

                    ' execute the command
                    scCommand.ExecuteNonQuery()

                End Using

                ' close the connection
                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Rethrown as is, so an aborting thread surfaces its own exception type rather than an
            ' ApplicationException.
            Throw

        Catch ex As Exception

            ' Keeps the original exception as InnerException and prefixes its message with the
            ' method and table, so a SqlException such as a constraint violation or timeout can
            ' still be inspected by the caller.
            Throw New System.ApplicationException( _
                        "clsDbBatchProductTemplateItems.Insert: " & _
                        "Error inserting record to table ""BatchProductTemplateItems"": " & _
                        ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts a row whose six values, both keys included, are read from the data row by column
    ''' name; the values go to the parameters as the row holds them, with no Nullable handling of
    ''' their own.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrBatchProductTemplateItems)

        ' Failures are wrapped the same way as in the typed overload.
        Try

            ' assign the query
            Const strInsertQuery As String = "INSERT INTO [BatchProductTemplateItems] ([fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal]) VALUES (@fldBatchProductTemplateID, @fldBatchProductTemplateDetailsID, @fldProductCode, @fldBatchProductTemplateQuantity, @fldBatchProductTemplateWeight, @BatchProductTemplateItemTotal)"

            ' make the connection
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' open the connection
                scConnection.Open()

                ' define the SqlCommand object
                Using scCommand As New SqlCommand(strInsertQuery, scConnection)

                    ' Same 30-second limit as every other statement in this class.
                    scCommand.CommandTimeout = 30

                    ' define the parameters
                    scCommand.Parameters.Add("@fldBatchProductTemplateID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchProductTemplateID)
                    ' The row's indexer returns Object, so any conversion to BigInt happens when
                    ' SqlClient sends the command, and a value that cannot convert fails there.
                    scCommand.Parameters.Add("@fldBatchProductTemplateDetailsID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchProductTemplateDetailsID)
                    ' A DBNull held in the row reaches the server as NULL without any branch here.
                    scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                    scCommand.Parameters.Add("@fldBatchProductTemplateQuantity", SqlDbType.Money).Value = drRow(FieldNamefldBatchProductTemplateQuantity)
                    scCommand.Parameters.Add("@fldBatchProductTemplateWeight", SqlDbType.Money).Value = drRow(FieldNamefldBatchProductTemplateWeight)
                    ' A NULL total in the row is passed through directly as DBNull, which is what
                    ' the HasValue branch produces in the typed overloads.
                    scCommand.Parameters.Add("@BatchProductTemplateItemTotal", SqlDbType.Decimal).Value = drRow(FieldNameBatchProductTemplateItemTotal)

                    ' execute the command
                    scCommand.ExecuteNonQuery()

                End Using

                ' close the connection
                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' ThreadAbortException is passed on unwrapped.
            Throw

        Catch ex As Exception

            ' The message prefix reads "clsDbBatchProductTemplateItems.Insert", the same text the
            ' Insert overloads use, so log searches on that prefix find both kinds of insert.
            Throw New System.ApplicationException( _
                        "clsDbBatchProductTemplateItems.Insert: " & _
                        "Error inserting record to table ""BatchProductTemplateItems"": " & _
                        ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Runs the insert on a connection the caller owns and has already opened; the Using disposes
    ''' only the command, so the connection stays open for further statements.
    ''' </summary>
    Friend Shared Sub Insert( _
                ByVal scConnection As SqlConnection, _
                ByVal lngfldBatchProductTemplateID As Long, _
                ByVal lngfldBatchProductTemplateDetailsID As Long, _
                ByVal strfldProductCode As String, _
                ByVal decfldBatchProductTemplateQuantity As Decimal, _
                ByVal decfldBatchProductTemplateWeight As Decimal, _
                ByVal decBatchProductTemplateItemTotal As System.Nullable(Of Decimal) _
            )

        ' Errors are wrapped but the connection is left in whatever state the failed statement
        ' left it.
        Try

            ' assign the query
            Const strInsertQuery As String = "INSERT INTO [BatchProductTemplateItems] ([fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal]) VALUES (@fldBatchProductTemplateID, @fldBatchProductTemplateDetailsID, @fldProductCode, @fldBatchProductTemplateQuantity, @fldBatchProductTemplateWeight, @BatchProductTemplateItemTotal)"

            ' define the SqlCommand object
            Using scCommand As New SqlCommand(strInsertQuery, scConnection)

                ' 30-second command timeout, independent of the connection's own settings.
                scCommand.CommandTimeout = 30

                ' define the parameters
                scCommand.Parameters.Add("@fldBatchProductTemplateID", SqlDbType.BigInt).Value = lngfldBatchProductTemplateID
                ' Key pair as given by the caller; no lookup checks that the template or details
                ' record exists.
                scCommand.Parameters.Add("@fldBatchProductTemplateDetailsID", SqlDbType.BigInt).Value = lngfldBatchProductTemplateDetailsID
                ' Passed unchanged, as in the other typed overloads.
                scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                ' Money parameter; see the type constants for the precision kept.
                scCommand.Parameters.Add("@fldBatchProductTemplateQuantity", SqlDbType.Money).Value = decfldBatchProductTemplateQuantity
                scCommand.Parameters.Add("@fldBatchProductTemplateWeight", SqlDbType.Money).Value = decfldBatchProductTemplateWeight
                ' Nothing becomes DBNull.Value so the column is written as NULL rather than the
                ' parameter being treated as missing.
                If Not decBatchProductTemplateItemTotal.HasValue Then
                    scCommand.Parameters.Add("@BatchProductTemplateItemTotal", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    ' A present total is sent as its Decimal value.
                    scCommand.Parameters.Add("@BatchProductTemplateItemTotal", SqlDbType.Decimal).Value = decBatchProductTemplateItemTotal
                End If

                ' execute the command
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' An abort propagates unchanged.
            Throw

        Catch ex As Exception

            ' Same wrapping and message prefix as the self-connecting Insert.
            Throw New System.ApplicationException( _
                        "clsDbBatchProductTemplateItems.Insert: " & _
                        "Error inserting record to table ""BatchProductTemplateItems"": " & _
                        ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Row-based insert on the caller's open connection, with no transaction attached; both key
    ''' values come from the row.
    ''' </summary>
    Friend Shared Sub InsertManualKeys( _
                ByVal scConnection As SqlConnection, _
                ByVal drRow As clsDrBatchProductTemplateItems _
            )

        ' Failures are wrapped; the caller's connection is not closed here.
        Try

            ' assign the query
            Const strInsertQuery As String = "INSERT INTO [BatchProductTemplateItems] ([fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal]) VALUES (@fldBatchProductTemplateID, @fldBatchProductTemplateDetailsID, @fldProductCode, @fldBatchProductTemplateQuantity, @fldBatchProductTemplateWeight, @BatchProductTemplateItemTotal)"

            ' define the SqlCommand object
            Using scCommand As New SqlCommand(strInsertQuery, scConnection)

                ' 30-second limit for this statement.
                scCommand.CommandTimeout = 30

                ' define the parameters
                scCommand.Parameters.Add("@fldBatchProductTemplateID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchProductTemplateID)
                ' Key values are taken from the row, so the caller must have filled both key
                ' columns before calling.
                scCommand.Parameters.Add("@fldBatchProductTemplateDetailsID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchProductTemplateDetailsID)
                ' Values are forwarded as stored in the row, DBNull included.
                scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                scCommand.Parameters.Add("@fldBatchProductTemplateQuantity", SqlDbType.Money).Value = drRow(FieldNamefldBatchProductTemplateQuantity)
                scCommand.Parameters.Add("@fldBatchProductTemplateWeight", SqlDbType.Money).Value = drRow(FieldNamefldBatchProductTemplateWeight)
                ' The row's total goes through unchanged, NULL or not.
                scCommand.Parameters.Add("@BatchProductTemplateItemTotal", SqlDbType.Decimal).Value = drRow(FieldNameBatchProductTemplateItemTotal)

                ' execute the command
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' ThreadAbortException is not wrapped.
            Throw

        Catch ex As Exception

            ' Message carries the Insert prefix shared by all insert overloads.
            Throw New System.ApplicationException( _
                        "clsDbBatchProductTemplateItems.Insert: " & _
                        "Error inserting record to table ""BatchProductTemplateItems"": " & _
                        ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts within the caller's transaction by passing it to the SqlCommand constructor; this is
    ''' required when the connection has a pending local transaction, since SqlClient refuses
    ''' commands on such a connection unless they carry it. Commit and rollback are left to the
    ''' caller.
    ''' </summary>
    Friend Shared Sub Insert( _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal lngfldBatchProductTemplateID As Long, _
                ByVal lngfldBatchProductTemplateDetailsID As Long, _
                ByVal strfldProductCode As String, _
                ByVal decfldBatchProductTemplateQuantity As Decimal, _
                ByVal decfldBatchProductTemplateWeight As Decimal, _
                ByVal decBatchProductTemplateItemTotal As System.Nullable(Of Decimal) _
            )

        ' A failure is wrapped and rethrown without rolling back, so the caller decides what
        ' happens to the transaction.
        Try

            ' assign the query
            Const strInsertQuery As String = "INSERT INTO [BatchProductTemplateItems] ([fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal]) VALUES (@fldBatchProductTemplateID, @fldBatchProductTemplateDetailsID, @fldProductCode, @fldBatchProductTemplateQuantity, @fldBatchProductTemplateWeight, @BatchProductTemplateItemTotal)"

            ' define the SqlCommand object
            Using scCommand As New SqlCommand(strInsertQuery, scConnection, stTransaction)

                ' 30-second limit; a timeout here surfaces as a wrapped exception while the
                ' transaction stays open.
                scCommand.CommandTimeout = 30

                ' define the parameters
                scCommand.Parameters.Add("@fldBatchProductTemplateID", SqlDbType.BigInt).Value = lngfldBatchProductTemplateID
                ' Key pair for the new row, supplied by the caller.
                scCommand.Parameters.Add("@fldBatchProductTemplateDetailsID", SqlDbType.BigInt).Value = lngfldBatchProductTemplateDetailsID
                ' Product code sent as given.
                scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                ' Quantity and weight are both money-typed parameters.
                scCommand.Parameters.Add("@fldBatchProductTemplateQuantity", SqlDbType.Money).Value = decfldBatchProductTemplateQuantity
                scCommand.Parameters.Add("@fldBatchProductTemplateWeight", SqlDbType.Money).Value = decfldBatchProductTemplateWeight
                ' Nothing maps to DBNull.Value, writing NULL inside the transaction.
                If Not decBatchProductTemplateItemTotal.HasValue Then
                    scCommand.Parameters.Add("@BatchProductTemplateItemTotal", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    ' Otherwise the Decimal total is written.
                    scCommand.Parameters.Add("@BatchProductTemplateItemTotal", SqlDbType.Decimal).Value = decBatchProductTemplateItemTotal
                End If

                ' execute the command
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Abort passes through unchanged.
            Throw

        Catch ex As Exception

            ' Same wrapped message as the other inserts.
            Throw New System.ApplicationException( _
                        "clsDbBatchProductTemplateItems.Insert: " & _
                        "Error inserting record to table ""BatchProductTemplateItems"": " & _
                        ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Row-based insert on the caller's connection and transaction; the row must already hold both
    ''' key values.
    ''' </summary>
    Friend Shared Sub InsertManualKeys( _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal drRow As clsDrBatchProductTemplateItems _
            )

        ' Errors are wrapped; the transaction is neither committed nor rolled back here.
        Try

            ' assign the query
            Const strInsertQuery As String = "INSERT INTO [BatchProductTemplateItems] ([fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal]) VALUES (@fldBatchProductTemplateID, @fldBatchProductTemplateDetailsID, @fldProductCode, @fldBatchProductTemplateQuantity, @fldBatchProductTemplateWeight, @BatchProductTemplateItemTotal)"

            ' define the SqlCommand object
            Using scCommand As New SqlCommand(strInsertQuery, scConnection, stTransaction)

                ' 30-second limit.
                scCommand.CommandTimeout = 30

                ' define the parameters
                scCommand.Parameters.Add("@fldBatchProductTemplateID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchProductTemplateID)
                ' Keys come from the row by the column-name constants.
                scCommand.Parameters.Add("@fldBatchProductTemplateDetailsID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchProductTemplateDetailsID)
                ' Row values are forwarded untouched, so their types must convert to the parameter
                ' types when the command runs.
                scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                scCommand.Parameters.Add("@fldBatchProductTemplateQuantity", SqlDbType.Money).Value = drRow(FieldNamefldBatchProductTemplateQuantity)
                scCommand.Parameters.Add("@fldBatchProductTemplateWeight", SqlDbType.Money).Value = drRow(FieldNamefldBatchProductTemplateWeight)
                ' A DBNull total in the row becomes NULL in the table.
                scCommand.Parameters.Add("@BatchProductTemplateItemTotal", SqlDbType.Decimal).Value = drRow(FieldNameBatchProductTemplateItemTotal)

                ' execute the command
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' ThreadAbortException is rethrown as is.
            Throw

        Catch ex As Exception

            ' Wrapped with the shared Insert prefix.
            Throw New System.ApplicationException( _
                        "clsDbBatchProductTemplateItems.Insert: " & _
                        "Error inserting record to table ""BatchProductTemplateItems"": " & _
                        ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Rewrites product code, quantity, weight and total of the row matching both keys, on a
    ''' connection of its own; the keys are never changed. ExecuteNonQuery's affected-row count is
    ''' discarded, so keys that match nothing, such as template 5 with details 9 when no such row
    ''' exists, finish without error and change nothing.
    ''' </summary>
    Friend Shared Sub Update( _
                ByVal lngfldBatchProductTemplateID As Long, _
                ByVal lngfldBatchProductTemplateDetailsID As Long, _
                ByVal strfldProductCode As String, _
                ByVal decfldBatchProductTemplateQuantity As Decimal, _
                ByVal decfldBatchProductTemplateWeight As Decimal, _
                ByVal decBatchProductTemplateItemTotal As System.Nullable(Of Decimal) _
            )

        ' Failures, including connection errors, are wrapped as update errors.
        Try

            ' assign the query
            Const strUpdateQuery As String = "UPDATE [BatchProductTemplateItems] SET [fldProductCode] = @fldProductCode, [fldBatchProductTemplateQuantity] = @fldBatchProductTemplateQuantity, [fldBatchProductTemplateWeight] = @fldBatchProductTemplateWeight, [BatchProductTemplateItemTotal] = @BatchProductTemplateItemTotal WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID AND [fldBatchProductTemplateDetailsID] = @fldBatchProductTemplateDetailsID"

            ' make the connection
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' open the connection
                scConnection.Open()

                ' define the SqlCommand object
                Using scCommand As New SqlCommand(strUpdateQuery, scConnection)

                    ' 30-second limit for the UPDATE.
                    scCommand.CommandTimeout = 30

                    ' define the parameters
                    scCommand.Parameters.Add("@fldBatchProductTemplateID", SqlDbType.BigInt).Value = lngfldBatchProductTemplateID
                    ' Both key parameters appear only in the WHERE clause of the statement.
                    scCommand.Parameters.Add("@fldBatchProductTemplateDetailsID", SqlDbType.BigInt).Value = lngfldBatchProductTemplateDetailsID
                    ' The SET columns follow; all four are always written, even ones the caller
                    ' did not mean to change.
                    scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                    ' Money-typed, as in the inserts.
                    scCommand.Parameters.Add("@fldBatchProductTemplateQuantity", SqlDbType.Money).Value = decfldBatchProductTemplateQuantity
                    ' Weight written as given.
                    scCommand.Parameters.Add("@fldBatchProductTemplateWeight", SqlDbType.Money).Value = decfldBatchProductTemplateWeight
                    ' Nothing sets the stored total to NULL rather than leaving the old value in
                    ' place.
                    If Not decBatchProductTemplateItemTotal.HasValue Then
                        scCommand.Parameters.Add("@BatchProductTemplateItemTotal", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        ' A present total overwrites the stored one.
                        scCommand.Parameters.Add("@BatchProductTemplateItemTotal", SqlDbType.Decimal).Value = decBatchProductTemplateItemTotal
                    End If

                    ' execute the command
                    scCommand.ExecuteNonQuery()

                End Using

                ' close the connection
                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Abort passes through.
            Throw

        Catch ex As Exception

            ' Wrapped with an Update prefix so it can be told apart from insert failures.
            Throw New System.ApplicationException( _
                        "clsDbBatchProductTemplateItems.Update: " & _
                        "Error updating record in table ""BatchProductTemplateItems"": " & _
                        ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Updates from a data row: the row's key columns choose which table row to change and its
    ''' other four columns supply the new values, so changing a key value in the row redirects the
    ''' update to a different table row.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDrBatchProductTemplateItems)

        ' Failures are wrapped as update errors.
        Try

            ' assign the query
            Const strUpdateQuery As String = "UPDATE [BatchProductTemplateItems] SET [fldProductCode] = @fldProductCode, [fldBatchProductTemplateQuantity] = @fldBatchProductTemplateQuantity, [fldBatchProductTemplateWeight] = @fldBatchProductTemplateWeight, [BatchProductTemplateItemTotal] = @BatchProductTemplateItemTotal WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID AND [fldBatchProductTemplateDetailsID] = @fldBatchProductTemplateDetailsID"

            ' make the connection
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' open the connection
                scConnection.Open()

                ' define the SqlCommand object
                Using scCommand As New SqlCommand(strUpdateQuery, scConnection)

                    ' 30-second limit.
                    scCommand.CommandTimeout = 30

                    ' define the parameters
                    scCommand.Parameters.Add("@fldBatchProductTemplateID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchProductTemplateID)
                    ' Key values read from the row, used only in the WHERE clause.
                    scCommand.Parameters.Add("@fldBatchProductTemplateDetailsID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchProductTemplateDetailsID)
                    ' Non-key values are forwarded as the row holds them, DBNull included.
                    scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                    scCommand.Parameters.Add("@fldBatchProductTemplateQuantity", SqlDbType.Money).Value = drRow(FieldNamefldBatchProductTemplateQuantity)
                    scCommand.Parameters.Add("@fldBatchProductTemplateWeight", SqlDbType.Money).Value = drRow(FieldNamefldBatchProductTemplateWeight)
                    ' A DBNull total in the row clears the stored total.
                    scCommand.Parameters.Add("@BatchProductTemplateItemTotal", SqlDbType.Decimal).Value = drRow(FieldNameBatchProductTemplateItemTotal)

                    ' execute the command
                    scCommand.ExecuteNonQuery()

                End Using

                ' close the connection
                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' ThreadAbortException is not wrapped.
            Throw

        Catch ex As Exception

            ' Same Update prefix as the other update overloads.
            Throw New System.ApplicationException( _
                        "clsDbBatchProductTemplateItems.Update: " & _
                        "Error updating record in table ""BatchProductTemplateItems"": " & _
                        ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Partial update: only the columns named by the supplied parameters are set, on the row
    ''' matching both keys, using a connection of its own. Each parameter name, without its "@",
    ''' must be an exact column name, because it becomes part of the SQL text.
    ''' </summary>
    Friend Shared Sub Update( _
                ByVal lngfldBatchProductTemplateID As Long, _
                ByVal lngfldBatchProductTemplateDetailsID As Long, _
                ByVal ParamArray aspParams() As SqlParameter _
            )

        ' Validation errors thrown inside this block are caught below as well, so they reach the
        ' caller wrapped a second time.
        Try

            ' define the list for the assignment clause
            Dim strAssignmentClause As New System.Collections.Generic.List(Of String)

            ' loop through all parameters
            For Each sp As SqlParameter In aspParams

                ' if the parameter does not begin with the "@" sign, throw an exception
                If Not sp.ParameterName.StartsWith("@") Then
                    ' Rejects the parameter before any SQL is built; the generic catch then wraps
                    ' this exception, so it appears as the InnerException of the one the caller
                    ' sees.
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If

                ' continue building the assignment clause
                strAssignmentClause.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " & sp.ParameterName)

            Next

            ' define the query
            Const strBaseQuery As String = "UPDATE [BatchProductTemplateItems] SET {0} WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID AND [fldBatchProductTemplateDetailsID] = @fldBatchProductTemplateDetailsID"
            ' With no parameters the SET clause is empty, the server rejects the statement as
            ' invalid, and the error comes back wrapped.
            Dim strUpdateQuery As String = String.Format(strBaseQuery, String.Join(", ", strAssignmentClause.ToArray))

            ' make the connection
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' open the connection
                scConnection.Open()

                ' define the SqlCommand object
                Using scCommand As New SqlCommand(strUpdateQuery, scConnection)

                    ' 30-second limit for the generated statement.
                    scCommand.CommandTimeout = 30

                    ' define the parameters
                    scCommand.Parameters.Add("@fldBatchProductTemplateID", SqlDbType.BigInt).Value = lngfldBatchProductTemplateID
                    ' The key parameters are added by this method, so callers pass only the
                    ' columns to change.
                    scCommand.Parameters.Add("@fldBatchProductTemplateDetailsID", SqlDbType.BigInt).Value = lngfldBatchProductTemplateDetailsID
                    ' The caller's SqlParameter objects are attached to this command, so they must
                    ' not already belong to another command's parameter collection.
                    scCommand.Parameters.AddRange(aspParams)

                    ' execute the command
                    scCommand.ExecuteNonQuery()

                End Using

                ' close the connection
                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Abort passes through unchanged.
            Throw

        Catch ex As Exception

            ' Wrapped with the Update prefix like the other update overloads.
            Throw New System.ApplicationException( _
                        "clsDbBatchProductTemplateItems.Update: " & _
                        "Error updating record in table ""BatchProductTemplateItems"": " & _
                        ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Full update of the four non-key columns on the caller's already-open connection, without a
    ''' transaction; the connection is left open afterwards.
    ''' </summary>
    Friend Shared Sub Update( _
                ByVal scConnection As SqlConnection, _
                ByVal lngfldBatchProductTemplateID As Long, _
                ByVal lngfldBatchProductTemplateDetailsID As Long, _
                ByVal strfldProductCode As String, _
                ByVal decfldBatchProductTemplateQuantity As Decimal, _
                ByVal decfldBatchProductTemplateWeight As Decimal, _
                ByVal decBatchProductTemplateItemTotal As System.Nullable(Of Decimal) _
            )

        ' Errors are wrapped; the caller's connection is not closed.
        Try

            ' assign the query
            Const strUpdateQuery As String = "UPDATE [BatchProductTemplateItems] SET [fldProductCode] = @fldProductCode, [fldBatchProductTemplateQuantity] = @fldBatchProductTemplateQuantity, [fldBatchProductTemplateWeight] = @fldBatchProductTemplateWeight, [BatchProductTemplateItemTotal] = @BatchProductTemplateItemTotal WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID AND [fldBatchProductTemplateDetailsID] = @fldBatchProductTemplateDetailsID"

            ' define the SqlCommand object
            Using scCommand As New SqlCommand(strUpdateQuery, scConnection)

                ' 30-second limit.
                scCommand.CommandTimeout = 30

                ' define the parameters
                scCommand.Parameters.Add("@fldBatchProductTemplateID", SqlDbType.BigInt).Value = lngfldBatchProductTemplateID
                ' Both keys appear only in the WHERE clause, so no key value is changed.
                scCommand.Parameters.Add("@fldBatchProductTemplateDetailsID", SqlDbType.BigInt).Value = lngfldBatchProductTemplateDetailsID
                ' Product code written as given.
                scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                ' Money-typed quantity and weight.
                scCommand.Parameters.Add("@fldBatchProductTemplateQuantity", SqlDbType.Money).Value = decfldBatchProductTemplateQuantity
                scCommand.Parameters.Add("@fldBatchProductTemplateWeight", SqlDbType.Money).Value = decfldBatchProductTemplateWeight
                ' Nothing sets the stored total to NULL.
                If Not decBatchProductTemplateItemTotal.HasValue Then
                    scCommand.Parameters.Add("@BatchProductTemplateItemTotal", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    ' Otherwise the new Decimal total replaces the stored one.
                    scCommand.Parameters.Add("@BatchProductTemplateItemTotal", SqlDbType.Decimal).Value = decBatchProductTemplateItemTotal
                End If

                ' execute the command
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' ThreadAbortException is rethrown as is.
            Throw

        Catch ex As Exception

            ' Same wrapped Update message as the other update overloads.
            Throw New System.ApplicationException( _
                        "clsDbBatchProductTemplateItems.Update: " & _
                        "Error updating record in table ""BatchProductTemplateItems"": " & _
                        ex.Message, ex)

        End Try

    End Sub

End Class
