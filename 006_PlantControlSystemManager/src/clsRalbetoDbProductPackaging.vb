' Writes rows to the ProductPackaging table through parameterised INSERT and UPDATE statements, in
' three families of overloads. The first family opens and closes its own connection from
' Connection.RalbetoConnectionString. The second runs on an open connection the caller supplies,
' and the third also enlists the caller's SqlTransaction. Auto-key inserts send only the
' ProductPackaging text and then read the generated key back with SELECT @@Identity on the same
' connection, either returning it or storing it into the row object's ProductPackagingID item.
' Explicit-key inserts send the key themselves, and every method rethrows ThreadAbortException
' unchanged while wrapping any other failure in an ApplicationException with a class-name prefix
' and the original as InnerException.
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbProductPackaging

#Region "Field Names"

#Region "ProductPackagingID"

    ' ReSharper disable InconsistentNaming
    '***********************************************************************
    '''<summary>In-line comments for <see cref="ProductPackagingID"/> Field Name.</summary>
    Public Const FieldNameProductPackagingID As String = "ProductPackagingID"
    ' ReSharper restore InconsistentNaming
    '***********************************************************************

    ' ReSharper disable InconsistentNaming
    '***********************************************************************
    '''<summary>In-line comments for <see cref="ProductPackagingID"/> SqlDbType.</summary>
    Public Const FieldTypeProductPackagingID As SqlDbType = SqlDbType.Int
    ' ReSharper restore InconsistentNaming
    '***********************************************************************

#End Region

#Region "ProductPackaging"

    ' ReSharper disable InconsistentNaming
    '***********************************************************************
    '''<summary>In-line comments for <see cref="ProductPackaging"/> Field Name.</summary>
    Public Const FieldNameProductPackaging As String = "ProductPackaging"
    ' ReSharper restore InconsistentNaming
    '***********************************************************************

    ' ReSharper disable InconsistentNaming
    '***********************************************************************
    '''<summary>In-line comments for <see cref="ProductPackaging"/> SqlDbType.</summary>
    Public Const FieldTypeProductPackaging As SqlDbType = SqlDbType.VarChar
    ' ReSharper restore InconsistentNaming
    '***********************************************************************

#End Region

