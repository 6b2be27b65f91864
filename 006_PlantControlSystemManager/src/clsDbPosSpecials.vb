' Writes rows to the PosSpecials table through parameterized INSERT and UPDATE statements, one
' statement per call. Each insert comes in three groups: one opens and closes its own connection
' from Connection.PcsConnectionString, one runs on a connection the caller supplies, and one also
' enlists the command in the caller's transaction. Values come either from separate arguments or
' from a clsDrPosSpecials row read by the FieldName constants below. The AutoKeys variants create
' the key client-side and write it back into the row after the insert. Every failure except a
' thread abort is rethrown as an ApplicationException that names the method and keeps the original
' as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosSpecials

    '****************************************************************
    '* Declare constant and data types for column
    '* "SpecialID".
    '*
    '* This column is part of the table's primary key.
    '****************************************************************

    '****************************************************************
    Public Const FieldNameSpecialID As String = "SpecialID"
    ''' <summary>
    ''' A UniqueIdentifier column maps to a .NET Guid. The methods below pass SqlDbType values
    ''' inline rather than through these FieldType constants, so a type change has to be made in
    ''' both places.
    ''' </summary>
    Public Const FieldTypeSpecialID As SqlDbType = SqlDbType.UniqueIdentifier
    '****************************************************************

    '****************************************************************
    '* Declare constant and data types for column
    '* "SpecialName".
    '*
    '* This column is not part of the table's primary key
    '* nor does it have a unique contraint.
    '****************************************************************

    '****************************************************************
    Public Const FieldNameSpecialName As String = "SpecialName"
    ''' <summary>
    ''' VarChar is a non-Unicode SQL type, so characters outside the column's code page may not come
    ''' back as they were written.
    ''' </summary>
    Public Const FieldTypeSpecialName As SqlDbType = SqlDbType.VarChar
    '****************************************************************

    '****************************************************************
    '* Declare constant and data types for column
    '* "SpecialTotal".
    '*
    '* This column is not part of the table's primary key
    '* nor does it have a unique contraint.
    '****************************************************************

    '****************************************************************
    Public Const FieldNameSpecialTotal As String = "SpecialTotal"
    ''' <summary>
    ''' Money maps to Decimal and keeps four decimal places in the database.
    ''' </summary>
    Public Const FieldTypeSpecialTotal As SqlDbType = SqlDbType.Money
    '****************************************************************

    '****************************************************************
    '* Declare constant and data types for column
    '* "SpecialEnabled".
    '*
    '* This column is not part of the table's primary key
    '* nor does it have a unique contraint.
    '****************************************************************

    '****************************************************************
    Public Const FieldNameSpecialEnabled As String = "SpecialEnabled"
    ''' <summary>
    ''' Bit maps to Boolean: True is stored as 1 and False as 0.
    ''' </summary>
    Public Const FieldTypeSpecialEnabled As SqlDbType = SqlDbType.Bit
    '****************************************************************

    '****************************************************************
    '* Insert the row into [PosSpecials] table.
    '*
    '* Parameters:
    '* Name of Special
    '* Total Amount of Special
    '* True or False if Enabled
    '*
    '* Returns: New SpecialID
    '****************************************************************

    '****************************************************************
    Friend Shared Function Insert(ByVal strSpecialName As String,
                                  ByVal decSpecialTotal As Decimal,
                                  ByVal blnSpecialEnabled As Boolean) As Guid
        ' Returns the generated key, so the caller learns the new SpecialID without querying it
        ' back.
        Try
            ' Every insert in this class names the same four columns in the same order; a new
            ' column has to be added to each copy of this text.
            Dim strSQL As String = "INSERT INTO [PosSpecials] ([SpecialID], " &
             "[SpecialName], [SpecialTotal], [SpecialEnabled]) VALUES (@SpecialID, " &
             "@SpecialName, @SpecialTotal, @SpecialEnabled)"
            ' The key is created before the statement runs. It is returned only if ExecuteNonQuery
            ' succeeds; on failure the exception leaves the Guid unused.
            Dim Id As Guid = Guid.NewGuid
            ' This group owns its connection: it is opened here and closed when the Using block
            ' ends, so each call is its own autocommit unit.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' Thirty seconds is also SqlCommand's default. A statement that runs longer
                    ' raises a SqlException, which is wrapped below.
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.Add("@SpecialID", SqlDbType.UniqueIdentifier).Value = Id
                    ' VarChar is given no size, so SqlClient takes it from the value. A Nothing
                    ' name leaves the parameter without a value, and SQL Server then reports it as
                    ' not supplied rather than storing NULL.
                    scCommand.Parameters.Add("@SpecialName", SqlDbType.VarChar).Value = strSpecialName
                    scCommand.Parameters.Add("@SpecialTotal", SqlDbType.Money).Value = decSpecialTotal
                    scCommand.Parameters.Add("@SpecialEnabled", SqlDbType.Bit).Value = blnSpecialEnabled
                    ' The affected-row count is ignored. A duplicate SpecialID or a constraint
                    ' failure raises a SqlException here.
                    scCommand.ExecuteNonQuery()
                End Using
                ' Close returns the connection to the pool; if an exception skips this line, End
                ' Using still disposes it.
                scConnection.Close()
            End Using
            ' The return sits inside the Using blocks, so the connection is released before the
            ' caller receives the Guid.
            Return Id
        Catch eException As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as is, so it is not turned into an ApplicationException
            ' by the general handler below.
            Throw
        Catch eException As Exception
            ' The message is prefixed with the method name, and the original exception is kept as
            ' InnerException, so the SqlException number remains available to callers.
            Throw New System.ApplicationException("clsDbPosSpecials.Insert: " &
             "Error inserting record to table ""PosSpecials"": " &
             eException.Message, eException)
        End Try
    End Function
    '****************************************************************

    Friend Shared Sub Insert(ByVal guidSpecialID As Guid,
                             ByVal strSpecialName As String,
                             ByVal decSpecialTotal As Decimal,
                             ByVal blnSpecialEnabled As Boolean)
        ' The key comes from the caller, so inserting a Guid that already exists fails with a
        ' primary key violation instead of creating a second row.
        Try
            Dim strSQL As String = "INSERT INTO [PosSpecials] ([SpecialID], " &
             "[SpecialName], [SpecialTotal], [SpecialEnabled]) VALUES (@SpecialID, " &
             "@SpecialName, @SpecialTotal, @SpecialEnabled)"
            ' Like the Function above, this opens a private connection and does not join any
            ' transaction the caller may hold.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.Add("@SpecialID", SqlDbType.UniqueIdentifier).Value = guidSpecialID
                    scCommand.Parameters.Add("@SpecialName", SqlDbType.VarChar).Value = strSpecialName
                    scCommand.Parameters.Add("@SpecialTotal", SqlDbType.Money).Value = decSpecialTotal
                    scCommand.Parameters.Add("@SpecialEnabled", SqlDbType.Bit).Value = blnSpecialEnabled
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch eException As System.Threading.ThreadAbortException
            Throw
        Catch eException As Exception
            Throw New System.ApplicationException("clsDbPosSpecials.Insert: " &
             "Error inserting record to table ""PosSpecials"": " &
             eException.Message, eException)
        End Try
    End Sub
    '****************************************************************

    '****************************************************************
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDbPosSpecials.clsDrPosSpecials)
        Try
            Dim strSQL As String = "INSERT INTO [PosSpecials] ([SpecialID], " &
             "[SpecialName], [SpecialTotal], [SpecialEnabled]) VALUES (@SpecialID, " &
             "@SpecialName, @SpecialTotal, @SpecialEnabled)"
            ' A new Guid is made on every call, so inserting the same row object twice creates two
            ' database rows with different keys.
            Dim guidSpecialID As Guid = Guid.NewGuid()
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.Add("@SpecialID", SqlDbType.UniqueIdentifier).Value = guidSpecialID
                    ' The row indexer returns Object. A DBNull in the row is sent as SQL NULL, and
                    ' the non-null rules of the table decide whether it is accepted.
                    scCommand.Parameters.Add("@SpecialName", SqlDbType.VarChar).Value = drRow(FieldNameSpecialName)
                    scCommand.Parameters.Add("@SpecialTotal", SqlDbType.Money).Value = drRow(FieldNameSpecialTotal)
                    scCommand.Parameters.Add("@SpecialEnabled", SqlDbType.Bit).Value = drRow(FieldNameSpecialEnabled)
                    scCommand.ExecuteNonQuery()
                    ' The key is written back only after ExecuteNonQuery returns, so if the insert
                    ' fails the row keeps whatever SpecialID it had before.
                    drRow(FieldNameSpecialID) = guidSpecialID
                End Using
                scConnection.Close()
            End Using
        Catch eException As System.Threading.ThreadAbortException
            Throw
        Catch eException As Exception
            ' Errors from this method carry the InsertAutoKeys prefix; the manual-key method below
            ' uses the Insert prefix in its message.
            Throw New System.ApplicationException("clsDbPosSpecials.InsertAutoKeys: " &
             "Error inserting record to table ""PosSpecials"": " &
             eException.Message, eException)
        End Try
    End Sub
    '****************************************************************

    '****************************************************************
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDbPosSpecials.clsDrPosSpecials)
        Try
            Dim strSQL As String = "INSERT INTO [PosSpecials] ([SpecialID], " &
             "[SpecialName], [SpecialTotal], [SpecialEnabled]) VALUES (@SpecialID, " &
             "@SpecialName, @SpecialTotal, @SpecialEnabled)"
            ' Opens its own connection like the other single-call overloads.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The row value is passed through as Object. SqlClient converts it to
                    ' UniqueIdentifier when the command runs, so a value that is not a Guid fails
                    ' in ExecuteNonQuery.
                    scCommand.Parameters.Add("@SpecialID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameSpecialID)
                    scCommand.Parameters.Add("@SpecialName", SqlDbType.VarChar).Value = drRow(FieldNameSpecialName)
                    scCommand.Parameters.Add("@SpecialTotal", SqlDbType.Money).Value = drRow(FieldNameSpecialTotal)
                    scCommand.Parameters.Add("@SpecialEnabled", SqlDbType.Bit).Value = drRow(FieldNameSpecialEnabled)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch eException As System.Threading.ThreadAbortException
            Throw
        Catch eException As Exception
            ' The failure is wrapped the same way as in the other inserts, so callers can catch
            ' ApplicationException for all of them.
            Throw New System.ApplicationException("clsDbPosSpecials.Insert: " &
             "Error inserting record to table ""PosSpecials"": " &
             eException.Message, eException)
        End Try
    End Sub
    '****************************************************************

    '****************************************************************
    '* Insert the row into [PosSpecials] table.
    '*
    '* Parameters:
    '* SQL Connection
    '* Name of Special
    '* Total Amount of Special
    '* True or False if Enabled
    '*
    '* Returns: New SpecialID
    '****************************************************************

    '****************************************************************
    Friend Shared Function Insert(ByVal scConnection As SqlConnection,
                                  ByVal strSpecialName As String,
                                  ByVal decSpecialTotal As Decimal,
                                  ByVal blnSpecialEnabled As Boolean) As Guid
        ' This group takes an already open connection and neither opens nor closes it. The caller
        ' keeps ownership, which lets several statements share one connection.
        Try
            Dim strSQL As String = "INSERT INTO [PosSpecials] ([SpecialID], " &
             "[SpecialName], [SpecialTotal], [SpecialEnabled]) VALUES (@SpecialID, " &
             "@SpecialName, @SpecialTotal, @SpecialEnabled)"
            ' The Guid is generated here, just as in the connection-owning overload.
            Dim Id As Guid = Guid.NewGuid
            ' The command is built without a transaction. If the supplied connection has a pending
            ' SqlTransaction, SqlClient refuses to execute, and the transaction overloads further
            ' down are needed instead.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@SpecialID", SqlDbType.UniqueIdentifier).Value = Id
                scCommand.Parameters.Add("@SpecialName", SqlDbType.VarChar).Value = strSpecialName
                scCommand.Parameters.Add("@SpecialTotal", SqlDbType.Money).Value = decSpecialTotal
                scCommand.Parameters.Add("@SpecialEnabled", SqlDbType.Bit).Value = blnSpecialEnabled
                ' A closed connection raises InvalidOperationException here, and it is wrapped
                ' like any other failure.
                scCommand.ExecuteNonQuery()
            End Using
            ' Only the command is disposed. The caller's connection stays open after both success
            ' and failure.
            Return Id
        Catch eException As System.Threading.ThreadAbortException
            Throw
        Catch eException As Exception
            Throw New System.ApplicationException("clsDbPosSpecials.Insert: " &
             "Error inserting record to table ""PosSpecials"": " &
             eException.Message, eException)
        End Try
    End Function
    '****************************************************************

    Friend Shared Sub Insert(ByVal scConnection As SqlConnection,
                             ByVal guidSpecialID As Guid,
                             ByVal strSpecialName As String,
                             ByVal decSpecialTotal As Decimal,
                             ByVal blnSpecialEnabled As Boolean)
        ' The caller supplies both the open connection and the key.
        Try
            Dim strSQL As String = "INSERT INTO [PosSpecials] ([SpecialID], " &
             "[SpecialName], [SpecialTotal], [SpecialEnabled]) VALUES (@SpecialID, " &
             "@SpecialName, @SpecialTotal, @SpecialEnabled)"
            ' Disposing the command releases the command only and does not affect the connection.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@SpecialID", SqlDbType.UniqueIdentifier).Value = guidSpecialID
                scCommand.Parameters.Add("@SpecialName", SqlDbType.VarChar).Value = strSpecialName
                scCommand.Parameters.Add("@SpecialTotal", SqlDbType.Money).Value = decSpecialTotal
                scCommand.Parameters.Add("@SpecialEnabled", SqlDbType.Bit).Value = blnSpecialEnabled
                scCommand.ExecuteNonQuery()
            End Using
        Catch eException As System.Threading.ThreadAbortException
            Throw
        Catch eException As Exception
            Throw New System.ApplicationException("clsDbPosSpecials.Insert: " &
             "Error inserting record to table ""PosSpecials"": " &
             eException.Message, eException)
        End Try
    End Sub
    '****************************************************************

    '****************************************************************
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection,
                                     ByVal drRow As clsDbPosSpecials.clsDrPosSpecials)
        ' Same contract as the connection-owning InsertAutoKeys, but it runs on the caller's open
        ' connection.
        Try
            Dim strSQL As String = "INSERT INTO [PosSpecials] ([SpecialID], " &
             "[SpecialName], [SpecialTotal], [SpecialEnabled]) VALUES (@SpecialID, " &
             "@SpecialName, @SpecialTotal, @SpecialEnabled)"
            ' The key is generated per call and is not taken from the row.
            Dim guidSpecialID As Guid = Guid.NewGuid()
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@SpecialID", SqlDbType.UniqueIdentifier).Value = guidSpecialID
                scCommand.Parameters.Add("@SpecialName", SqlDbType.VarChar).Value = drRow(FieldNameSpecialName)
                scCommand.Parameters.Add("@SpecialTotal", SqlDbType.Money).Value = drRow(FieldNameSpecialTotal)
                scCommand.Parameters.Add("@SpecialEnabled", SqlDbType.Bit).Value = drRow(FieldNameSpecialEnabled)
                scCommand.ExecuteNonQuery()
                ' The key is written back inside the Using block, after the insert has already
                ' succeeded.
                drRow(FieldNameSpecialID) = guidSpecialID
            End Using
        Catch eException As System.Threading.ThreadAbortException
            Throw
        Catch eException As Exception
            ' This wrap uses the InsertAutoKeys prefix, like its connection-owning counterpart.
            Throw New System.ApplicationException("clsDbPosSpecials.InsertAutoKeys: " &
             "Error inserting record to table ""PosSpecials"": " &
             eException.Message, eException)
        End Try
    End Sub
    '****************************************************************

    '****************************************************************
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection,
                                       ByVal drRow As clsDbPosSpecials.clsDrPosSpecials)
        ' Expects the row's SpecialID to be set already. The caller's connection must be open.
        Try
            Dim strSQL As String = "INSERT INTO [PosSpecials] ([SpecialID], " &
             "[SpecialName], [SpecialTotal], [SpecialEnabled]) VALUES (@SpecialID, " &
             "@SpecialName, @SpecialTotal, @SpecialEnabled)"
            ' The command runs on the caller's connection outside any transaction.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' A DBNull key reaches the server as NULL, and the primary key rejects it.
                scCommand.Parameters.Add("@SpecialID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameSpecialID)
                scCommand.Parameters.Add("@SpecialName", SqlDbType.VarChar).Value = drRow(FieldNameSpecialName)
                scCommand.Parameters.Add("@SpecialTotal", SqlDbType.Money).Value = drRow(FieldNameSpecialTotal)
                scCommand.Parameters.Add("@SpecialEnabled", SqlDbType.Bit).Value = drRow(FieldNameSpecialEnabled)
                scCommand.ExecuteNonQuery()
            End Using
        Catch eException As System.Threading.ThreadAbortException
            Throw
        Catch eException As Exception
            ' The failure is wrapped with the Insert prefix.
            Throw New System.ApplicationException("clsDbPosSpecials.Insert: " &
             "Error inserting record to table ""PosSpecials"": " &
             eException.Message, eException)
        End Try
    End Sub
    '****************************************************************

    '****************************************************************
    '* Insert the row into [PosSpecials] table.
    '*
    '* Parameters:
    '* SQL Connection
    '* SQL Transaction
    '* Name of Special
    '* Total Amount of Special
    '* True or False if Enabled
    '*
    '* Returns: New SpecialID
    '****************************************************************

    '****************************************************************
    Friend Shared Function Insert(ByVal scConnection As SqlConnection,
                                  ByVal stTransaction As SqlTransaction,
                                  ByVal strSpecialName As String,
                                  ByVal decSpecialTotal As Decimal,
                                  ByVal blnSpecialEnabled As Boolean) As Guid
        ' This group enlists each command in the caller's transaction. Commit or rollback is left
        ' to the caller, so the returned key refers to a row that exists only if that transaction
        ' commits.
        Try
            Dim strSQL As String = "INSERT INTO [PosSpecials] ([SpecialID], " &
             "[SpecialName], [SpecialTotal], [SpecialEnabled]) VALUES (@SpecialID, " &
             "@SpecialName, @SpecialTotal, @SpecialEnabled)"
            ' The Guid is generated before the insert and is returned even if the caller later
            ' rolls back.
            Dim Id As Guid = Guid.NewGuid
            ' The transaction must belong to this same connection. SqlClient raises
            ' InvalidOperationException at execution if they do not match.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@SpecialID", SqlDbType.UniqueIdentifier).Value = Id
                scCommand.Parameters.Add("@SpecialName", SqlDbType.VarChar).Value = strSpecialName
                scCommand.Parameters.Add("@SpecialTotal", SqlDbType.Money).Value = decSpecialTotal
                scCommand.Parameters.Add("@SpecialEnabled", SqlDbType.Bit).Value = blnSpecialEnabled
                scCommand.ExecuteNonQuery()
            End Using
            ' Only the command is disposed. The connection and the transaction both stay open for
            ' the caller's next statements.
            Return Id
        Catch eException As System.Threading.ThreadAbortException
            Throw
        Catch eException As Exception
            ' A failure here does not roll back the transaction; the caller decides whether to
            ' roll back or continue.
            Throw New System.ApplicationException("clsDbPosSpecials.Insert: " &
             "Error inserting record to table ""PosSpecials"": " &
             eException.Message, eException)
        End Try
    End Function
    '****************************************************************

    Friend Shared Sub Insert(ByVal scConnection As SqlConnection,
                             ByVal stTransaction As SqlTransaction,
                             ByVal guidSpecialID As Guid,
                             ByVal strSpecialName As String,
                             ByVal decSpecialTotal As Decimal,
                             ByVal blnSpecialEnabled As Boolean)
        ' The caller supplies the key, and the insert is enlisted in the caller's transaction.
        Try
            Dim strSQL As String = "INSERT INTO [PosSpecials] ([SpecialID], " &
             "[SpecialName], [SpecialTotal], [SpecialEnabled]) VALUES (@SpecialID, " &
             "@SpecialName, @SpecialTotal, @SpecialEnabled)"
            ' The command joins the supplied transaction, so the row is visible to other
            ' connections only after the caller commits.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@SpecialID", SqlDbType.UniqueIdentifier).Value = guidSpecialID
                scCommand.Parameters.Add("@SpecialName", SqlDbType.VarChar).Value = strSpecialName
                scCommand.Parameters.Add("@SpecialTotal", SqlDbType.Money).Value = decSpecialTotal
                scCommand.Parameters.Add("@SpecialEnabled", SqlDbType.Bit).Value = blnSpecialEnabled
                scCommand.ExecuteNonQuery()
            End Using
        Catch eException As System.Threading.ThreadAbortException
            ' The thread abort is passed through unchanged.
            Throw
        Catch eException As Exception
            ' The failure is wrapped with the Insert prefix, matching the other overloads.
            Throw New System.ApplicationException("clsDbPosSpecials.Insert: " &
             "Error inserting record to table ""PosSpecials"": " &
             eException.Message, eException)
        End Try
    End Sub
    '****************************************************************

    '****************************************************************
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection,
                                     ByVal stTransaction As SqlTransaction,
                                     ByVal drRow As clsDbPosSpecials.clsDrPosSpecials)
        ' This is the transactional form of InsertAutoKeys.
        Try
            Dim strSQL As String = "INSERT INTO [PosSpecials] ([SpecialID], " &
             "[SpecialName], [SpecialTotal], [SpecialEnabled]) VALUES (@SpecialID, " &
             "@SpecialName, @SpecialTotal, @SpecialEnabled)"
            ' The key is created client-side for this call.
            Dim guidSpecialID As Guid = Guid.NewGuid()
            ' The command is enlisted in the caller's transaction.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@SpecialID", SqlDbType.UniqueIdentifier).Value = guidSpecialID
                scCommand.Parameters.Add("@SpecialName", SqlDbType.VarChar).Value = drRow(FieldNameSpecialName)
                scCommand.Parameters.Add("@SpecialTotal", SqlDbType.Money).Value = drRow(FieldNameSpecialTotal)
                scCommand.Parameters.Add("@SpecialEnabled", SqlDbType.Bit).Value = drRow(FieldNameSpecialEnabled)
                scCommand.ExecuteNonQuery()
                ' The row receives the key as soon as the statement succeeds. A later rollback by
                ' the caller removes the database row, but not this value in the row object.
                drRow(FieldNameSpecialID) = guidSpecialID
            End Using
        Catch eException As System.Threading.ThreadAbortException
            Throw
        Catch eException As Exception
            ' The failure is wrapped with the InsertAutoKeys prefix.
            Throw New System.ApplicationException("clsDbPosSpecials.InsertAutoKeys: " &
             "Error inserting record to table ""PosSpecials"": " &
             eException.Message, eException)
        End Try
    End Sub
    '****************************************************************

    '****************************************************************
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection,
                                       ByVal stTransaction As SqlTransaction,
                                       ByVal drRow As clsDbPosSpecials.clsDrPosSpecials)
        ' The row must already hold its SpecialID, and the insert is enlisted in the caller's
        ' transaction.
        Try
            Dim strSQL As String = "INSERT INTO [PosSpecials] ([SpecialID], " &
             "[SpecialName], [SpecialTotal], [SpecialEnabled]) VALUES (@SpecialID, " &
             "@SpecialName, @SpecialTotal, @SpecialEnabled)"
            ' The command uses the caller's connection and transaction, which the caller keeps
            ' ownership of.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The key is read from the row unchanged, so the caller decides uniqueness.
                scCommand.Parameters.Add("@SpecialID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameSpecialID)
                scCommand.Parameters.Add("@SpecialName", SqlDbType.VarChar).Value = drRow(FieldNameSpecialName)
                scCommand.Parameters.Add("@SpecialTotal", SqlDbType.Money).Value = drRow(FieldNameSpecialTotal)
                scCommand.Parameters.Add("@SpecialEnabled", SqlDbType.Bit).Value = drRow(FieldNameSpecialEnabled)
                scCommand.ExecuteNonQuery()
            End Using
        Catch eException As System.Threading.ThreadAbortException
            Throw
        Catch eException As Exception
            ' The failure is wrapped with the Insert prefix.
            Throw New System.ApplicationException("clsDbPosSpecials.Insert: " &
             "Error inserting record to table ""PosSpecials"": " &
             eException.Message, eException)
        End Try
    End Sub
    '****************************************************************

    '****************************************************************
    '* Update the row in [PosSpecials] table.
    '*
    '* Parameters:
    '* SpecialID to be updated
    '* Name of Special
    '* Total Amount of Special
    '* True or False if Enabled
    '****************************************************************

    '****************************************************************
    Friend Shared Sub Update(ByVal guidSpecialID As Guid,
                             ByVal strSpecialName As String,
                             ByVal decSpecialTotal As Decimal,
                             ByVal blnSpecialEnabled As Boolean)
        ' Overwrites all three non-key columns of the row matching guidSpecialID.
        Try
            ' Only the key appears in WHERE, so at most one row changes. If no row has that key,
            ' nothing changes and no error is raised, because the affected-row count is never
            ' checked.
            Dim strSQL As String = "UPDATE [PosSpecials] SET [SpecialName] = " &
             "@SpecialName, [SpecialTotal] = @SpecialTotal, [SpecialEnabled] = " &
             "@SpecialEnabled WHERE [SpecialID] = @SpecialID"
            ' Opens a private connection, so this update is committed on its own and does not join
            ' any outside transaction.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The key is bound as a parameter just like the new values; parameter order
                    ' does not matter because SQL Server matches them by name.
                    scCommand.Parameters.Add("@SpecialID", SqlDbType.UniqueIdentifier).Value = guidSpecialID
                    scCommand.Parameters.Add("@SpecialName", SqlDbType.VarChar).Value = strSpecialName
                    scCommand.Parameters.Add("@SpecialTotal", SqlDbType.Money).Value = decSpecialTotal
                    scCommand.Parameters.Add("@SpecialEnabled", SqlDbType.Bit).Value = blnSpecialEnabled
                    ' A return value of zero, meaning no matching row, is silently accepted.
                    scCommand.ExecuteNonQuery()
                End Using
                ' The connection is closed before the Using block disposes it.
                scConnection.Close()
            End Using
        Catch eException As System.Threading.ThreadAbortException
            Throw
        Catch eException As Exception
            ' The failure is wrapped with the Update prefix and the original exception is kept as
            ' InnerException.
            Throw New System.ApplicationException("clsDbPosSpecials.Update: " &
             "Error updating record in table ""PosSpecials"": " &
             eException.Message, eException)
        End Try
    End Sub
    '****************************************************************

    '****************************************************************
    Friend Shared Sub Update(ByVal drRow As clsDbPosSpecials.clsDrPosSpecials)
        Try
            ' The statement is the same as in the argument-based Update. Every column is rewritten
            ' even if only one has changed in the row.
            Dim strSQL As String = "UPDATE [PosSpecials] SET [SpecialName] = " &
             "@SpecialName, [SpecialTotal] = @SpecialTotal, [SpecialEnabled] = " &
             "@SpecialEnabled WHERE [SpecialID] = @SpecialID"
            ' Each call opens and closes its own connection.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The key is read from the row by column name. A DBNull key matches no row, so
                    ' nothing is updated.
                    scCommand.Parameters.Add("@SpecialID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameSpecialID)
                    scCommand.Parameters.Add("@SpecialName", SqlDbType.VarChar).Value = drRow(FieldNameSpecialName)
                    scCommand.Parameters.Add("@SpecialTotal", SqlDbType.Money).Value = drRow(FieldNameSpecialTotal)
                    scCommand.Parameters.Add("@SpecialEnabled", SqlDbType.Bit).Value = drRow(FieldNameSpecialEnabled)
                    ' As above, a missing row produces no error.
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch eException As System.Threading.ThreadAbortException
            Throw
        Catch eException As Exception
            ' The failure is wrapped with the Update prefix.
            Throw New System.ApplicationException("clsDbPosSpecials.Update: " &
             "Error updating record in table ""PosSpecials"": " &
             eException.Message, eException)
        End Try
    End Sub

    ''' <summary>
    ''' Updates only the columns the caller passes. Each SqlParameter's name, without its @, must be
    ''' the exact column name, because the SET list is built from those names.
    ''' </summary>
    Friend Shared Sub Update(ByVal guidSpecialID As Guid, ByVal ParamArray aspParams() As SqlParameter)

        ' Holds the SQL text. The local names SqlCommand and SqlConnection shadow the type names,
        ' which is why the types are written as SqlClient.SqlCommand and SqlClient.SqlConnection
        ' below.
        Dim SqlCommand As String
        ' Collects one "[Column] = @Column" assignment per parameter, in the order they were
        ' passed.
        Dim ParamList As New List(Of String)
        ' The name checks throw inside this Try, so their messages also arrive wrapped, prefixed
        ' with "clsDbPosSpecials.Update: Error updating record...".
        Try
            ' Names are checked before any connection is opened, so a bad name costs no round
            ' trip.
            For Each param In aspParams
                ' The pattern below would reject a missing @ too; this check only gives that case
                ' its own message.
                If Not param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + param.ParameterName)
                End If
                ' The pattern allows only @ followed by word characters, so brackets, spaces or
                ' other SQL text cannot reach the column list built on the next line.
                If Not System.Text.RegularExpressions.Regex.IsMatch(param.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Invalid parameter name. Parameter: " + param.ParameterName)
                End If
                ' For example, a parameter "@SpecialTotal" becomes "[SpecialTotal] =
                ' @SpecialTotal".
                ParamList.Add("[" + param.ParameterName.TrimStart("@"c) + "] = " + param.ParameterName)
            Next

            ' With @SpecialName and @SpecialEnabled this gives "UPDATE [PosSpecials] SET
            ' [SpecialName] = @SpecialName, [SpecialEnabled] = @SpecialEnabled WHERE [SpecialID] =
            ' @SpecialID". With no parameters the SET list is empty, and the server rejects the
            ' statement.
            SqlCommand = "UPDATE [PosSpecials] SET " + String.Join(", ", ParamList.ToArray) + " WHERE [SpecialID] = @SpecialID"
            ' Opens a private connection, so this update commits on its own.
            Using SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
                SqlConnection.Open()
                ' The command text has already been built from validated names; the values
                ' themselves travel only as parameters.
                Using cmd = New SqlClient.SqlCommand(SqlCommand, SqlConnection)
                    cmd.CommandTimeout = 30
                    ' The key parameter is added first, and the caller's parameters follow it.
                    cmd.Parameters.Add("@SpecialID", SqlDbType.UniqueIdentifier).Value = guidSpecialID
                    ' AddRange adds the caller's own SqlParameter objects. A parameter that
                    ' already belongs to another command's collection makes SqlClient throw, so
                    ' each one needs to be new.
                    cmd.Parameters.AddRange(aspParams)
                    ' As in the other updates, an unmatched key changes nothing and raises no
                    ' error.
                    cmd.ExecuteNonQuery()
                End Using
                ' The connection is closed before the Using block disposes it.
                SqlConnection.Close()
            End Using
        Catch ThreadEx As System.Threading.ThreadAbortException
            ' The thread abort is rethrown unchanged.
            Throw
        Catch Ex As Exception
            ' Both the name-check failures and the database errors reach the caller through this
            ' single wrap.
            Throw New ApplicationException("clsDbPosSpecials.Update: Error updating record in table ""PosSpecials"": " + Ex.Message, Ex)
        End Try
    End Sub
End Class
