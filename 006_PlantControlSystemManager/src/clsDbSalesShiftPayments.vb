' Writes rows of the SalesShiftPayments table, each addressed by the pair of a sales shift ID and
' a payment ID, through parameterized INSERT and UPDATE statements. The overloads differ in who
' owns the connection. Some open and dispose their own from
' modGlobals.Connection.PcsConnectionString, while others run on an already-open connection the
' caller passes, optionally inside the caller's transaction. Values come either as typed
' arguments, with nullable amounts mapped to DBNull, or from a clsDrSalesShiftPayments row indexed
' by the column-name constants. Every method runs one statement and rewraps any failure other than
' a thread abort in an ApplicationException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSalesShiftPayments

    ''' <summary>
    ''' Column names and matching SqlDbType values for the table. The row-based overloads use the
    ''' name constants as keys to read values out of clsDrSalesShiftPayments rows. Changing one of
    ''' these strings changes which row field is read, but not the SQL text, whose column names are
    ''' written out separately.
    ''' </summary>
    Public Const FieldNamefldSalesShiftID As String = "fldSalesShiftID"
    Public Const FieldTypefldSalesShiftID As SqlDbType = SqlDbType.BigInt
    Public Const FieldNamefldPaymentID As String = "fldPaymentID"
    Public Const FieldTypefldPaymentID As SqlDbType = SqlDbType.BigInt
    Public Const FieldNamefldSalesShiftPaymentAmount As String = "fldSalesShiftPaymentAmount"
    Public Const FieldTypefldSalesShiftPaymentAmount As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldSalesShiftPaymentDiffrence As String = "fldSalesShiftPaymentDiffrence"
    Public Const FieldTypefldSalesShiftPaymentDiffrence As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldSalesShiftCountedAmount As String = "fldSalesShiftCountedAmount"
    Public Const FieldTypefldSalesShiftCountedAmount As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldSalesShiftPaymentCollected As String = "fldSalesShiftPaymentCollected"
    Public Const FieldTypefldSalesShiftPaymentCollected As SqlDbType = SqlDbType.Money