#End Region

    Friend Shared Function Insert(strProductPackaging As String) As Integer
        Try
            Const strSql As String = "INSERT INTO [ProductPackaging] ([ProductPackaging]) " & _
             "VALUES (@ProductPackaging)"
            ' The connection belongs to this method, and the Using disposes it even when a command
            ' throws, so a failed insert does not leave it open.
            Using scConn = New SqlConnection(Connection.RalbetoConnectionString)
                scConn.Open()
                Using cmdInsert = New SqlCommand(strSql, scConn)
                    ' Limits the insert to 15 seconds instead of the default 30; a timeout raises
                    ' a SqlException that the general Catch below wraps.
                    cmdInsert.CommandTimeout = 15
                    ' ReSharper disable ArgumentsStyleOther
                    ' ReSharper disable ArgumentsStyleNamedExpression
                    ' ReSharper disable ArgumentsStyleAnonymousFunction
                    ' ReSharper disable ArgumentsStyleLiteral
                    '***********************************************************************
                    ' Set parameters and their values.
                    '***********************************************************************
                    cmdInsert.Parameters.Add("@ProductPackaging", SqlDbType.VarChar).Value = strProductPackaging
                    ' ReSharper restore ArgumentsStyleLiteral
                    ' ReSharper restore ArgumentsStyleAnonymousFunction
                    ' ReSharper restore ArgumentsStyleNamedExpression
                    ' ReSharper restore ArgumentsStyleOther
                    '***********************************************************************
                    ' Execute the Insert Sql Command.
                    '***********************************************************************
                    cmdInsert.ExecuteNonQuery()
                End Using
                '***********************************************************************
                ' Retrieve the auto-generated ProductPackagingID.
                '***********************************************************************
                Using cmdIdentity = New SqlCommand("SELECT @@Identity", scConn)
                    ' The identity query gets the same 15-second limit and must run after
                    ' ExecuteNonQuery on the same scConn, or there is no fresh identity value to
                    ' read.
                    cmdIdentity.CommandTimeout = 15
                    ' @@Identity comes back as a numeric value, which reaches .NET as a Decimal,
                    ' so CInt converts it. For example, a generated key of 42 arrives as 42D and
                    ' is returned as 42. Assigning to the function name sets the value returned
                    ' once the Using and Try blocks finish.
                    Insert = CInt(cmdIdentity.ExecuteScalar())
                End Using
                ' The key has already been read, so nothing needs the connection after this point;
                ' the Using then disposes it.
                scConn.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' Rethrows the abort unwrapped so callers see ThreadAbortException itself; without
            ' this clause the general Catch below would hide it inside an ApplicationException.
            Throw
        Catch ex As Exception
            ' Wraps every other failure, such as SQL errors, timeouts or the CInt conversion, and
            ' keeps the original exception as InnerException so its details and stack trace
            ' survive.
            Throw New ApplicationException("clsRalbetoDbProductPackaging.Insert: " & _
             "Error inserting record to table ""ProductPackaging"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Adds one row with a key chosen by the caller, on a connection this method opens, and returns
    ''' nothing because the key is already known. The three statements go to SQL Server as one batch
    ''' on one session, so IDENTITY_INSERT is switched on just around this insert. Any error SQL
    ''' Server raises for the batch, such as a key the table refuses, surfaces as the wrapped
    ''' ApplicationException.
    ''' </summary>
    Friend Shared Sub Insert(intProductPackagingID As Integer, strProductPackaging As String)
        Try
            ' IDENTITY_INSERT is a per-session setting, so it has to travel in the same batch as
            ' the INSERT. SQL Server also accepts an explicit identity value only when the INSERT
            ' lists its columns, which is why ProductPackagingID is named.
            Const strSql As String = "SET IDENTITY_INSERT [ProductPackaging] ON; INSERT INTO [ProductPackaging] ([ProductPackagingID], [ProductPackaging]) " & _
             "VALUES (@ProductPackagingID, @ProductPackaging); SET IDENTITY_INSERT [ProductPackaging] OFF"
            ' Opens a connection used only for this batch; the Using disposes it on success and on
            ' failure.
            Using scConn = New SqlConnection(Connection.RalbetoConnectionString)
                scConn.Open()
                Using cmd = New SqlCommand(strSql, scConn)
                    ' The 15-second limit covers all three statements of the batch together.
                    cmd.CommandTimeout = 15
                    ' ReSharper disable ArgumentsStyleOther
                    ' ReSharper disable ArgumentsStyleNamedExpression
                    ' ReSharper disable ArgumentsStyleAnonymousFunction
                    ' ReSharper disable ArgumentsStyleLiteral
                    '***********************************************************************
                    ' Set parameters and their values.
                    '***********************************************************************
                    cmd.Parameters.Add("@ProductPackagingID", SqlDbType.Int).Value = intProductPackagingID
                    ' Both parameters are typed explicitly, Int for the key and VarChar for the
                    ' text, matching FieldTypeProductPackagingID and FieldTypeProductPackaging. No
                    ' size is given, so SqlClient sizes the VarChar from the value it is sent.
                    cmd.Parameters.Add("@ProductPackaging", SqlDbType.VarChar).Value = strProductPackaging
                    ' ReSharper restore ArgumentsStyleLiteral
                    ' ReSharper restore ArgumentsStyleAnonymousFunction
                    ' ReSharper restore ArgumentsStyleNamedExpression
                    ' ReSharper restore ArgumentsStyleOther
                    '***********************************************************************
                    ' Execute the Insert Sql Command.
                    '***********************************************************************
                    cmd.ExecuteNonQuery
                End Using
                ' The batch has finished, including the statement that turns IDENTITY_INSERT off,
                ' before the connection is closed.
                scConn.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' Lets a thread abort pass through as itself rather than as an ApplicationException.
            Throw
        Catch ex As Exception
            ' Any other failure is rethrown with the class-name prefix and the original exception
            ' attached as InnerException.
            Throw New ApplicationException("clsRalbetoDbProductPackaging.Insert: " & _
             "Error inserting record to table ""ProductPackaging"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-object form of the auto-key insert. It reads the ProductPackaging item from drRow,
    ''' inserts it on a connection opened here, and writes the generated key back into drRow's
    ''' ProductPackagingID item, so the caller's row object changes in place and nothing is
    ''' returned.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(drRow As clsRalbetoDrProductPackaging)
        Try
            Const strSql As String = "INSERT INTO [ProductPackaging] ([ProductPackaging]) " & _
             "VALUES (@ProductPackaging)"
            ' The insert and the identity query below share this connection, which is what lets
            ' @@Identity see the key of this insert.
            Using scConn = New SqlConnection(Connection.RalbetoConnectionString)
                scConn.Open()
                Using cmd = New SqlCommand(strSql, scConn)
                    ' The parameter value set below is taken straight from drRow.Item as an
                    ' object, so whatever that item holds is handed to SqlClient without
                    ' conversion here.
                    cmd.CommandTimeout = 15
                    ' ReSharper disable ArgumentsStyleOther
                    ' ReSharper disable ArgumentsStyleNamedExpression
                    ' ReSharper disable ArgumentsStyleAnonymousFunction
                    ' ReSharper disable ArgumentsStyleLiteral
                    '***********************************************************************
                    ' Set parameters and their values.
                    '***********************************************************************
                    cmd.Parameters.Add("@ProductPackaging", SqlDbType.VarChar).Value = drRow.Item(FieldNameProductPackaging)
                    ' ReSharper restore ArgumentsStyleLiteral
                    ' ReSharper restore ArgumentsStyleAnonymousFunction
                    ' ReSharper restore ArgumentsStyleNamedExpression
                    ' ReSharper restore ArgumentsStyleOther
                    '***********************************************************************
                    ' Execute the Insert Sql Command.
                    '***********************************************************************
                    cmd.ExecuteNonQuery()
                End Using
                '***********************************************************************
                ' Retrieve the auto-generated ProductPackagingID.
                '***********************************************************************
                Using cmdIdentity = New SqlCommand("SELECT @@Identity", scConn)
                    ' Runs after ExecuteNonQuery on the same scConn and with the same 15-second
                    ' limit.
                    cmdIdentity.CommandTimeout = 15
                    ' Stores the raw scalar without CInt, unlike the Integer-returning Insert, so
                    ' the item receives the numeric value as SqlClient returned it. This write is
                    ' the only way the caller learns the new key.
                    drRow.Item(FieldNameProductPackagingID) = cmdIdentity.ExecuteScalar()
                End Using
                ' drRow already holds the new key when the connection is closed.
                scConn.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' A thread abort is rethrown as is; drRow keeps whatever was written to it before the
            ' abort.
            Throw
        Catch ex As Exception
            ' Wraps other failures with the InsertAutoKeys prefix; if the insert itself failed,
            ' drRow's key item was never written.
            Throw New ApplicationException("clsRalbetoDbProductPackaging.InsertAutoKeys: " & _
             "Error inserting record to table ""ProductPackaging"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-object form of the explicit-key insert on its own connection. The key and the text both
    ''' come from drRow's items, and the batch switches IDENTITY_INSERT around the INSERT as the
    ''' Integer/String overload does. drRow is only read here and is never written.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(drRow As clsRalbetoDrProductPackaging)
        Try
            ' The same three-statement batch as the Integer/String overload, kept in one command
            ' so that SET IDENTITY_INSERT applies to the session that runs the INSERT.
            Const strSql As String = "SET IDENTITY_INSERT [ProductPackaging] ON; INSERT INTO [ProductPackaging] ([ProductPackagingID], [ProductPackaging]) " & _
             "VALUES (@ProductPackagingID, @ProductPackaging); SET IDENTITY_INSERT [ProductPackaging] OFF"
            ' Opens a connection used only for this batch.
            Using scConn = New SqlConnection(Connection.RalbetoConnectionString)
                scConn.Open()
                Using cmd = New SqlCommand(strSql, scConn)
                    ' The 15-second limit applies to the whole batch.
                    cmd.CommandTimeout = 15
                    ' ReSharper disable ArgumentsStyleOther
                    ' ReSharper disable ArgumentsStyleNamedExpression
                    ' ReSharper disable ArgumentsStyleAnonymousFunction
                    ' ReSharper disable ArgumentsStyleLiteral
                    '***********************************************************************
                    ' Set parameters and their values.
                    '***********************************************************************
                    cmd.Parameters.Add("@ProductPackagingID", SqlDbType.Int).Value = drRow.Item(FieldNameProductPackagingID)
                    ' The key item is sent as an Int parameter. If it holds a value SqlClient
                    ' cannot convert to Int, ExecuteNonQuery fails and the error is wrapped below.
                    cmd.Parameters.Add("@ProductPackaging", SqlDbType.VarChar).Value = drRow.Item(FieldNameProductPackaging)
                    ' ReSharper restore ArgumentsStyleLiteral
                    ' ReSharper restore ArgumentsStyleAnonymousFunction
                    ' ReSharper restore ArgumentsStyleNamedExpression
                    ' ReSharper restore ArgumentsStyleOther
                    '***********************************************************************
                    ' Execute the Insert Sql Command.
                    '***********************************************************************
                    cmd.ExecuteNonQuery
                End Using
                ' Closes the connection after the batch has finished.
                scConn.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' Wraps other failures with the class-name prefix and keeps the original as
            ' InnerException.
            Throw New ApplicationException("clsRalbetoDbProductPackaging.Insert: " & _
             "Error inserting record to table ""ProductPackaging"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Function Insert(scConnection As SqlConnection, strProductPackaging As String) As Integer
        Try
            Const strSql As String = "INSERT INTO [ProductPackaging] ([ProductPackaging]) " & _
             "VALUES (@ProductPackaging)"
            ' Only the command is disposed here; scConnection stays open for the caller.
            Using cmdInsert = New SqlCommand(strSql, scConnection)
                cmdInsert.CommandTimeout = 15
                ' ReSharper disable ArgumentsStyleOther
                ' ReSharper disable ArgumentsStyleNamedExpression
                ' ReSharper disable ArgumentsStyleAnonymousFunction
                ' ReSharper disable ArgumentsStyleLiteral
                '***********************************************************************
                ' Set parameters and their values.
                '***********************************************************************
                cmdInsert.Parameters.Add("@ProductPackaging", SqlDbType.VarChar).Value = strProductPackaging
                ' ReSharper restore ArgumentsStyleLiteral
                ' ReSharper restore ArgumentsStyleAnonymousFunction
                ' ReSharper restore ArgumentsStyleNamedExpression
                ' ReSharper restore ArgumentsStyleOther
                '***********************************************************************
                ' Execute the Insert Sql Command.
                '***********************************************************************
                cmdInsert.ExecuteNonQuery
            End Using
            '***********************************************************************
            ' Retrieve the auto-generated ProductPackagingID.
            '***********************************************************************
            Using cmdIdentity = New SqlCommand("SELECT @@Identity", scConnection)
                ' The identity query runs on scConnection, the session that performed the insert,
                ' with the same 15-second limit.
                cmdIdentity.CommandTimeout = 15
                ' Converts the Decimal result of @@Identity to Integer and returns it; for
                ' example, 7D becomes 7.
                Insert = CInt(cmdIdentity.ExecuteScalar())
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped; scConnection is left as it was, for the caller
            ' to handle.
            Throw
        Catch ex As Exception
            ' Wraps other failures; the caller's connection is not closed by this path either.
            Throw New ApplicationException("clsRalbetoDbProductPackaging.Insert: " & _
             "Error inserting record to table ""ProductPackaging"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Explicit-key insert on the caller's connection. Unlike the self-connected overload, this
    ''' statement does not switch IDENTITY_INSERT, so SQL Server accepts the explicit
    ''' ProductPackagingID only if IDENTITY_INSERT is already ON for ProductPackaging on this
    ''' session. Otherwise the INSERT raises an error that is wrapped below.
    ''' </summary>
    Friend Shared Sub Insert(scConnection As SqlConnection, intProductPackagingID As Integer, strProductPackaging As String)
        Try
            ' Single INSERT with an explicit column list; any IDENTITY_INSERT setting comes from
            ' the state of the caller's session.
            Const strSql As String = "INSERT INTO [ProductPackaging] ([ProductPackagingID], [ProductPackaging]) " & _
             "VALUES (@ProductPackagingID, @ProductPackaging)"
            ' The command uses the caller's connection and is disposed here, but the connection is
            ' not.
            Using cmd = New SqlCommand(strSql, scConnection)
                ' 15-second limit on the single INSERT.
                cmd.CommandTimeout = 15
                ' ReSharper disable ArgumentsStyleOther
                ' ReSharper disable ArgumentsStyleNamedExpression
                ' ReSharper disable ArgumentsStyleAnonymousFunction
                ' ReSharper disable ArgumentsStyleLiteral
                '***********************************************************************
                ' Set parameters and their values.
                '***********************************************************************
                cmd.Parameters.Add("@ProductPackagingID", SqlDbType.Int).Value = intProductPackagingID
                ' The key is sent as Int and the text as VarChar sized from the value, as in the
                ' other explicit-key overloads.
                cmd.Parameters.Add("@ProductPackaging", SqlDbType.VarChar).Value = strProductPackaging
                ' ReSharper restore ArgumentsStyleLiteral
                ' ReSharper restore ArgumentsStyleAnonymousFunction
                ' ReSharper restore ArgumentsStyleNamedExpression
                ' ReSharper restore ArgumentsStyleOther
                '***********************************************************************
                ' Execute the Insert Sql Command.
                '***********************************************************************
                cmd.ExecuteNonQuery
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' Wraps other failures, including the error raised when IDENTITY_INSERT is not ON for
            ' this table on the session.
            Throw New ApplicationException("clsRalbetoDbProductPackaging.Insert: " & _
             "Error inserting record to table ""ProductPackaging"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub InsertAutoKeys(scConnection As SqlConnection, drRow As clsRalbetoDrProductPackaging)
        Try
            Const strSql As String = "INSERT INTO [ProductPackaging] ([ProductPackaging]) " & _
             "VALUES (@ProductPackaging)"
            ' Only the insert command is disposed; the identity query below reuses the same
            ' scConnection.
            Using cmdInsert = New SqlCommand(strSql, scConnection)
                cmdInsert.CommandTimeout = 15
                ' ReSharper disable ArgumentsStyleOther
                ' ReSharper disable ArgumentsStyleNamedExpression
                ' ReSharper disable ArgumentsStyleAnonymousFunction
                ' ReSharper disable ArgumentsStyleLiteral
                '***********************************************************************
                ' Set parameters and their values.
                '***********************************************************************
                cmdInsert.Parameters.Add("@ProductPackaging", SqlDbType.VarChar).Value = drRow.Item(FieldNameProductPackaging)
                ' ReSharper restore ArgumentsStyleLiteral
                ' ReSharper restore ArgumentsStyleAnonymousFunction
                ' ReSharper restore ArgumentsStyleNamedExpression
                ' ReSharper restore ArgumentsStyleOther
                '***********************************************************************
                ' Execute the Insert Sql Command.
                '***********************************************************************
                cmdInsert.ExecuteNonQuery
            End Using
            '***********************************************************************
            ' Retrieve the auto-generated ProductPackagingID.
            '***********************************************************************
            Using cmdIdentity = New SqlCommand("SELECT @@Identity", scConnection)
                ' The identity query has the same 15-second limit and follows the insert on the
                ' same session.
                cmdIdentity.CommandTimeout = 15
                ' Writes the raw scalar into drRow's key item, so the caller's row object carries
                ' the new key after a successful call.
                drRow.Item(FieldNameProductPackagingID) = cmdIdentity.ExecuteScalar()
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' Wraps other failures with the InsertAutoKeys prefix; if the insert failed, drRow's
            ' key item was not touched.
            Throw New ApplicationException("clsRalbetoDbProductPackaging.InsertAutoKeys: " & _
             "Error inserting record to table ""ProductPackaging"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-object explicit-key insert on the caller's connection. Both values come from drRow, and
    ''' as in the Integer/String overload on a supplied connection, IDENTITY_INSERT must already be
    ''' ON for ProductPackaging on that session. drRow is only read.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(scConnection As SqlConnection, drRow As clsRalbetoDrProductPackaging)
        Try
            ' Single INSERT naming both columns; no SET IDENTITY_INSERT is sent from here.
            Const strSql As String = "INSERT INTO [ProductPackaging] ([ProductPackagingID], [ProductPackaging]) " & _
             "VALUES (@ProductPackagingID, @ProductPackaging)"
            ' The command is disposed here; scConnection stays open for the caller.
            Using cmd = New SqlCommand(strSql, scConnection)
                ' 15-second limit on the INSERT.
                cmd.CommandTimeout = 15
                ' ReSharper disable ArgumentsStyleOther
                ' ReSharper disable ArgumentsStyleNamedExpression
                ' ReSharper disable ArgumentsStyleAnonymousFunction
                ' ReSharper disable ArgumentsStyleLiteral
                '***********************************************************************
                ' Set parameters and their values.
                '***********************************************************************
                cmd.Parameters.Add("@ProductPackagingID", SqlDbType.Int).Value = drRow.Item(FieldNameProductPackagingID)
                ' Values come from drRow's items as objects and are sent as Int and VarChar
                ' parameters; a value that cannot be converted fails at ExecuteNonQuery.
                cmd.Parameters.Add("@ProductPackaging", SqlDbType.VarChar).Value = drRow.Item(FieldNameProductPackaging)
                ' ReSharper restore ArgumentsStyleLiteral
                ' ReSharper restore ArgumentsStyleAnonymousFunction
                ' ReSharper restore ArgumentsStyleNamedExpression
                ' ReSharper restore ArgumentsStyleOther
                '***********************************************************************
                ' Execute the Insert Sql Command.
                '***********************************************************************
                cmd.ExecuteNonQuery
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' Wraps other failures with the class-name prefix and keeps the original as
            ' InnerException.
            Throw New ApplicationException("clsRalbetoDbProductPackaging.Insert: " & _
             "Error inserting record to table ""ProductPackaging"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Auto-key insert inside the caller's transaction. Both the insert and the identity query
    ''' carry stTransaction, because SqlClient requires every command on a connection with a pending
    ''' local transaction to be given that transaction and throws otherwise. The new row becomes
    ''' permanent only when the caller commits, and a rollback discards it even though its key has
    ''' already been returned.
    ''' </summary>
    Friend Shared Function Insert(scConnection As SqlConnection, stTransaction As SqlTransaction, strProductPackaging As String) As Integer
        Try
            Const strSql As String = "INSERT INTO [ProductPackaging] ([ProductPackaging]) " & _
             "VALUES (@ProductPackaging)"
            ' The command gets both the connection and the transaction, and stTransaction must
            ' belong to scConnection.
            Using cmdInsert = New SqlCommand(strSql, scConnection, stTransaction)
                cmdInsert.CommandTimeout = 15
                ' ReSharper disable ArgumentsStyleOther
                ' ReSharper disable ArgumentsStyleNamedExpression
                ' ReSharper disable ArgumentsStyleAnonymousFunction
                ' ReSharper disable ArgumentsStyleLiteral
                '***********************************************************************
                ' Set parameters and their values.
                '***********************************************************************
                cmdInsert.Parameters.Add("@ProductPackaging", SqlDbType.VarChar).Value = strProductPackaging
                ' ReSharper restore ArgumentsStyleLiteral
                ' ReSharper restore ArgumentsStyleAnonymousFunction
                ' ReSharper restore ArgumentsStyleNamedExpression
                ' ReSharper restore ArgumentsStyleOther
                '***********************************************************************
                ' Execute the Insert Sql Command.
                '***********************************************************************
                cmdInsert.ExecuteNonQuery
            End Using
            '***********************************************************************
            ' Retrieve the auto-generated ProductPackagingID.
            '***********************************************************************
            Using cmdIdentity = New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                ' The identity query also needs stTransaction; leaving it off would make
                ' ExecuteScalar throw while the transaction is pending.
                cmdIdentity.CommandTimeout = 15
                ' Converts the Decimal from @@Identity to Integer and returns it before the caller
                ' commits or rolls back.
                Insert = CInt(cmdIdentity.ExecuteScalar())
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped; this method neither commits nor rolls back, so
            ' the transaction is left to the caller.
            Throw
        Catch ex As Exception
            ' Wraps other failures; deciding whether to roll back stays with the caller.
            Throw New ApplicationException("clsRalbetoDbProductPackaging.Insert: " & _
             "Error inserting record to table ""ProductPackaging"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Explicit-key insert inside the caller's transaction. As with the other overloads that run on
    ''' a supplied connection, IDENTITY_INSERT must already be ON for ProductPackaging on the
    ''' session, and the insert is committed or rolled back only by the caller.
    ''' </summary>
    Friend Shared Sub Insert(scConnection As SqlConnection, stTransaction As SqlTransaction, intProductPackagingID As Integer, strProductPackaging As String)
        Try
            ' Single INSERT with both columns listed; it does not change IDENTITY_INSERT.
            Const strSql As String = "INSERT INTO [ProductPackaging] ([ProductPackagingID], [ProductPackaging]) " & _
             "VALUES (@ProductPackagingID, @ProductPackaging)"
            ' Enlists the command in stTransaction, which SqlClient requires while that
            ' transaction is pending on scConnection.
            Using cmd = New SqlCommand(strSql, scConnection, stTransaction)
                ' 15-second limit on the INSERT.
                cmd.CommandTimeout = 15
                ' ReSharper disable ArgumentsStyleOther
                ' ReSharper disable ArgumentsStyleNamedExpression
                ' ReSharper disable ArgumentsStyleAnonymousFunction
                ' ReSharper disable ArgumentsStyleLiteral
                '***********************************************************************
                ' Set parameters and their values.
                '***********************************************************************
                cmd.Parameters.Add("@ProductPackagingID", SqlDbType.Int).Value = intProductPackagingID
                ' Key as Int, text as VarChar sized from the value.
                cmd.Parameters.Add("@ProductPackaging", SqlDbType.VarChar).Value = strProductPackaging
                ' ReSharper restore ArgumentsStyleLiteral
                ' ReSharper restore ArgumentsStyleAnonymousFunction
                ' ReSharper restore ArgumentsStyleNamedExpression
                ' ReSharper restore ArgumentsStyleOther
                '***********************************************************************
                ' Execute the Insert Sql Command.
                '***********************************************************************
                cmd.ExecuteNonQuery
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped, and the transaction is left to the caller.
            Throw
        Catch ex As Exception
            ' Wraps other failures; no rollback is issued here.
            Throw New ApplicationException("clsRalbetoDbProductPackaging.Insert: " & _
             "Error inserting record to table ""ProductPackaging"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub InsertAutoKeys(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsRalbetoDrProductPackaging)
        Try
            Const strSql As String = "INSERT INTO [ProductPackaging] ([ProductPackaging]) " & _
             "VALUES (@ProductPackaging)"
            ' The insert command is enlisted in stTransaction; the identity query below must be
            ' enlisted as well.
            Using cmdInsert = New SqlCommand(strSql, scConnection, stTransaction)
                cmdInsert.CommandTimeout = 15
                ' ReSharper disable ArgumentsStyleOther
                ' ReSharper disable ArgumentsStyleNamedExpression
                ' ReSharper disable ArgumentsStyleAnonymousFunction
                ' ReSharper disable ArgumentsStyleLiteral
                '***********************************************************************
                ' Set parameters and their values.
                '***********************************************************************
                cmdInsert.Parameters.Add("@ProductPackaging", SqlDbType.VarChar).Value = drRow.Item(FieldNameProductPackaging)
                ' ReSharper restore ArgumentsStyleLiteral
                ' ReSharper restore ArgumentsStyleAnonymousFunction
                ' ReSharper restore ArgumentsStyleNamedExpression
                ' ReSharper restore ArgumentsStyleOther
                '***********************************************************************
                ' Execute the Insert Sql Command.
                '***********************************************************************
                cmdInsert.ExecuteNonQuery
            End Using
            '***********************************************************************
            ' Retrieve the auto-generated ProductPackagingID.
            '***********************************************************************
            Using cmdIdentity = New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                ' Runs on the same session and transaction as the insert, so @@Identity reflects
                ' this insert.
                cmdIdentity.CommandTimeout = 15
                ' Writes the raw scalar into drRow's key item, with no Integer conversion here.
                drRow.Item(FieldNameProductPackagingID) = cmdIdentity.ExecuteScalar()
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' Wraps other failures with the InsertAutoKeys prefix; the transaction is still the
            ' caller's to roll back.
            Throw New ApplicationException("clsRalbetoDbProductPackaging.InsertAutoKeys: " & _
             "Error inserting record to table ""ProductPackaging"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-object explicit-key insert inside the caller's transaction. Both values are read from
    ''' drRow, IDENTITY_INSERT must already be ON for the table on the session, and commit or
    ''' rollback is left to the caller.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsRalbetoDrProductPackaging)
        Try
            ' Single INSERT naming both columns; nothing here changes IDENTITY_INSERT.
            Const strSql As String = "INSERT INTO [ProductPackaging] ([ProductPackagingID], [ProductPackaging]) " & _
             "VALUES (@ProductPackagingID, @ProductPackaging)"
            ' Enlists the command in the caller's pending transaction.
            Using cmd = New SqlCommand(strSql, scConnection, stTransaction)
                ' 15-second limit on the INSERT.
                cmd.CommandTimeout = 15
                ' ReSharper disable ArgumentsStyleOther
                ' ReSharper disable ArgumentsStyleNamedExpression
                ' ReSharper disable ArgumentsStyleAnonymousFunction
                ' ReSharper disable ArgumentsStyleLiteral
                '***********************************************************************
                ' Set parameters and their values.
                '***********************************************************************
                cmd.Parameters.Add("@ProductPackagingID", SqlDbType.Int).Value = drRow.Item(FieldNameProductPackagingID)
                ' Sends drRow's items as Int and VarChar parameters; a value that cannot be
                ' converted fails at ExecuteNonQuery inside the transaction.
                cmd.Parameters.Add("@ProductPackaging", SqlDbType.VarChar).Value = drRow.Item(FieldNameProductPackaging)
                ' ReSharper restore ArgumentsStyleLiteral
                ' ReSharper restore ArgumentsStyleAnonymousFunction
                ' ReSharper restore ArgumentsStyleNamedExpression
                ' ReSharper restore ArgumentsStyleOther
                '***********************************************************************
                ' Execute the Insert Sql Command.
                '***********************************************************************
                cmd.ExecuteNonQuery
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' Wraps other failures; no rollback is issued here.
            Throw New ApplicationException("clsRalbetoDbProductPackaging.Insert: " & _
             "Error inserting record to table ""ProductPackaging"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites the ProductPackaging text of the row whose key is intProductPackagingID, on a
    ''' connection opened here. The count that ExecuteNonQuery returns is not examined, so a key
    ''' that matches no row updates zero rows and raises no error.
    ''' </summary>
    Friend Shared Sub Update(intProductPackagingID As Integer, strProductPackaging As String)
        Try
            ' The WHERE clause matches on the key, so at most the rows with that
            ' ProductPackagingID are changed.
            Const strSql As String = "UPDATE [ProductPackaging] SET " & _
             "[ProductPackaging] = @ProductPackaging WHERE [ProductPackagingID] = @ProductPackagingID"
            ' Opens a connection used only for this update.
            Using scConn = New SqlConnection(Connection.RalbetoConnectionString)
                scConn.Open()
                Using cmd = New SqlCommand(strSql, scConn)
                    ' 15-second limit on the UPDATE.
                    cmd.CommandTimeout = 15
                    ' ReSharper disable ArgumentsStyleOther
                    ' ReSharper disable ArgumentsStyleNamedExpression
                    ' ReSharper disable ArgumentsStyleAnonymousFunction
                    ' ReSharper disable ArgumentsStyleLiteral
                    '***********************************************************************
                    ' Set parameters and their values.
                    '***********************************************************************
                    cmd.Parameters.Add("@ProductPackagingID", SqlDbType.Int).Value = intProductPackagingID
                    ' The key is bound as Int and the new text as VarChar sized from the value.
                    cmd.Parameters.Add("@ProductPackaging", SqlDbType.VarChar).Value = strProductPackaging
                    ' ReSharper restore ArgumentsStyleLiteral
                    ' ReSharper restore ArgumentsStyleAnonymousFunction
                    ' ReSharper restore ArgumentsStyleNamedExpression
                    ' ReSharper restore ArgumentsStyleOther
                    '***********************************************************************
                    ' Execute the Update SqlCommand.
                    '***********************************************************************
                    cmd.ExecuteNonQuery
                End Using
                ' Closes the connection after the update.
                scConn.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' Wraps other failures with the Update prefix and keeps the original as
            ' InnerException.
            Throw New ApplicationException("clsRalbetoDbProductPackaging.Update: " & _
             "Error updating record in table ""ProductPackaging"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-object form of the single-column update on its own connection. It takes the key and the
    ''' new text from drRow's items and writes the text into the matching table row; drRow itself is
    ''' not changed.
    ''' </summary>
    Friend Shared Sub Update(drRow As clsRalbetoDrProductPackaging)
        Try
            ' Same UPDATE as the Integer/String overload, with the key used only in WHERE.
            Const strSql As String = "UPDATE [ProductPackaging] SET " & _
             "[ProductPackaging] = @ProductPackaging WHERE [ProductPackagingID] = @ProductPackagingID"
            ' Opens a connection used only for this update.
            Using scConn = New SqlConnection(Connection.RalbetoConnectionString)
                scConn.Open()
                Using cmd = New SqlCommand(strSql, scConn)
                    ' 15-second limit on the UPDATE.
                    cmd.CommandTimeout = 15
                    ' ReSharper disable ArgumentsStyleOther
                    ' ReSharper disable ArgumentsStyleNamedExpression
                    ' ReSharper disable ArgumentsStyleAnonymousFunction
                    ' ReSharper disable ArgumentsStyleLiteral
                    '***********************************************************************
                    ' Set parameters and their values.
                    '***********************************************************************
                    cmd.Parameters.Add("@ProductPackagingID", SqlDbType.Int).Value = drRow.Item(FieldNameProductPackagingID)
                    ' Both values come from drRow.Item as objects; SqlClient converts them to Int
                    ' and VarChar when the command runs.
                    cmd.Parameters.Add("@ProductPackaging", SqlDbType.VarChar).Value = drRow.Item(FieldNameProductPackaging)
                    ' ReSharper restore ArgumentsStyleLiteral
                    ' ReSharper restore ArgumentsStyleAnonymousFunction
                    ' ReSharper restore ArgumentsStyleNamedExpression
                    ' ReSharper restore ArgumentsStyleOther
                    '***********************************************************************
                    ' Execute the Update SqlCommand.
                    '***********************************************************************
                    cmd.ExecuteNonQuery
                End Using
                ' Closes the connection after the update.
                scConn.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' Wraps other failures with the Update prefix.
            Throw New ApplicationException("clsRalbetoDbProductPackaging.Update: " & _
             "Error updating record in table ""ProductPackaging"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub Update(intProductPackagingID As Integer, ByVal ParamArray aspParams() As SqlParameter)
        Try
            ' ReSharper disable ConvertToConstant.Local
            Dim strSql As String
            ' ReSharper restore ConvertToConstant.Local
            Dim strParams As New List(Of String)
            ' Checks every name before any connection is opened, so a bad name fails without
            ' touching the database.
            For Each sp As SqlParameter In aspParams
                ' A name such as "ProductPackaging", without the @, is rejected. Because this
                ' throw is inside the Try, the Catch below rewraps it, and the caller sees the
                ' Update prefix followed by the missing-@ message.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' TrimStart removes all leading @ characters, so "@@Name" becomes [Name] while the
                ' right-hand side keeps "@@Name" as written.
                strParams.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " & sp.ParameterName)
            Next
            ' With no parameters the SET list is empty, giving "UPDATE [ProductPackaging] SET
            ' WHERE ...", which SQL Server rejects at ExecuteNonQuery; that error is then wrapped
            ' below.
            strSql = "UPDATE [ProductPackaging] SET " & _
             String.Join(", ", strParams.ToArray) & " WHERE [ProductPackagingID] = @ProductPackagingID"
            ' Opens a connection used only for this update.
            Using scConn = New SqlConnection(Connection.RalbetoConnectionString)
                scConn.Open()
                Using cmdUpdate = New SqlCommand(strSql, scConn)
                    ' 15-second limit on the UPDATE.
                    cmdUpdate.CommandTimeout = 15
                    ' ReSharper disable ArgumentsStyleOther
                    ' ReSharper disable ArgumentsStyleNamedExpression
                    ' ReSharper disable ArgumentsStyleAnonymousFunction
                    ' ReSharper disable ArgumentsStyleLiteral
                    '***********************************************************************
                    ' Set parameters and their values.
                    '***********************************************************************
                    cmdUpdate.Parameters.Add("@ProductPackagingID", SqlDbType.Int).Value = intProductPackagingID
                    ' This method always adds @ProductPackagingID itself because the WHERE clause
                    ' needs it. AddRange then attaches the caller's own SqlParameter objects,
                    ' whose names match the SET placeholders because those placeholders were built
                    ' from the same names.
                    cmdUpdate.Parameters.AddRange(aspParams)
                    ' ReSharper restore ArgumentsStyleLiteral
                    ' ReSharper restore ArgumentsStyleAnonymousFunction
                    ' ReSharper restore ArgumentsStyleNamedExpression
                    ' ReSharper restore ArgumentsStyleOther
                    '***********************************************************************
                    ' Execute the Update SqlCommand.
                    '***********************************************************************
                    cmdUpdate.ExecuteNonQuery
                End Using
                ' Closes the connection after the update.
                scConn.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' Wraps other failures, including the missing-@ check above, with the Update prefix.
            Throw New ApplicationException("clsRalbetoDbProductPackaging.Update: " & _
             "Error updating record in table ""ProductPackaging"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Single-column update on the caller's open connection. The connection is neither opened nor
    ''' closed here, and a key that matches no row changes nothing without raising an error.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, intProductPackagingID As Integer, strProductPackaging As String)
        Try
            ' Same UPDATE text as the self-connected overload.
            Const strSql As String = "UPDATE [ProductPackaging] SET " & _
             "[ProductPackaging] = @ProductPackaging WHERE [ProductPackagingID] = @ProductPackagingID"
            ' Only the command is disposed; scConnection stays open for the caller.
            Using cmd = New SqlCommand(strSql, scConnection)
                ' 15-second limit on the UPDATE.
                cmd.CommandTimeout = 15
                ' ReSharper disable ArgumentsStyleOther
                ' ReSharper disable ArgumentsStyleNamedExpression
                ' ReSharper disable ArgumentsStyleAnonymousFunction
                ' ReSharper disable ArgumentsStyleLiteral
                '***********************************************************************
                ' Set parameters and their values.
                '***********************************************************************
                cmd.Parameters.Add("@ProductPackagingID", SqlDbType.Int).Value = intProductPackagingID
                ' Key as Int, new text as VarChar sized from the value.
                cmd.Parameters.Add("@ProductPackaging", SqlDbType.VarChar).Value = strProductPackaging
                ' ReSharper restore ArgumentsStyleLiteral
                ' ReSharper restore ArgumentsStyleAnonymousFunction
                ' ReSharper restore ArgumentsStyleNamedExpression
                ' ReSharper restore ArgumentsStyleOther
                '***********************************************************************
                ' Execute the Update SqlCommand.
                '***********************************************************************
                cmd.ExecuteNonQuery
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' Wraps other failures, including InvalidOperationException when scConnection is not
            ' open.
            Throw New ApplicationException("clsRalbetoDbProductPackaging.Update: " & _
             "Error updating record in table ""ProductPackaging"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-object update on the caller's open connection. It reads the key and text from drRow and
    ''' writes the text to the matching table row, leaving the connection open.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, drRow As clsRalbetoDrProductPackaging)
        Try
            ' The key from drRow is used only in WHERE and is never changed by this statement.
            Const strSql As String = "UPDATE [ProductPackaging] SET " & _
             "[ProductPackaging] = @ProductPackaging WHERE [ProductPackagingID] = @ProductPackagingID"
            ' The command is disposed here; the connection is not.
            Using cmd = New SqlCommand(strSql, scConnection)
                ' 15-second limit on the UPDATE.
                cmd.CommandTimeout = 15
                ' ReSharper disable ArgumentsStyleOther
                ' ReSharper disable ArgumentsStyleNamedExpression
                ' ReSharper disable ArgumentsStyleAnonymousFunction
                ' ReSharper disable ArgumentsStyleLiteral
                '***********************************************************************
                ' Set parameters and their values.
                '***********************************************************************
                cmd.Parameters.Add("@ProductPackagingID", SqlDbType.Int).Value = drRow.Item(FieldNameProductPackagingID)
                ' Items are passed as objects and converted to Int and VarChar by SqlClient when
                ' the command runs.
                cmd.Parameters.Add("@ProductPackaging", SqlDbType.VarChar).Value = drRow.Item(FieldNameProductPackaging)
                ' ReSharper restore ArgumentsStyleLiteral
                ' ReSharper restore ArgumentsStyleAnonymousFunction
                ' ReSharper restore ArgumentsStyleNamedExpression
                ' ReSharper restore ArgumentsStyleOther
                '***********************************************************************
                ' Execute the Update SqlCommand.
                '***********************************************************************
                cmd.ExecuteNonQuery
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' Wraps other failures with the Update prefix.
            Throw New ApplicationException("clsRalbetoDbProductPackaging.Update: " & _
             "Error updating record in table ""ProductPackaging"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Column-list update on the caller's open connection. It builds the SET list from the
    ''' parameter names exactly as the self-connected overload does, and it neither opens nor closes
    ''' scConnection.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, intProductPackagingID As Integer, ByVal ParamArray aspParams() As SqlParameter)
        Try
            ' ReSharper disable ConvertToConstant.Local
            Dim strSql As String
            ' ReSharper restore ConvertToConstant.Local
            Dim strParams As New List(Of String)
            ' Validates the names before the command is created, so nothing is sent to the server
            ' for a bad name.
            For Each sp As SqlParameter In aspParams
                ' A name without a leading @ stops the whole update; the throw is caught below and
                ' rewrapped with the Update prefix.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Every leading @ is trimmed for the column name, while the placeholder keeps the
                ' full parameter name.
                strParams.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " & sp.ParameterName)
            Next
            ' The same statement shape as the self-connected overload; an empty parameter list
            ' yields an empty SET list that SQL Server rejects.
            strSql = "UPDATE [ProductPackaging] SET " & _
             String.Join(", ", strParams.ToArray) & " WHERE [ProductPackagingID] = @ProductPackagingID"
            ' The command runs on scConnection and is disposed here; the connection stays open.
            Using cmdUpdate = New SqlCommand(strSql, scConnection)
                ' 15-second limit on the UPDATE.
                cmdUpdate.CommandTimeout = 15
                ' ReSharper disable ArgumentsStyleOther
                ' ReSharper disable ArgumentsStyleNamedExpression
                ' ReSharper disable ArgumentsStyleAnonymousFunction
                ' ReSharper disable ArgumentsStyleLiteral
                '***********************************************************************
                ' Set parameters and their values.
                '***********************************************************************
                cmdUpdate.Parameters.Add("@ProductPackagingID", SqlDbType.Int).Value = intProductPackagingID
                ' The key parameter is added here for the WHERE clause, then the caller's
                ' parameters are attached whose names match the SET placeholders.
                cmdUpdate.Parameters.AddRange(aspParams)
                ' ReSharper restore ArgumentsStyleLiteral
                ' ReSharper restore ArgumentsStyleAnonymousFunction
                ' ReSharper restore ArgumentsStyleNamedExpression
                ' ReSharper restore ArgumentsStyleOther
                '***********************************************************************
                ' Execute the Update SqlCommand.
                '***********************************************************************
                cmdUpdate.ExecuteNonQuery
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' Wraps other failures with the Update prefix.
            Throw New ApplicationException("clsRalbetoDbProductPackaging.Update: " & _
             "Error updating record in table ""ProductPackaging"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Single-column update inside the caller's transaction. The change becomes permanent only when
    ''' the caller commits, and a key that matches no row updates nothing without raising an error.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, intProductPackagingID As Integer, strProductPackaging As String)
        Try
            ' Same UPDATE text as the other single-column overloads.
            Const strSql As String = "UPDATE [ProductPackaging] SET " & _
             "[ProductPackaging] = @ProductPackaging WHERE [ProductPackagingID] = @ProductPackagingID"
            ' Enlists the command in stTransaction, which SqlClient requires while that
            ' transaction is pending on scConnection.
            Using cmd = New SqlCommand(strSql, scConnection, stTransaction)
                ' 15-second limit on the UPDATE.
                cmd.CommandTimeout = 15
                ' ReSharper disable ArgumentsStyleOther
                ' ReSharper disable ArgumentsStyleNamedExpression
                ' ReSharper disable ArgumentsStyleAnonymousFunction
                ' ReSharper disable ArgumentsStyleLiteral
                '***********************************************************************
                ' Set parameters and their values.
                '***********************************************************************
                cmd.Parameters.Add("@ProductPackagingID", SqlDbType.Int).Value = intProductPackagingID
                ' Key as Int, new text as VarChar sized from the value.
                cmd.Parameters.Add("@ProductPackaging", SqlDbType.VarChar).Value = strProductPackaging
                ' ReSharper restore ArgumentsStyleLiteral
                ' ReSharper restore ArgumentsStyleAnonymousFunction
                ' ReSharper restore ArgumentsStyleNamedExpression
                ' ReSharper restore ArgumentsStyleOther
                '***********************************************************************
                ' Execute the Update SqlCommand.
                '***********************************************************************
                cmd.ExecuteNonQuery
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped, and the transaction is left to the caller.
            Throw
        Catch ex As Exception
            ' Wraps other failures; commit or rollback stays with the caller.
            Throw New ApplicationException("clsRalbetoDbProductPackaging.Update: " & _
             "Error updating record in table ""ProductPackaging"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-object update inside the caller's transaction. It reads the key and text from drRow,
    ''' enlists in stTransaction, and leaves both the connection and the transaction for the caller
    ''' to finish.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsRalbetoDrProductPackaging)
        Try
            ' The key from drRow is used only in WHERE.
            Const strSql As String = "UPDATE [ProductPackaging] SET " & _
             "[ProductPackaging] = @ProductPackaging WHERE [ProductPackagingID] = @ProductPackagingID"
            ' The command carries both scConnection and stTransaction, and the transaction must
            ' belong to that connection.
            Using cmd = New SqlCommand(strSql, scConnection, stTransaction)
                ' 15-second limit on the UPDATE.
                cmd.CommandTimeout = 15
                ' ReSharper disable ArgumentsStyleOther
                ' ReSharper disable ArgumentsStyleNamedExpression
                ' ReSharper disable ArgumentsStyleAnonymousFunction
                ' ReSharper disable ArgumentsStyleLiteral
                '***********************************************************************
                ' Set parameters and their values.
                '***********************************************************************
                cmd.Parameters.Add("@ProductPackagingID", SqlDbType.Int).Value = drRow.Item(FieldNameProductPackagingID)
                ' Items are passed as objects and converted to Int and VarChar by SqlClient when
                ' the command runs.
                cmd.Parameters.Add("@ProductPackaging", SqlDbType.VarChar).Value = drRow.Item(FieldNameProductPackaging)
                ' ReSharper restore ArgumentsStyleLiteral
                ' ReSharper restore ArgumentsStyleAnonymousFunction
                ' ReSharper restore ArgumentsStyleNamedExpression
                ' ReSharper restore ArgumentsStyleOther
                '***********************************************************************
                ' Execute the Update SqlCommand.
                '***********************************************************************
                cmd.ExecuteNonQuery
            End Using
        Catch exThread As Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' Wraps other failures with the Update prefix; no rollback is issued here.
            Throw New ApplicationException("clsRalbetoDbProductPackaging.Update: " & _
             "Error updating record in table ""ProductPackaging"": " & ex.Message, ex)
        End Try
    End Sub

End Class
