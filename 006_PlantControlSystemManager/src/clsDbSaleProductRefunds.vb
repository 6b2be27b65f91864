' Writes refund records to the SaleProductRefunds table in SQL Server using parameterised INSERT
' and UPDATE statements. The overloads come in three families: the first opens its own connection
' from Connection.PcsConnectionString, the second uses a connection the caller has already opened,
' and the third also enlists a caller-supplied SqlTransaction. Within each family, the inserts
' either let the identity column assign the key and then read it back with SELECT @@Identity on
' the same connection, or write a key supplied by the caller. Any failure other than a thread
' abort is rethrown as an ApplicationException carrying the method and table name, with the
' original exception as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSaleProductRefunds

    ''' <summary>
    ''' The name constants are the column keys the row-based overloads use to read and write a
    ''' clsDrSaleProductRefunds row. The SQL text below spells its column names out literally, so
    ''' renaming a column means changing both the constant and that text.
    ''' </summary>
    Public Const FieldNameSaleProductRefundID As String = "SaleProductRefundID"
    ''' <summary>
    ''' Paired with the name above; every statement in this class binds this column as Int.
    ''' </summary>
    Public Const FieldTypeSaleProductRefundID As SqlDbType = SqlDbType.Int

    Public Const FieldNameSaleID As String = "SaleID"
    Public Const FieldTypeSaleID As SqlDbType = SqlDbType.Int

    Public Const FieldNameSaleProductID As String = "SaleProductID"
    Public Const FieldTypeSaleProductID As SqlDbType = SqlDbType.Int

    Public Const FieldNameRefundReason As String = "RefundReason"
    ''' <summary>
    ''' RefundReason is bound with this type but no size, so ADO.NET infers the parameter length
    ''' from each value it is given.
    ''' </summary>
    Public Const FieldTypeRefundReason As SqlDbType = SqlDbType.NVarChar

    ''' <summary>
    ''' Opens its own connection and inserts without a key, so the identity column assigns one.
    ''' Returns that new key, read from the same connection.
    ''' </summary>
    Friend Shared Function Insert(ByVal intSaleID As Integer, _
                                  ByVal intSaleProductID As Integer, _
                                  ByVal strRefundReason As String) As Integer

        Try

            ' SaleProductRefundID is left out of the column list so that the server generates it.
            Dim strSQL As String = "INSERT INTO [SaleProductRefunds] " & _
                                   "([SaleID], [SaleProductID], [RefundReason]) VALUES " & _
                                   "(@SaleID, @SaleProductID, @RefundReason)"

            ' The Using block disposes the connection on every exit, including when an exception
            ' is rethrown from the catches below.
            Using scData As New SqlConnection(Connection.PcsConnectionString)
                scData.Open()

                Using cmdData As New SqlCommand(strSQL, scData)
                    ' Allows each command up to 30 seconds before it times out.
                    cmdData.CommandTimeout = 30

                    cmdData.Parameters.Add("@SaleID", SqlDbType.Int).Value = intSaleID
                    cmdData.Parameters.Add("@SaleProductID", SqlDbType.Int).Value = intSaleProductID
                    ' If strRefundReason is Nothing, the parameter value stays unset and the
                    ' server rejects the command as missing a parameter; that error then comes
                    ' back wrapped by the catch below.
                    cmdData.Parameters.Add("@RefundReason", SqlDbType.NVarChar).Value = strRefundReason

                    cmdData.ExecuteNonQuery()
                End Using

                ' This must run on the same open connection as the INSERT. @@Identity reports the
                ' last identity value generated in this session, so a separate connection would
                ' not return this row's key.
                Using cmdData As New SqlCommand("SELECT @@Identity", scData)
                    cmdData.CommandTimeout = 30
                    ' @@Identity is returned as a numeric value, so CInt narrows it to Integer. If
                    ' no identity was generated, the scalar is DBNull and CInt throws, which the
                    ' general catch then wraps.
                    Insert = CInt(cmdData.ExecuteScalar)
                End Using

                scData.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException

            ' Thread aborts are rethrown unchanged instead of being turned into an
            ' ApplicationException like the other failures.
            Throw

        Catch Ex As Exception

            ' The message adds the method and table name, and the original exception is kept as
            ' InnerException so callers can still inspect the SqlException details.
            Throw New ApplicationException("clsDbSaleProductRefunds.Insert: Error inserting record to table ""SaleProductRefunds"": " & Ex.Message, Ex)

        End Try

    End Function

    ''' <summary>
    ''' Inserts a record with a caller-chosen key on its own connection. Nothing is returned because
    ''' the key is already known.
    ''' </summary>
    Friend Shared Sub Insert(ByVal intSaleProductRefundID As Integer, _
                             ByVal intSaleID As Integer, _
                             ByVal intSaleProductID As Integer, _
                             ByVal strRefundReason As String)

        Try

            ' The table accepts an explicit identity value only while IDENTITY_INSERT is ON. The
            ' batch turns it off again within the same command, so the setting does not carry over
            ' to other statements in the session.
            Dim strSQL As String = "SET IDENTITY_INSERT [SaleProductRefunds] ON; INSERT INTO [SaleProductRefunds] " & _
                                   "([SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason]) VALUES " & _
                                   "(@SaleProductRefundID, @SaleID, @SaleProductID, @RefundReason); SET IDENTITY_INSERT [SaleProductRefunds] OFF"

            Using scData As New SqlConnection(Connection.PcsConnectionString)
                scData.Open()

                Using cmdData As New SqlCommand(strSQL, scData)
                    cmdData.CommandTimeout = 30

                    ' A key already present in the table makes the INSERT fail, and that failure
                    ' is wrapped by the catch below.
                    cmdData.Parameters.Add("@SaleProductRefundID", SqlDbType.Int).Value = intSaleProductRefundID
                    cmdData.Parameters.Add("@SaleID", SqlDbType.Int).Value = intSaleID
                    cmdData.Parameters.Add("@SaleProductID", SqlDbType.Int).Value = intSaleProductID
                    cmdData.Parameters.Add("@RefundReason", SqlDbType.NVarChar).Value = strRefundReason

                    cmdData.ExecuteNonQuery()
                End Using

                scData.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException

            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsDbSaleProductRefunds.Insert: Error inserting record to table ""SaleProductRefunds"": " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts a record from a typed row, lets the server assign the key, and then writes the new
    ''' key back into the row. The caller's row is therefore changed as a side effect.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDrSaleProductRefunds)
        Try
            Dim strSQL As String = "INSERT INTO [SaleProductRefunds] " & _
                                   "([SaleID], [SaleProductID], [RefundReason]) VALUES " & _
                                   "(@SaleID, @SaleProductID, @RefundReason)"

            Using scData As New SqlConnection(Connection.PcsConnectionString)
                scData.Open()

                Using cmdData As New SqlCommand(strSQL, scData)
                    cmdData.CommandTimeout = 30

                    ' Field values are read from the row by the column-name constants, so the row
                    ' must contain those columns.
                    cmdData.Parameters.Add("@SaleID", SqlDbType.Int).Value = drRow(clsDbSaleProductRefunds.FieldNameSaleID)
                    cmdData.Parameters.Add("@SaleProductID", SqlDbType.Int).Value = drRow(clsDbSaleProductRefunds.FieldNameSaleProductID)
                    cmdData.Parameters.Add("@RefundReason", SqlDbType.NVarChar).Value = drRow(clsDbSaleProductRefunds.FieldNameRefundReason)

                    cmdData.ExecuteNonQuery()
                End Using

                Using cmdData As New SqlCommand("SELECT @@Identity", scData)
                    cmdData.CommandTimeout = 30
                    ' The scalar is stored exactly as ExecuteScalar returns it, without the CInt
                    ' used by the Insert functions; any conversion happens when the row accepts
                    ' the value.
                    drRow(clsDbSaleProductRefunds.FieldNameSaleProductRefundID) = cmdData.ExecuteScalar()
                End Using

                scData.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException

            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsDbSaleProductRefunds.InsertAutoKeys: Error inserting record to table ""SaleProductRefunds"": " & Ex.Message, Ex)

        End Try
    End Sub

    ''' <summary>
    ''' Inserts a typed row whose key is already filled in, on a connection opened here. The row is
    ''' not modified.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrSaleProductRefunds)

        Try

            ' This uses the same IDENTITY_INSERT ON/OFF wrapping as the explicit-key Insert above,
            ' so the row's own key value can be written.
            Dim strSQL As String = "SET IDENTITY_INSERT [SaleProductRefunds] ON; INSERT INTO [SaleProductRefunds] " & _
                                   "([SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason]) VALUES " & _
                                   "(@SaleProductRefundID, @SaleID, @SaleProductID, @RefundReason); SET IDENTITY_INSERT [SaleProductRefunds] OFF"

            Using scData As New SqlConnection(Connection.PcsConnectionString)
                scData.Open()

                Using cmdData As New SqlCommand(strSQL, scData)
                    cmdData.CommandTimeout = 30

                    ' The row's key field must already hold the value to store; the identity
                    ' column does not supply one on this path.
                    cmdData.Parameters.Add("@SaleProductRefundID", SqlDbType.Int).Value = drRow(clsDbSaleProductRefunds.FieldNameSaleProductRefundID)
                    cmdData.Parameters.Add("@SaleID", SqlDbType.Int).Value = drRow(clsDbSaleProductRefunds.FieldNameSaleID)
                    cmdData.Parameters.Add("@SaleProductID", SqlDbType.Int).Value = drRow(clsDbSaleProductRefunds.FieldNameSaleProductID)
                    cmdData.Parameters.Add("@RefundReason", SqlDbType.NVarChar).Value = drRow(clsDbSaleProductRefunds.FieldNameRefundReason)

                    cmdData.ExecuteNonQuery()
                End Using

                scData.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException

            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsDbSaleProductRefunds.Insert: Error inserting record to table ""SaleProductRefunds"": " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Works like the self-connecting Insert function, but on a connection the caller owns. That
    ''' connection must already be open, and it is left open here.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, _
                                  ByVal intSaleID As Integer, _
                                  ByVal intSaleProductID As Integer, _
                                  ByVal strRefundReason As String) As Integer

        Try

            Dim strSQL As String = "INSERT INTO [SaleProductRefunds] " & _
                                   "([SaleID], [SaleProductID], [RefundReason]) VALUES " & _
                                   "(@SaleID, @SaleProductID, @RefundReason)"

            ' No transaction is set on this command. If the connection has a pending local
            ' transaction, ADO.NET throws InvalidOperationException; the overloads that take a
            ' SqlTransaction handle that case.
            Using cmdData As New SqlCommand(strSQL, scConnection)
                cmdData.CommandTimeout = 30

                cmdData.Parameters.Add("@SaleID", SqlDbType.Int).Value = intSaleID
                cmdData.Parameters.Add("@SaleProductID", SqlDbType.Int).Value = intSaleProductID
                cmdData.Parameters.Add("@RefundReason", SqlDbType.NVarChar).Value = strRefundReason

                cmdData.ExecuteNonQuery()
            End Using

            ' The identity read runs on the caller's connection, right after the INSERT, so
            ' @@Identity reflects this insert.
            Using cmdData As New SqlCommand("SELECT @@Identity", scConnection)
                cmdData.CommandTimeout = 30
                Insert = CInt(cmdData.ExecuteScalar)
            End Using

        Catch Ex As System.Threading.ThreadAbortException

            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsDbSaleProductRefunds.Insert: Error inserting record to table ""SaleProductRefunds"": " & Ex.Message, Ex)

        End Try

    End Function

    ''' <summary>
    ''' Explicit-key insert on the caller's open connection.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, _
                             ByVal intSaleProductRefundID As Integer, _
                             ByVal intSaleID As Integer, _
                             ByVal intSaleProductID As Integer, _
                             ByVal strRefundReason As String)

        Try

            ' This statement does not switch IDENTITY_INSERT. Writing an explicit identity value
            ' therefore depends on the setting already in effect on the caller's session.
            Dim strSQL As String = "INSERT INTO [SaleProductRefunds] " & _
                                   "([SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason]) VALUES " & _
                                   "(@SaleProductRefundID, @SaleID, @SaleProductID, @RefundReason)"

            Using cmdData As New SqlCommand(strSQL, scConnection)
                cmdData.CommandTimeout = 30

                cmdData.Parameters.Add("@SaleProductRefundID", SqlDbType.Int).Value = intSaleProductRefundID
                cmdData.Parameters.Add("@SaleID", SqlDbType.Int).Value = intSaleID
                cmdData.Parameters.Add("@SaleProductID", SqlDbType.Int).Value = intSaleProductID
                cmdData.Parameters.Add("@RefundReason", SqlDbType.NVarChar).Value = strRefundReason

                cmdData.ExecuteNonQuery()
            End Using

        Catch Ex As System.Threading.ThreadAbortException

            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsDbSaleProductRefunds.Insert: Error inserting record to table ""SaleProductRefunds"": " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Row-based insert with a server-assigned key on the caller's connection. The new key is
    ''' written back into the row.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, _
                                     ByVal drRow As clsDrSaleProductRefunds)

        Try

            Dim strSQL As String = "INSERT INTO [SaleProductRefunds] " & _
                                   "([SaleID], [SaleProductID], [RefundReason]) VALUES " & _
                                   "(@SaleID, @SaleProductID, @RefundReason)"

            ' Both commands share scConnection, which is what lets the SELECT below see the
            ' identity value from this INSERT.
            Using cmdData As New SqlCommand(strSQL, scConnection)
                cmdData.CommandTimeout = 30

                cmdData.Parameters.Add("@SaleID", SqlDbType.Int).Value = drRow(clsDbSaleProductRefunds.FieldNameSaleID)
                cmdData.Parameters.Add("@SaleProductID", SqlDbType.Int).Value = drRow(clsDbSaleProductRefunds.FieldNameSaleProductID)
                cmdData.Parameters.Add("@RefundReason", SqlDbType.NVarChar).Value = drRow(clsDbSaleProductRefunds.FieldNameRefundReason)

                cmdData.ExecuteNonQuery()
            End Using

            Using cmdData As New SqlCommand("SELECT @@Identity", scConnection)
                cmdData.CommandTimeout = 30
                ' The raw scalar is stored into the row's key field, as in the self-connecting
                ' InsertAutoKeys.
                drRow(clsDbSaleProductRefunds.FieldNameSaleProductRefundID) = cmdData.ExecuteScalar()
            End Using

        Catch Ex As System.Threading.ThreadAbortException

            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsDbSaleProductRefunds.InsertAutoKeys: Error inserting record to table ""SaleProductRefunds"": " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Row-based explicit-key insert on the caller's connection. The row's key field supplies
    ''' SaleProductRefundID.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, _
                                       ByVal drRow As clsDrSaleProductRefunds)

        Try

            ' There is no IDENTITY_INSERT wrapping here either, so the caller's session setting
            ' decides whether the explicit key is accepted.
            Dim strSQL As String = "INSERT INTO [SaleProductRefunds] " & _
                                   "([SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason]) VALUES " & _
                                   "(@SaleProductRefundID, @SaleID, @SaleProductID, @RefundReason)"

            Using cmdData As New SqlCommand(strSQL, scConnection)
                cmdData.CommandTimeout = 30

                cmdData.Parameters.Add("@SaleProductRefundID", SqlDbType.Int).Value = drRow(clsDbSaleProductRefunds.FieldNameSaleProductRefundID)
                cmdData.Parameters.Add("@SaleID", SqlDbType.Int).Value = drRow(clsDbSaleProductRefunds.FieldNameSaleID)
                cmdData.Parameters.Add("@SaleProductID", SqlDbType.Int).Value = drRow(clsDbSaleProductRefunds.FieldNameSaleProductID)
                cmdData.Parameters.Add("@RefundReason", SqlDbType.NVarChar).Value = drRow(clsDbSaleProductRefunds.FieldNameRefundReason)

                cmdData.ExecuteNonQuery()
            End Using

        Catch Ex As System.Threading.ThreadAbortException

            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsDbSaleProductRefunds.Insert: Error inserting record to table ""SaleProductRefunds"": " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Same as the connection-based Insert function, but both commands are enlisted in
    ''' stTransaction. The caller commits or rolls back the insert together with its other work.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, _
                                  ByVal stTransaction As SqlTransaction, _
                                  ByVal intSaleID As Integer, _
                                  ByVal intSaleProductID As Integer, _
                                  ByVal strRefundReason As String) As Integer

        Try

            Dim strSQL As String = "INSERT INTO [SaleProductRefunds] " & _
                                   "([SaleID], [SaleProductID], [RefundReason]) VALUES " & _
                                   "(@SaleID, @SaleProductID, @RefundReason)"

            ' The transaction must belong to scConnection; otherwise executing the command throws,
            ' and that error is wrapped below.
            Using cmdData As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdData.CommandTimeout = 30

                cmdData.Parameters.Add("@SaleID", SqlDbType.Int).Value = intSaleID
                cmdData.Parameters.Add("@SaleProductID", SqlDbType.Int).Value = intSaleProductID
                cmdData.Parameters.Add("@RefundReason", SqlDbType.NVarChar).Value = strRefundReason

                cmdData.ExecuteNonQuery()
            End Using

            ' The identity read is enlisted in the same transaction, because a command on a
            ' connection with a pending transaction must carry it.
            Using cmdData As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmdData.CommandTimeout = 30
                ' If the caller later rolls back, the returned key refers to a record that no
                ' longer exists.
                Insert = CInt(cmdData.ExecuteScalar)
            End Using

        Catch Ex As System.Threading.ThreadAbortException

            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsDbSaleProductRefunds.Insert: Error inserting record to table ""SaleProductRefunds"": " & Ex.Message, Ex)

        End Try

    End Function

    ''' <summary>
    ''' Explicit-key insert inside the caller's transaction.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal intSaleProductRefundID As Integer, _
                             ByVal intSaleID As Integer, _
                             ByVal intSaleProductID As Integer, _
                             ByVal strRefundReason As String)

        Try

            ' IDENTITY_INSERT is not toggled, so the caller's session determines whether the
            ' explicit key is accepted.
            Dim strSQL As String = "INSERT INTO [SaleProductRefunds] " & _
                                   "([SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason]) VALUES " & _
                                   "(@SaleProductRefundID, @SaleID, @SaleProductID, @RefundReason)"

            Using cmdData As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdData.CommandTimeout = 30

                cmdData.Parameters.Add("@SaleProductRefundID", SqlDbType.Int).Value = intSaleProductRefundID
                cmdData.Parameters.Add("@SaleID", SqlDbType.Int).Value = intSaleID
                cmdData.Parameters.Add("@SaleProductID", SqlDbType.Int).Value = intSaleProductID
                cmdData.Parameters.Add("@RefundReason", SqlDbType.NVarChar).Value = strRefundReason

                cmdData.ExecuteNonQuery()
            End Using

        Catch Ex As System.Threading.ThreadAbortException

            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsDbSaleProductRefunds.Insert: Error inserting record to table ""SaleProductRefunds"": " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Row-based insert with a server-assigned key, enlisted in the caller's transaction. The new
    ''' key is written into the row straight away.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, _
                                     ByVal stTransaction As SqlTransaction, _
                                     ByVal drRow As clsDrSaleProductRefunds)

        Try

            Dim strSQL As String = "INSERT INTO [SaleProductRefunds] " & _
                                    "([SaleID], [SaleProductID], [RefundReason]) VALUES " & _
                                    "(@SaleID, @SaleProductID, @RefundReason)"

            Using cmdData As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdData.CommandTimeout = 30

                cmdData.Parameters.Add("@SaleID", SqlDbType.Int).Value = drRow(clsDbSaleProductRefunds.FieldNameSaleID)
                cmdData.Parameters.Add("@SaleProductID", SqlDbType.Int).Value = drRow(clsDbSaleProductRefunds.FieldNameSaleProductID)
                cmdData.Parameters.Add("@RefundReason", SqlDbType.NVarChar).Value = drRow(clsDbSaleProductRefunds.FieldNameRefundReason)

                cmdData.ExecuteNonQuery()
            End Using

            Using cmdData As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmdData.CommandTimeout = 30
                ' The row receives the key before the transaction ends, so after a rollback the
                ' row keeps an ID that has no matching record.
                drRow(clsDbSaleProductRefunds.FieldNameSaleProductRefundID) = cmdData.ExecuteScalar()
            End Using

        Catch Ex As System.Threading.ThreadAbortException

            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsDbSaleProductRefunds.InsertAutoKeys: Error inserting record to table ""SaleProductRefunds"": " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Row-based explicit-key insert inside the caller's transaction; the row is not modified.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, _
                                       ByVal stTransaction As SqlTransaction, _
                                       ByVal drRow As clsDrSaleProductRefunds)

        Try

            ' Any key conflict is reported by the server when the statement runs, and the caller's
            ' transaction remains the caller's to roll back.
            Dim strSQL As String = "INSERT INTO [SaleProductRefunds] " & _
                                   "([SaleProductRefundID], [SaleID], [SaleProductID], [RefundReason]) VALUES " & _
                                   "(@SaleProductRefundID, @SaleID, @SaleProductID, @RefundReason)"

            Using cmdData As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdData.CommandTimeout = 30

                cmdData.Parameters.Add("@SaleProductRefundID", SqlDbType.Int).Value = drRow(clsDbSaleProductRefunds.FieldNameSaleProductRefundID)
                cmdData.Parameters.Add("@SaleID", SqlDbType.Int).Value = drRow(clsDbSaleProductRefunds.FieldNameSaleID)
                cmdData.Parameters.Add("@SaleProductID", SqlDbType.Int).Value = drRow(clsDbSaleProductRefunds.FieldNameSaleProductID)
                cmdData.Parameters.Add("@RefundReason", SqlDbType.NVarChar).Value = drRow(clsDbSaleProductRefunds.FieldNameRefundReason)

                cmdData.ExecuteNonQuery()
            End Using

        Catch Ex As System.Threading.ThreadAbortException

            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsDbSaleProductRefunds.Insert: Error inserting record to table ""SaleProductRefunds"": " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Overwrites all three non-key columns of the record with the given key, on its own
    ''' connection. ExecuteNonQuery's affected-row count is discarded, so a key that matches no
    ''' record changes nothing and raises no error.
    ''' </summary>
    Friend Shared Sub Update(ByVal intSaleProductRefundID As Integer, _
                             ByVal intSaleID As Integer, _
                             ByVal intSaleProductID As Integer, _
                             ByVal strRefundReason As String)

        Try

            ' The key appears only in the WHERE clause, so this method never changes
            ' SaleProductRefundID.
            Dim strSQL As String = "UPDATE [SaleProductRefunds] SET " & _
                                   "[SaleID] = @SaleID, " & _
                                   "[SaleProductID] = @SaleProductID, " & _
                                   "[RefundReason] = @RefundReason " & _
                                   "WHERE [SaleProductRefundID] = @SaleProductRefundID"

            Using scData As New SqlConnection(Connection.PcsConnectionString)
                scData.Open()

                Using cmdData As New SqlCommand(strSQL, scData)
                    cmdData.CommandTimeout = 30

                    cmdData.Parameters.Add("@SaleProductRefundID", SqlDbType.Int).Value = intSaleProductRefundID
                    cmdData.Parameters.Add("@SaleID", SqlDbType.Int).Value = intSaleID
                    cmdData.Parameters.Add("@SaleProductID", SqlDbType.Int).Value = intSaleProductID
                    cmdData.Parameters.Add("@RefundReason", SqlDbType.NVarChar).Value = strRefundReason

                    cmdData.ExecuteNonQuery()
                End Using

                scData.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException

            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsDbSaleProductRefunds.Update: Error updating record in table ""SaleProductRefunds"": " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Same full update as above, but every value, including the key used in WHERE, is taken from
    ''' the typed row.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDrSaleProductRefunds)

        Try

            Dim strSQL As String = "UPDATE [SaleProductRefunds] SET " & _
                                   "[SaleID] = @SaleID, " & _
                                   "[SaleProductID] = @SaleProductID, " & _
                                   "[RefundReason] = @RefundReason " & _
                                   "WHERE [SaleProductRefundID] = @SaleProductRefundID"

            Using scData As New SqlConnection(Connection.PcsConnectionString)
                scData.Open()

                Using cmdData As New SqlCommand(strSQL, scData)
                    cmdData.CommandTimeout = 30

                    ' The key is read from the row's key field, so the row must carry the ID of an
                    ' existing record for anything to change.
                    cmdData.Parameters.Add("@SaleProductRefundID", SqlDbType.Int).Value = drRow(clsDbSaleProductRefunds.FieldNameSaleProductRefundID)
                    cmdData.Parameters.Add("@SaleID", SqlDbType.Int).Value = drRow(clsDbSaleProductRefunds.FieldNameSaleID)
                    cmdData.Parameters.Add("@SaleProductID", SqlDbType.Int).Value = drRow(clsDbSaleProductRefunds.FieldNameSaleProductID)
                    cmdData.Parameters.Add("@RefundReason", SqlDbType.NVarChar).Value = drRow(clsDbSaleProductRefunds.FieldNameRefundReason)

                    cmdData.ExecuteNonQuery()
                End Using

                scData.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException

            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsDbSaleProductRefunds.Update: Error updating record in table ""SaleProductRefunds"": " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Partial update: only the columns named by the supplied parameters are set. Each parameter
    ''' name, minus its leading "@", must be a column name in SaleProductRefunds.
    ''' </summary>
    Friend Shared Sub Update(ByVal intSaleProductRefundID As Integer, _
                             ByVal ParamArray aspParams() As SqlParameter)

        Dim strSQL As String
        ' Collects one "[Column] = @Column" fragment per parameter, in the order the parameters
        ' were passed.
        Dim colSetItems As New List(Of String)

        Try

            'Build a list of setters
            For Each param As SqlParameter In aspParams

                ' The name is used both as the SQL variable and, without the "@", as the column
                ' name, so the "@" prefix is required. This exception is thrown inside the Try, so
                ' the caller sees it wrapped by the general catch.
                If Not param.ParameterName.StartsWith("@") Then

                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)

                Else

                    ' For example, a parameter named "@RefundReason" produces "[RefundReason] =
                    ' @RefundReason".
                    colSetItems.Add("[" & param.ParameterName.TrimStart("@"c) & "] = " & param.ParameterName)

                End If

            Next

            ' With the two parameters @SaleID and @RefundReason, the text becomes "UPDATE
            ' [SaleProductRefunds] SET [SaleID] = @SaleID, [RefundReason] = @RefundReason WHERE
            ' [SaleProductRefundID] = @SaleProductRefundID". With no parameters, the SET list is
            ' empty and the server rejects the statement.
            strSQL = "UPDATE [SaleProductRefunds] SET " & _
                     String.Join(", ", colSetItems.ToArray) & " " & _
                     "WHERE [SaleProductRefundID] = @SaleProductRefundID"

            Using scData As New SqlConnection(Connection.PcsConnectionString)
                scData.Open()

                Using cmdData As New SqlCommand(strSQL, scData)
                    cmdData.CommandTimeout = 30

                    ' The key parameter is added here. A caller parameter also named
                    ' @SaleProductRefundID would declare that variable twice, and the server
                    ' rejects the command.
                    cmdData.Parameters.Add("@SaleProductRefundID", SqlDbType.Int).Value = intSaleProductRefundID
                    ' The caller's SqlParameter objects are attached to this command's collection,
                    ' so they must not already belong to another command's parameter collection.
                    cmdData.Parameters.AddRange(aspParams)

                    cmdData.ExecuteNonQuery()
                End Using

                scData.Close()
            End Using

        Catch Ex As System.Threading.ThreadAbortException

            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsDbSaleProductRefunds.Update: Error updating record in table ""SaleProductRefunds"": " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Full update by key on the caller's open connection. The connection is neither opened nor
    ''' closed here, and no transaction is attached to the command.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal intSaleProductRefundID As Integer, _
                             ByVal intSaleID As Integer, _
                             ByVal intSaleProductID As Integer, _
                             ByVal strRefundReason As String)

        Try

            Dim strSQL As String = "UPDATE [SaleProductRefunds] SET " & _
                                   "[SaleID] = @SaleID, " & _
                                   "[SaleProductID] = @SaleProductID, " & _
                                   "[RefundReason] = @RefundReason " & _
                                   "WHERE [SaleProductRefundID] = @SaleProductRefundID"

            ' As with the untransacted inserts, this command throws if the connection has a
            ' pending local transaction, because none is assigned to it.
            Using cmdData As New SqlCommand(strSQL, scConnection)
                cmdData.CommandTimeout = 30

                cmdData.Parameters.Add("@SaleProductRefundID", SqlDbType.Int).Value = intSaleProductRefundID
                cmdData.Parameters.Add("@SaleID", SqlDbType.Int).Value = intSaleID
                cmdData.Parameters.Add("@SaleProductID", SqlDbType.Int).Value = intSaleProductID
                cmdData.Parameters.Add("@RefundReason", SqlDbType.NVarChar).Value = strRefundReason

                cmdData.ExecuteNonQuery()
            End Using

        Catch Ex As System.Threading.ThreadAbortException

            Throw

        Catch Ex As Exception

            ' The wrapped message names the method and the table, and the original exception is
            ' kept as InnerException.
            Throw New ApplicationException("clsDbSaleProductRefunds.Update: Error updating record in table ""SaleProductRefunds"": " & Ex.Message, Ex)

        End Try

    End Sub

End Class