#Region "Insert / Update"

    ''' <summary>
    ''' Inserts one row on a private connection that is opened here and closed before returning. The
    ''' insert therefore stands on its own and cannot take part in a caller's transaction. Any
    ''' database error, such as a rejected duplicate key pair if the table enforces one, surfaces
    ''' wrapped as an ApplicationException.
    ''' </summary>
    Friend Shared Sub Insert(ByVal lngfldSalesShiftID As Long, ByVal lngfldPaymentID As Long, ByVal decfldSalesShiftPaymentAmount As Decimal, ByVal decfldSalesShiftPaymentDiffrence As Decimal, ByVal decfldSalesShiftCountedAmount As Decimal?, ByVal decfldSalesShiftPaymentCollected As Decimal?)

        Try
            Const strSQL As String = "INSERT INTO [SalesShiftPayments] ([fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected]) " & _
                "VALUES (@fldSalesShiftID, @fldPaymentID, @fldSalesShiftPaymentAmount, @fldSalesShiftPaymentDiffrence, @fldSalesShiftCountedAmount, @fldSalesShiftPaymentCollected)"
            ' The Using block disposes the connection even when the insert throws, before the
            ' catch below rewraps the error.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' Thirty seconds is the limit for this single statement. A timeout raises an
                    ' exception that the general catch rewraps like any other failure.
                    scCommand.CommandTimeout = 30

                    scCommand.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = lngfldSalesShiftID
                    scCommand.Parameters.Add("@fldPaymentID", SqlDbType.BigInt).Value = lngfldPaymentID
                    scCommand.Parameters.Add("@fldSalesShiftPaymentAmount", SqlDbType.Money).Value = decfldSalesShiftPaymentAmount
                    scCommand.Parameters.Add("@fldSalesShiftPaymentDiffrence", SqlDbType.Money).Value = decfldSalesShiftPaymentDiffrence
                    ' A Nullable with no value is sent as DBNull.Value, so the column is stored as
                    ' SQL NULL. For example, passing Nothing for the counted amount leaves it
                    ' NULL, while passing 0D stores an explicit zero.
                    If decfldSalesShiftCountedAmount Is Nothing Then
                        scCommand.Parameters.Add("@fldSalesShiftCountedAmount", SqlDbType.Money).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldSalesShiftCountedAmount", SqlDbType.Money).Value = decfldSalesShiftCountedAmount
                    End If
                    If decfldSalesShiftPaymentCollected Is Nothing Then
                        scCommand.Parameters.Add("@fldSalesShiftPaymentCollected", SqlDbType.Money).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldSalesShiftPaymentCollected", SqlDbType.Money).Value = decfldSalesShiftPaymentCollected
                    End If

                    ' The affected-row count is ignored, so success means only that the server
                    ' accepted the statement.
                    scCommand.ExecuteNonQuery()

                End Using

                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            ' Thread aborts are rethrown unchanged so they are not turned into an
            ' ApplicationException. This catch must stay ahead of the Exception catch, which would
            ' otherwise match them.
            Throw
        Catch ex As Exception
            ' Any other error, from opening the connection, adding parameters or executing,
            ' becomes an ApplicationException. Its message puts the method and table in front of
            ' the original message, and the original is kept as InnerException.
            Throw New ApplicationException("clsDbSalesShiftPayments.Insert: Error inserting record to table ""SalesShiftPayments"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts the values held by a clsDrSalesShiftPayments row on a private connection, reading
    ''' them through the row's indexer with the column-name constants. Values go to the parameters
    ''' exactly as the row returns them. Unlike the typed overloads, nothing here converts Nothing
    ''' to DBNull, so any SQL NULL has to arrive from the row as DBNull.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrSalesShiftPayments)

        Try
            Const strSQL As String = "INSERT INTO [SalesShiftPayments] ([fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected]) " & _
                "VALUES (@fldSalesShiftID, @fldPaymentID, @fldSalesShiftPaymentAmount, @fldSalesShiftPaymentDiffrence, @fldSalesShiftCountedAmount, @fldSalesShiftPaymentCollected)"
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Each value is looked up by its column name, so the row must answer to all
                    ' six names. BigInt and Money are still declared explicitly, so the server
                    ' receives the same types as from the typed overloads.
                    scCommand.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = drRow(clsDbSalesShiftPayments.FieldNamefldSalesShiftID)
                    scCommand.Parameters.Add("@fldPaymentID", SqlDbType.BigInt).Value = drRow(clsDbSalesShiftPayments.FieldNamefldPaymentID)
                    scCommand.Parameters.Add("@fldSalesShiftPaymentAmount", SqlDbType.Money).Value = drRow(clsDbSalesShiftPayments.FieldNamefldSalesShiftPaymentAmount)
                    scCommand.Parameters.Add("@fldSalesShiftPaymentDiffrence", SqlDbType.Money).Value = drRow(clsDbSalesShiftPayments.FieldNamefldSalesShiftPaymentDiffrence)
                    scCommand.Parameters.Add("@fldSalesShiftCountedAmount", SqlDbType.Money).Value = drRow(clsDbSalesShiftPayments.FieldNamefldSalesShiftCountedAmount)
                    scCommand.Parameters.Add("@fldSalesShiftPaymentCollected", SqlDbType.Money).Value = drRow(clsDbSalesShiftPayments.FieldNamefldSalesShiftPaymentCollected)

                    scCommand.ExecuteNonQuery()

                End Using

                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.Insert: Error inserting record to table ""SalesShiftPayments"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same insert as the first typed overload, but on a connection the caller supplies and keeps
    ''' owning. It must already be open, and it is neither opened nor closed here, so several calls
    ''' can share it. No transaction is set on the command, so SqlClient refuses to execute if the
    ''' caller has begun a transaction on this connection.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal lngfldSalesShiftID As Long, ByVal lngfldPaymentID As Long, ByVal decfldSalesShiftPaymentAmount As Decimal, ByVal decfldSalesShiftPaymentDiffrence As Decimal, ByVal decfldSalesShiftCountedAmount As Decimal?, ByVal decfldSalesShiftPaymentCollected As Decimal?)

        Try
            Const strSQL As String = "INSERT INTO [SalesShiftPayments] ([fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected]) " & _
                "VALUES (@fldSalesShiftID, @fldPaymentID, @fldSalesShiftPaymentAmount, @fldSalesShiftPaymentDiffrence, @fldSalesShiftCountedAmount, @fldSalesShiftPaymentCollected)"
            ' Only the command is disposed at End Using; the connection stays open for the caller.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = lngfldSalesShiftID
                scCommand.Parameters.Add("@fldPaymentID", SqlDbType.BigInt).Value = lngfldPaymentID
                scCommand.Parameters.Add("@fldSalesShiftPaymentAmount", SqlDbType.Money).Value = decfldSalesShiftPaymentAmount
                scCommand.Parameters.Add("@fldSalesShiftPaymentDiffrence", SqlDbType.Money).Value = decfldSalesShiftPaymentDiffrence
                If decfldSalesShiftCountedAmount Is Nothing Then
                    scCommand.Parameters.Add("@fldSalesShiftCountedAmount", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldSalesShiftCountedAmount", SqlDbType.Money).Value = decfldSalesShiftCountedAmount
                End If
                If decfldSalesShiftPaymentCollected Is Nothing Then
                    scCommand.Parameters.Add("@fldSalesShiftPaymentCollected", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldSalesShiftPaymentCollected", SqlDbType.Money).Value = decfldSalesShiftPaymentCollected
                End If

                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.Insert: Error inserting record to table ""SalesShiftPayments"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based insert on a caller-owned open connection. It reads the row like the first
    ''' InsertManualKeys and follows the connection rules of the preceding overload.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrSalesShiftPayments)

        Try
            Const strSQL As String = "INSERT INTO [SalesShiftPayments] ([fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected]) " & _
                "VALUES (@fldSalesShiftID, @fldPaymentID, @fldSalesShiftPaymentAmount, @fldSalesShiftPaymentDiffrence, @fldSalesShiftCountedAmount, @fldSalesShiftPaymentCollected)"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = drRow(clsDbSalesShiftPayments.FieldNamefldSalesShiftID)
                scCommand.Parameters.Add("@fldPaymentID", SqlDbType.BigInt).Value = drRow(clsDbSalesShiftPayments.FieldNamefldPaymentID)
                scCommand.Parameters.Add("@fldSalesShiftPaymentAmount", SqlDbType.Money).Value = drRow(clsDbSalesShiftPayments.FieldNamefldSalesShiftPaymentAmount)
                scCommand.Parameters.Add("@fldSalesShiftPaymentDiffrence", SqlDbType.Money).Value = drRow(clsDbSalesShiftPayments.FieldNamefldSalesShiftPaymentDiffrence)
                scCommand.Parameters.Add("@fldSalesShiftCountedAmount", SqlDbType.Money).Value = drRow(clsDbSalesShiftPayments.FieldNamefldSalesShiftCountedAmount)
                scCommand.Parameters.Add("@fldSalesShiftPaymentCollected", SqlDbType.Money).Value = drRow(clsDbSalesShiftPayments.FieldNamefldSalesShiftPaymentCollected)

                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.Insert: Error inserting record to table ""SalesShiftPayments"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Typed insert that runs inside the caller's transaction, which must belong to scConnection.
    ''' The new row becomes permanent only when the caller commits, and it is undone on rollback. A
    ''' failure here rolls nothing back; the caller decides what to do with the transaction after
    ''' catching the ApplicationException.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldSalesShiftID As Long, ByVal lngfldPaymentID As Long, ByVal decfldSalesShiftPaymentAmount As Decimal, ByVal decfldSalesShiftPaymentDiffrence As Decimal, ByVal decfldSalesShiftCountedAmount As Decimal?, ByVal decfldSalesShiftPaymentCollected As Decimal?)

        Try
            Const strSQL As String = "INSERT INTO [SalesShiftPayments] ([fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected]) " & _
                "VALUES (@fldSalesShiftID, @fldPaymentID, @fldSalesShiftPaymentAmount, @fldSalesShiftPaymentDiffrence, @fldSalesShiftCountedAmount, @fldSalesShiftPaymentCollected)"
            ' Passing the transaction to the constructor enlists the command. Without it,
            ' SqlClient would refuse to execute on a connection with a pending transaction.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = lngfldSalesShiftID
                scCommand.Parameters.Add("@fldPaymentID", SqlDbType.BigInt).Value = lngfldPaymentID
                scCommand.Parameters.Add("@fldSalesShiftPaymentAmount", SqlDbType.Money).Value = decfldSalesShiftPaymentAmount
                scCommand.Parameters.Add("@fldSalesShiftPaymentDiffrence", SqlDbType.Money).Value = decfldSalesShiftPaymentDiffrence
                If decfldSalesShiftCountedAmount Is Nothing Then
                    scCommand.Parameters.Add("@fldSalesShiftCountedAmount", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldSalesShiftCountedAmount", SqlDbType.Money).Value = decfldSalesShiftCountedAmount
                End If
                If decfldSalesShiftPaymentCollected Is Nothing Then
                    scCommand.Parameters.Add("@fldSalesShiftPaymentCollected", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldSalesShiftPaymentCollected", SqlDbType.Money).Value = decfldSalesShiftPaymentCollected
                End If

                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.Insert: Error inserting record to table ""SalesShiftPayments"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based insert inside the caller's transaction. Connection ownership, enlistment and
    ''' commit follow the same rules as the transactional typed insert above.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrSalesShiftPayments)

        Try
            Const strSQL As String = "INSERT INTO [SalesShiftPayments] ([fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected]) " & _
                "VALUES (@fldSalesShiftID, @fldPaymentID, @fldSalesShiftPaymentAmount, @fldSalesShiftPaymentDiffrence, @fldSalesShiftCountedAmount, @fldSalesShiftPaymentCollected)"
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = drRow(clsDbSalesShiftPayments.FieldNamefldSalesShiftID)
                scCommand.Parameters.Add("@fldPaymentID", SqlDbType.BigInt).Value = drRow(clsDbSalesShiftPayments.FieldNamefldPaymentID)
                scCommand.Parameters.Add("@fldSalesShiftPaymentAmount", SqlDbType.Money).Value = drRow(clsDbSalesShiftPayments.FieldNamefldSalesShiftPaymentAmount)
                scCommand.Parameters.Add("@fldSalesShiftPaymentDiffrence", SqlDbType.Money).Value = drRow(clsDbSalesShiftPayments.FieldNamefldSalesShiftPaymentDiffrence)
                scCommand.Parameters.Add("@fldSalesShiftCountedAmount", SqlDbType.Money).Value = drRow(clsDbSalesShiftPayments.FieldNamefldSalesShiftCountedAmount)
                scCommand.Parameters.Add("@fldSalesShiftPaymentCollected", SqlDbType.Money).Value = drRow(clsDbSalesShiftPayments.FieldNamefldSalesShiftPaymentCollected)

                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.Insert: Error inserting record to table ""SalesShiftPayments"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Overwrites the four amount columns of the row whose shift and payment IDs both match. The
    ''' IDs appear only in the WHERE clause and are never changed. If no row has that pair, the
    ''' UPDATE affects zero rows, and because the count is discarded, the call still returns
    ''' normally.
    ''' </summary>
    Friend Shared Sub Update(ByVal lngfldSalesShiftID As Long, ByVal lngfldPaymentID As Long, ByVal decfldSalesShiftPaymentAmount As Decimal, ByVal decfldSalesShiftPaymentDiffrence As Decimal, ByVal decfldSalesShiftCountedAmount As Decimal?, ByVal decfldSalesShiftPaymentCollected As Decimal?)

        Try
            ' The WHERE clause names both key columns, so a single payment is targeted. Matching
            ' on the shift column alone would overwrite every payment of that shift.
            Const strSQL As String = "UPDATE [SalesShiftPayments] " & _
                "SET [fldSalesShiftPaymentAmount] = @fldSalesShiftPaymentAmount, [fldSalesShiftPaymentDiffrence] = @fldSalesShiftPaymentDiffrence, [fldSalesShiftCountedAmount] = @fldSalesShiftCountedAmount, [fldSalesShiftPaymentCollected] = @fldSalesShiftPaymentCollected " & _
                "WHERE [fldSalesShiftID] = @fldSalesShiftID AND [fldPaymentID] = @fldPaymentID"
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    scCommand.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = lngfldSalesShiftID
                    scCommand.Parameters.Add("@fldPaymentID", SqlDbType.BigInt).Value = lngfldPaymentID
                    scCommand.Parameters.Add("@fldSalesShiftPaymentAmount", SqlDbType.Money).Value = decfldSalesShiftPaymentAmount
                    scCommand.Parameters.Add("@fldSalesShiftPaymentDiffrence", SqlDbType.Money).Value = decfldSalesShiftPaymentDiffrence
                    If decfldSalesShiftCountedAmount Is Nothing Then
                        scCommand.Parameters.Add("@fldSalesShiftCountedAmount", SqlDbType.Money).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldSalesShiftCountedAmount", SqlDbType.Money).Value = decfldSalesShiftCountedAmount
                    End If
                    If decfldSalesShiftPaymentCollected Is Nothing Then
                        scCommand.Parameters.Add("@fldSalesShiftPaymentCollected", SqlDbType.Money).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldSalesShiftPaymentCollected", SqlDbType.Money).Value = decfldSalesShiftPaymentCollected
                    End If

                    scCommand.ExecuteNonQuery()

                End Using

                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.Update: Error updating record in table ""SalesShiftPayments"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based update on a private connection. The key pair and the four amounts are all read
    ''' from the row, so the row's ID values select which record is overwritten. As in
    ''' InsertManualKeys, values go to the parameters exactly as the row returns them.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDrSalesShiftPayments)

        Try
            Const strSQL As String = "UPDATE [SalesShiftPayments] " & _
                "SET [fldSalesShiftPaymentAmount] = @fldSalesShiftPaymentAmount, [fldSalesShiftPaymentDiffrence] = @fldSalesShiftPaymentDiffrence, [fldSalesShiftCountedAmount] = @fldSalesShiftCountedAmount, [fldSalesShiftPaymentCollected] = @fldSalesShiftPaymentCollected " & _
                "WHERE [fldSalesShiftID] = @fldSalesShiftID AND [fldPaymentID] = @fldPaymentID"
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    scCommand.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = drRow(clsDbSalesShiftPayments.FieldNamefldSalesShiftID)
                    scCommand.Parameters.Add("@fldPaymentID", SqlDbType.BigInt).Value = drRow(clsDbSalesShiftPayments.FieldNamefldPaymentID)
                    scCommand.Parameters.Add("@fldSalesShiftPaymentAmount", SqlDbType.Money).Value = drRow(clsDbSalesShiftPayments.FieldNamefldSalesShiftPaymentAmount)
                    scCommand.Parameters.Add("@fldSalesShiftPaymentDiffrence", SqlDbType.Money).Value = drRow(clsDbSalesShiftPayments.FieldNamefldSalesShiftPaymentDiffrence)
                    scCommand.Parameters.Add("@fldSalesShiftCountedAmount", SqlDbType.Money).Value = drRow(clsDbSalesShiftPayments.FieldNamefldSalesShiftCountedAmount)
                    scCommand.Parameters.Add("@fldSalesShiftPaymentCollected", SqlDbType.Money).Value = drRow(clsDbSalesShiftPayments.FieldNamefldSalesShiftPaymentCollected)

                    scCommand.ExecuteNonQuery()

                End Using

                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.Update: Error updating record in table ""SalesShiftPayments"": " & ex.Message, ex)
        End Try
    End Sub


    Friend Shared Sub Update(ByVal lngfldSalesShiftID As Long, ByVal lngfldPaymentID As Long, ByVal ParamArray aspParams() As SqlParameter)

        Dim strSQL As String
        Dim arlstCols As New List(Of String)

        Try
            ' An empty ParamArray leaves the list empty and produces 'SET  WHERE', which the
            ' server rejects. That error arrives wrapped as an ApplicationException.
            For Each spParam As SqlParameter In aspParams
                ' The leading @ is required because each name serves both as the SQL placeholder
                ' and, with the @ removed, as the column name. This exception is raised inside the
                ' Try, so the catch below wraps it again and the caller sees the Update prefix
                ' before this text.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For example, @fldSalesShiftPaymentCollected yields
                ' '[fldSalesShiftPaymentCollected] = @fldSalesShiftPaymentCollected'. TrimStart
                ' removes every leading @, and the name goes between brackets with no other check,
                ' so it must be a real column of the table.
                arlstCols.Add("[" & spParam.ParameterName.TrimStart({"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' The SET assignments are joined with commas in the order the parameters were passed.
            strSQL = "UPDATE [SalesShiftPayments] " & _
                "SET " & String.Join(", ", arlstCols.ToArray()) & " " & _
                "WHERE [fldSalesShiftID] = @fldSalesShiftID AND [fldPaymentID] = @fldPaymentID"
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    ' The key parameters are added before the caller's. A caller parameter named
                    ' @fldSalesShiftID or @fldPaymentID would clash with these names and would
                    ' also put a key column into the SET list, so the key belongs only in the Long
                    ' arguments.
                    scCommand.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = lngfldSalesShiftID
                    scCommand.Parameters.Add("@fldPaymentID", SqlDbType.BigInt).Value = lngfldPaymentID
                    ' AddRange attaches the caller's own SqlParameter objects, with whatever
                    ' SqlDbType and size the caller gave them; nothing here sets their types.
                    scCommand.Parameters.AddRange(aspParams)

                    scCommand.ExecuteNonQuery()

                End Using

                scConnection.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.Update: Error updating record in table ""SalesShiftPayments"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Full four-column update on a caller-owned open connection with no transaction set on the
    ''' command. The connection is neither opened nor closed here. The Nothing-to-DBNull mapping and
    ''' the silent zero-row case match the other typed Update.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal lngfldSalesShiftID As Long, ByVal lngfldPaymentID As Long, ByVal decfldSalesShiftPaymentAmount As Decimal, ByVal decfldSalesShiftPaymentDiffrence As Decimal, ByVal decfldSalesShiftCountedAmount As Decimal?, ByVal decfldSalesShiftPaymentCollected As Decimal?)

        Try
            Const strSQL As String = "UPDATE [SalesShiftPayments] " & _
                "SET [fldSalesShiftPaymentAmount] = @fldSalesShiftPaymentAmount, [fldSalesShiftPaymentDiffrence] = @fldSalesShiftPaymentDiffrence, [fldSalesShiftCountedAmount] = @fldSalesShiftCountedAmount, [fldSalesShiftPaymentCollected] = @fldSalesShiftPaymentCollected " & _
                "WHERE [fldSalesShiftID] = @fldSalesShiftID AND [fldPaymentID] = @fldPaymentID"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = lngfldSalesShiftID
                scCommand.Parameters.Add("@fldPaymentID", SqlDbType.BigInt).Value = lngfldPaymentID
                scCommand.Parameters.Add("@fldSalesShiftPaymentAmount", SqlDbType.Money).Value = decfldSalesShiftPaymentAmount
                scCommand.Parameters.Add("@fldSalesShiftPaymentDiffrence", SqlDbType.Money).Value = decfldSalesShiftPaymentDiffrence
                If decfldSalesShiftCountedAmount Is Nothing Then
                    scCommand.Parameters.Add("@fldSalesShiftCountedAmount", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldSalesShiftCountedAmount", SqlDbType.Money).Value = decfldSalesShiftCountedAmount
                End If
                If decfldSalesShiftPaymentCollected Is Nothing Then
                    scCommand.Parameters.Add("@fldSalesShiftPaymentCollected", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldSalesShiftPaymentCollected", SqlDbType.Money).Value = decfldSalesShiftPaymentCollected
                End If

                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.Update: Error updating record in table ""SalesShiftPayments"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

End Class
