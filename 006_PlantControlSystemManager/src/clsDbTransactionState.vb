' Writes rows of the SQL Server table TransactionState using parameterized INSERT and UPDATE
' statements, offered as shared overloads in three connection styles. Some open and close their
' own connection from Connection.PcsConnectionString, some run on a caller-supplied connection,
' and some also enlist a caller-supplied SqlTransaction. Auto-key inserts let the server assign
' fldTransactionStateID and read it back with SELECT @@Identity on the same connection, while
' manual-key inserts take the ID from the caller. Values come either as separate arguments or from
' a clsDrTransactionState row, which is indexed by the FieldName constants and receives the new ID
' after an auto-key row insert. Each method rethrows thread aborts unchanged and wraps every other
' failure in an ApplicationException that keeps the original as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbTransactionState

    '=== TransactionState table constants
    '=====================================================================


    Public Const FieldNamefldTransactionStateID As String = "fldTransactionStateID"
    ''' <summary>
    ''' The FieldType constants record each column's SqlDbType, but the parameter Add calls below
    ''' pass SqlDbType literals directly, so a column type change has to be edited in both places.
    ''' </summary>
    Public Const FieldTypefldTransactionStateID As SqlDbType = SqlDbType.BigInt


    ''' <summary>
    ''' The FieldName constants are the keys used to read and write drRow in the row-based
    ''' overloads, while the SQL text spells the same column names as literals, so the two must be
    ''' kept in step.
    ''' </summary>
    Public Const FieldNamefldTransactionStateDescription As String = "fldTransactionStateDescription"
    ''' <summary>
    ''' Because the VarChar parameters below are added without a size, SqlClient sizes each one from
    ''' the string it carries.
    ''' </summary>
    Public Const FieldTypefldTransactionStateDescription As SqlDbType = SqlDbType.VarChar


    ''' <summary>
    ''' The Bit column receives Boolean values, with True sent as 1 and False as 0.
    ''' </summary>
    Public Const FieldNamefldTransactionStateActive As String = "fldTransactionStateActive"
    ''' <summary>
    ''' No length or nullability is recorded here, only name and type.
    ''' </summary>
    Public Const FieldTypefldTransactionStateActive As SqlDbType = SqlDbType.Bit


#Region "Table Data Access - Generated Methods"
#Region "   Insert Records"

    '=== Insert methods
    '=====================================================================

    Friend Shared Function Insert( _
            ByVal strfldTransactionStateDescription As String, _
            ByVal blnfldTransactionStateActive As Boolean) As Long

        ' Opens its own connection, inserts the description and active flag, and returns the ID
        ' the server assigned as a Long. For example, if the identity's last value was 41 and its
        ' increment is 1, the method returns 42.
        Try

            '--- Build the SQL insert statement
            Dim strSql As String = _
                "INSERT INTO [TransactionState] " & _
                "([fldTransactionStateDescription], " & _
                "[fldTransactionStateActive]) " & _
                "VALUES " & _
                "(@fldTransactionStateDescription, " & _
                "@fldTransactionStateActive)"

            '--- Create and open the database connection
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' The connection stays open across both commands below because @@Identity is
                ' scoped to the session, and a separate connection would not see the value
                ' generated by this insert.
                scConnection.Open()

                '--- Create the command object with the sql text and connection
                Using cmCommand As New SqlCommand(strSql, scConnection)

                    '--- Create and set the timeout
                    cmCommand.CommandTimeout = 30

                    '--- Add the parameters
                    cmCommand.Parameters. _
                        Add("@fldTransactionStateDescription", SqlDbType.VarChar). _
                        Value = strfldTransactionStateDescription
                    ' A Nothing description above leaves its parameter with no value, which SQL
                    ' Server reports as a parameter that was not supplied, and the catch wraps
                    ' that error.
                    cmCommand.Parameters. _
                        Add("@fldTransactionStateActive", SqlDbType.Bit). _
                        Value = blnfldTransactionStateActive

                    '--- Execute sql
                    cmCommand.ExecuteNonQuery()

                End Using

                '--- Return the auto-key value
                Using cmCommand As New SqlCommand("SELECT @@Identity", scConnection)
                    ' CommandTimeout is in seconds and applies to each command separately, so this
                    ' method can wait on execution for about twice that long.
                    cmCommand.CommandTimeout = 30
                    ' @@Identity comes back as a numeric value and CLng narrows it to Long. If the
                    ' session has produced no identity value, the result is DBNull, CLng raises,
                    ' and the catch below wraps the error.
                    Insert = CLng(cmCommand.ExecuteScalar)
                End Using
                ' This is the explicit close on the success path; when an exception occurs, the
                ' Using block's Dispose closes the connection instead.
                scConnection.Close()
            End Using

        Catch ThreadEx As Threading.ThreadAbortException

            '--- Do not write thread aborts
            Throw

        Catch ex As Exception

            '--- Throw new exception
            Throw New ApplicationException( _
                "clsDbTransactionState.Insert: Error inserting record to table ""TransactionState"": " & _
                ex.Message, ex)

        End Try

    End Function


    ''' <summary>
    ''' This manual-key insert opens its own connection. The caller supplies fldTransactionStateID,
    ''' so nothing is read back and the method returns nothing.
    ''' </summary>
    Friend Shared Sub Insert( _
            ByVal lngfldTransactionStateID As Long, _
            ByVal strfldTransactionStateDescription As String, _
            ByVal blnfldTransactionStateActive As Boolean)

        ' IDENTITY_INSERT is turned ON and OFF inside the same batch text because SQL Server
        ' rejects an explicit value for an identity column otherwise. The setting lasts for the
        ' session, and only one table per session may have it ON.
        Try

            '--- Build the SQL insert statement
            Dim strSql As String = _
                "SET IDENTITY_INSERT [TransactionState] ON; INSERT INTO [TransactionState] " & _
                "([fldTransactionStateID], " & _
                "[fldTransactionStateDescription], " & _
                "[fldTransactionStateActive]) " & _
                "VALUES " & _
                "(@fldTransactionStateID, " & _
                "@fldTransactionStateDescription, " & _
                "@fldTransactionStateActive); SET IDENTITY_INSERT [TransactionState] OFF"

            '--- Create and open the database connection
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' A single command does the whole job here, so unlike the auto-key form no
                ' @@Identity read follows.
                scConnection.Open()

                '--- Create the command object with the sql text and connection
                Using cmCommand As New SqlCommand(strSql, scConnection)

                    '--- Create and set the timeout
                    cmCommand.CommandTimeout = 30

                    '--- Add the parameters
                    cmCommand.Parameters. _
                        Add("@fldTransactionStateID", SqlDbType.BigInt). _
                        Value = lngfldTransactionStateID
                    ' If fldTransactionStateID carries a unique or primary key constraint, an ID
                    ' that already exists makes ExecuteNonQuery fail, and the failure surfaces as
                    ' the ApplicationException below.
                    cmCommand.Parameters. _
                        Add("@fldTransactionStateDescription", SqlDbType.VarChar). _
                        Value = strfldTransactionStateDescription
                    ' The active flag is sent as Bit, the same as in every other overload.
                    cmCommand.Parameters. _
                        Add("@fldTransactionStateActive", SqlDbType.Bit). _
                        Value = blnfldTransactionStateActive

                    '--- Execute sql
                    cmCommand.ExecuteNonQuery()

                End Using
                ' The connection is closed before the Using block ends, so the batch's final OFF
                ' has already run on it.
                scConnection.Close()
            End Using

        Catch ThreadEx As Threading.ThreadAbortException

            '--- Do not write thread aborts
            Throw

        Catch ex As Exception

            '--- Throw new exception
            Throw New ApplicationException( _
                "clsDbTransactionState.Insert: Error inserting record to table ""TransactionState"": " & _
                ex.Message, ex)

        End Try

    End Sub


    ''' <summary>
    ''' Row-based auto-key insert that reads the description and active flag from drRow by column
    ''' name. After the insert, it writes the server-assigned ID into drRow's fldTransactionStateID
    ''' column instead of returning it.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys( _
            ByVal drRow As clsDrTransactionState)

        ' The ID the row held before the call is ignored by the INSERT and later overwritten.
        Try

            '--- Build the SQL insert statement
            Dim strSql As String = _
                "INSERT INTO [TransactionState] " & _
                "([fldTransactionStateDescription], " & _
                "[fldTransactionStateActive]) " & _
                "VALUES " & _
                "(@fldTransactionStateDescription, " & _
                "@fldTransactionStateActive)"

            '--- Create and open the database connection
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' The insert and the @@Identity read run on one connection, for the session-scope
                ' reason given in the scalar Insert.
                scConnection.Open()

                '--- Create the command object with the sql text and connection
                Using cmCommand As New SqlCommand(strSql, scConnection)

                    '--- Create and set the timeout
                    cmCommand.CommandTimeout = 30

                    '--- Add the parameters
                    cmCommand.Parameters. _
                        Add("@fldTransactionStateDescription", SqlDbType.VarChar). _
                        Value = drRow(FieldNamefldTransactionStateDescription)
                    ' Whatever object the row's indexer returns is passed without conversion, so a
                    ' DBNull.Value held in the row is sent as SQL NULL.
                    cmCommand.Parameters. _
                        Add("@fldTransactionStateActive", SqlDbType.Bit). _
                        Value = drRow(FieldNamefldTransactionStateActive)

                    '--- Execute sql
                    cmCommand.ExecuteNonQuery()

                End Using

                '--- Get the new auto-key value
                Using cmCommand As New SqlCommand("SELECT @@Identity", scConnection)
                    ' Each command gets its own 30-second limit.
                    cmCommand.CommandTimeout = 30
                    ' The scalar is stored exactly as returned, without the CLng used by Insert,
                    ' so any conversion to the column's type is left to drRow's indexer.
                    drRow(FieldNamefldTransactionStateID) = cmCommand.ExecuteScalar
                End Using
                ' After this point drRow holds the new key, so it can be passed straight to
                ' Update.
                scConnection.Close()
            End Using

        Catch ThreadEx As Threading.ThreadAbortException

            '--- Do not write thread aborts
            Throw

        Catch ex As Exception

            '--- Throw new exception
            Throw New ApplicationException( _
                "clsDbTransactionState.InsertAutoKeys: Error inserting record to table ""TransactionState"": " & _
                ex.Message, ex)

        End Try

    End Sub


    ''' <summary>
    ''' Row-based manual-key insert that takes the ID from drRow, so the row must already hold the
    ''' intended key before the call. The row itself is not changed.
    ''' </summary>
    Friend Shared Sub InsertManualKeys( _
            ByVal drRow As clsDrTransactionState)

        ' Uses the same IDENTITY_INSERT ON and OFF wrapping as the self-connecting manual-key
        ' Insert.
        Try

            '--- Build the SQL insert statement
            Dim strSql As String = _
                "SET IDENTITY_INSERT [TransactionState] ON; INSERT INTO [TransactionState] " & _
                "([fldTransactionStateID], " & _
                "[fldTransactionStateDescription], " & _
                "[fldTransactionStateActive]) " & _
                "VALUES " & _
                "(@fldTransactionStateID, " & _
                "@fldTransactionStateDescription, " & _
                "@fldTransactionStateActive); SET IDENTITY_INSERT [TransactionState] OFF"

            '--- Create and open the database connection
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' This overload opens and closes its own connection, so the IDENTITY_INSERT
                ' setting never outlives the call.
                scConnection.Open()

                '--- Create the command object with the sql text and connection
                Using cmCommand As New SqlCommand(strSql, scConnection)

                    '--- Create and set the timeout
                    cmCommand.CommandTimeout = 30

                    '--- Add the parameters
                    cmCommand.Parameters. _
                        Add("@fldTransactionStateID", SqlDbType.BigInt). _
                        Value = drRow(FieldNamefldTransactionStateID)
                    ' The key is read from the row like the other values, so its type depends on
                    ' what the row's indexer returns.
                    cmCommand.Parameters. _
                        Add("@fldTransactionStateDescription", SqlDbType.VarChar). _
                        Value = drRow(FieldNamefldTransactionStateDescription)
                    cmCommand.Parameters. _
                        Add("@fldTransactionStateActive", SqlDbType.Bit). _
                        Value = drRow(FieldNamefldTransactionStateActive)

                    '--- Execute sql
                    cmCommand.ExecuteNonQuery()

                End Using
                ' There is no read-back step, because the key came from the row.
                scConnection.Close()
            End Using

        Catch ThreadEx As Threading.ThreadAbortException

            '--- Do not write thread aborts
            Throw

        Catch ex As Exception

            '--- Throw new exception
            Throw New ApplicationException( _
                "clsDbTransactionState.Insert: Error inserting record to table ""TransactionState"": " & _
                ex.Message, ex)

        End Try

    End Sub

    '-- Insert with Transaction

    Friend Shared Function Insert( _
            ByVal scConnection As SqlConnection, _
            ByVal strfldTransactionStateDescription As String, _
            ByVal blnfldTransactionStateActive As Boolean) As Long

        ' Runs on the caller's connection, which must already be open. The method neither opens
        ' nor closes it, so the caller keeps ownership and can issue several statements on it.
        Try
            '--- Build the SQL insert statement
            Dim strSql As String = _
                "INSERT INTO [TransactionState] " & _
                "([fldTransactionStateDescription], " & _
                "[fldTransactionStateActive]) " & _
                "VALUES " & _
                "(@fldTransactionStateDescription, " & _
                "@fldTransactionStateActive)"

            '--- Create the command object with the sql text and connection
            Using cmCommand As New SqlCommand(strSql, scConnection)

                '--- Create and set the timeout
                cmCommand.CommandTimeout = 30

                '--- Add the parameters
                cmCommand.Parameters. _
                    Add("@fldTransactionStateDescription", SqlDbType.VarChar). _
                    Value = strfldTransactionStateDescription
                ' The parameters match the self-connecting auto-key Insert, so both produce the
                ' same row.
                cmCommand.Parameters. _
                    Add("@fldTransactionStateActive", SqlDbType.Bit). _
                    Value = blnfldTransactionStateActive

                '--- Execute sql
                cmCommand.ExecuteNonQuery()

            End Using

            '--- Return the auto-key value
            Using cmCommand As New SqlCommand("SELECT @@Identity", scConnection)
                ' The @@Identity read must stay on scConnection, the connection that ran the
                ' INSERT, because it returns the last identity value generated in that session.
                cmCommand.CommandTimeout = 30
                ' The value is narrowed to Long by CLng, and a DBNull result raises and is
                ' wrapped, as in the self-connecting form.
                Insert = CLng(cmCommand.ExecuteScalar)
            End Using

        Catch ThreadEx As Threading.ThreadAbortException

            '--- Do not write thread aborts
            Throw

        Catch ex As Exception

            '--- Throw new exception
            Throw New ApplicationException( _
                "clsDbTransactionState.Insert: Error inserting record to table ""TransactionState"": " & _
                ex.Message, ex)

        End Try

    End Function


    ''' <summary>
    ''' This SQL text has no IDENTITY_INSERT statements. If fldTransactionStateID is an identity
    ''' column, the caller must already have set IDENTITY_INSERT ON for TransactionState on this
    ''' connection.
    ''' </summary>
    Friend Shared Sub Insert( _
            ByVal scConnection As SqlConnection, _
            ByVal lngfldTransactionStateID As Long, _
            ByVal strfldTransactionStateDescription As String, _
            ByVal blnfldTransactionStateActive As Boolean)

        ' Because the connection belongs to the caller, any session settings it carries, such as
        ' IDENTITY_INSERT, apply to this statement.
        Try
            '--- Build the SQL insert statement
            Dim strSql As String = _
                "INSERT INTO [TransactionState] " & _
                "([fldTransactionStateID], " & _
                "[fldTransactionStateDescription], " & _
                "[fldTransactionStateActive]) " & _
                "VALUES " & _
                "(@fldTransactionStateID, " & _
                "@fldTransactionStateDescription, " & _
                "@fldTransactionStateActive)"

            '--- Create the command object with the sql text and connection
            Using cmCommand As New SqlCommand(strSql, scConnection)

                '--- Create and set the timeout
                cmCommand.CommandTimeout = 30

                '--- Add the parameters
                cmCommand.Parameters. _
                    Add("@fldTransactionStateID", SqlDbType.BigInt). _
                    Value = lngfldTransactionStateID
                ' The description and active flag are sent with the same types as in every other
                ' insert.
                cmCommand.Parameters. _
                    Add("@fldTransactionStateDescription", SqlDbType.VarChar). _
                    Value = strfldTransactionStateDescription
                ' The active flag is the last of the three values.
                cmCommand.Parameters. _
                    Add("@fldTransactionStateActive", SqlDbType.Bit). _
                    Value = blnfldTransactionStateActive

                '--- Execute sql
                cmCommand.ExecuteNonQuery()

            End Using

        Catch ThreadEx As Threading.ThreadAbortException

            '--- Do not write thread aborts
            Throw

        Catch ex As Exception

            '--- Throw new exception
            Throw New ApplicationException( _
                "clsDbTransactionState.Insert: Error inserting record to table ""TransactionState"": " & _
                ex.Message, ex)

        End Try

    End Sub


    ''' <summary>
    ''' This version of InsertAutoKeys uses the caller's connection. It performs the same insert and
    ''' write-back into drRow, and leaves the connection open.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys( _
            ByVal scConnection As SqlConnection, _
            ByVal drRow As clsDrTransactionState)

        ' The ID column of drRow is not read by this INSERT.
        Try
            '--- Build the SQL insert statement
            Dim strSql As String = _
                "INSERT INTO [TransactionState] " & _
                "([fldTransactionStateDescription], " & _
                "[fldTransactionStateActive]) " & _
                "VALUES " & _
                "(@fldTransactionStateDescription, " & _
                "@fldTransactionStateActive)"

            '--- Create the command object with the sql text and connection
            Using cmCommand As New SqlCommand(strSql, scConnection)

                '--- Create and set the timeout
                cmCommand.CommandTimeout = 30

                '--- Add the parameters
                cmCommand.Parameters. _
                    Add("@fldTransactionStateDescription", SqlDbType.VarChar). _
                    Value = drRow(FieldNamefldTransactionStateDescription)
                ' The row values are passed unconverted, as in the self-connecting InsertAutoKeys.
                cmCommand.Parameters. _
                    Add("@fldTransactionStateActive", SqlDbType.Bit). _
                    Value = drRow(FieldNamefldTransactionStateActive)

                '--- Execute sql
                cmCommand.ExecuteNonQuery()

            End Using

            '--- Return the new auto-key value
            Using cmCommand As New SqlCommand("SELECT @@Identity", scConnection)
                ' The read-back command reuses scConnection so that @@Identity belongs to the
                ' insert above.
                cmCommand.CommandTimeout = 30
                ' The raw scalar is stored without conversion, matching the self-connecting row
                ' version.
                drRow(FieldNamefldTransactionStateID) = cmCommand.ExecuteScalar
            End Using

        Catch ThreadEx As Threading.ThreadAbortException

            '--- Do not write thread aborts
            Throw

        Catch ex As Exception

            '--- Throw new exception
            Throw New ApplicationException( _
                "clsDbTransactionState.InsertAutoKeys: Error inserting record to table ""TransactionState"": " & _
                ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' This version of InsertManualKeys uses the caller's connection. The ID comes from drRow, and,
    ''' as with the connection-based manual Insert, IDENTITY_INSERT must already be ON for this
    ''' session if the column is an identity.
    ''' </summary>
    Friend Shared Sub InsertManualKeys( _
            ByVal scConnection As SqlConnection, _
            ByVal drRow As clsDrTransactionState)

        ' No read-back follows and drRow is left untouched.
        Try
            '--- Build the SQL insert statement
            Dim strSql As String = _
                "INSERT INTO [TransactionState] " & _
                "([fldTransactionStateID], " & _
                "[fldTransactionStateDescription], " & _
                "[fldTransactionStateActive]) " & _
                "VALUES " & _
                "(@fldTransactionStateID, " & _
                "@fldTransactionStateDescription, " & _
                "@fldTransactionStateActive)"

            '--- Create the command object with the sql text and connection
            Using cmCommand As New SqlCommand(strSql, scConnection)

                '--- Create and set the timeout
                cmCommand.CommandTimeout = 30

                '--- Add the parameters
                cmCommand.Parameters. _
                    Add("@fldTransactionStateID", SqlDbType.BigInt). _
                    Value = drRow(FieldNamefldTransactionStateID)
                ' The description and active flag are taken from the row by their FieldName keys.
                cmCommand.Parameters. _
                    Add("@fldTransactionStateDescription", SqlDbType.VarChar). _
                    Value = drRow(FieldNamefldTransactionStateDescription)
                ' The active flag is taken from the row the same way.
                cmCommand.Parameters. _
                    Add("@fldTransactionStateActive", SqlDbType.Bit). _
                    Value = drRow(FieldNamefldTransactionStateActive)

                '--- Execute sql
                cmCommand.ExecuteNonQuery()

            End Using
        Catch ThreadEx As Threading.ThreadAbortException

            '--- Do not write thread aborts
            Throw

        Catch ex As Exception

            '--- Throw new exception
            Throw New ApplicationException( _
                "clsDbTransactionState.Insert: Error inserting record to table ""TransactionState"": " & _
                ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Both commands are given stTransaction because SqlClient refuses to run a command on a
    ''' connection with a pending local transaction unless the command is enlisted in it. The new
    ''' row becomes permanent only when the caller commits, and a rollback removes it, although SQL
    ''' Server does not hand out the used identity value again.
    ''' </summary>
    Friend Shared Function Insert( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal strfldTransactionStateDescription As String, _
            ByVal blnfldTransactionStateActive As Boolean) As Long

        ' The caller owns both the connection and the transaction, so this method neither commits
        ' nor rolls back, even when it throws.
        Try

            '--- Build the SQL insert statement
            Dim strSql As String = _
                "INSERT INTO [TransactionState] " & _
                "([fldTransactionStateDescription], " & _
                "[fldTransactionStateActive]) " & _
                "VALUES " & _
                "(@fldTransactionStateDescription, " & _
                "@fldTransactionStateActive)"

            '--- Create the command object with the sql text and connection
            Using cmCommand As New SqlCommand(strSql, scConnection, stTransaction)

                '--- Create and set the timeout
                cmCommand.CommandTimeout = 30

                '--- Add the parameters
                cmCommand.Parameters. _
                    Add("@fldTransactionStateDescription", SqlDbType.VarChar). _
                    Value = strfldTransactionStateDescription
                ' The values are bound exactly as in the other scalar Insert overloads.
                cmCommand.Parameters. _
                    Add("@fldTransactionStateActive", SqlDbType.Bit). _
                    Value = blnfldTransactionStateActive

                '--- Execute sql
                cmCommand.ExecuteNonQuery()

            End Using

            '--- Return the auto-key value
            Using cmCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                ' The identity read is enlisted in the same transaction so that it runs on the
                ' connection and session that did the insert.
                cmCommand.CommandTimeout = 30
                ' The returned ID is valid inside the transaction at once, even though other
                ' sessions may not see the row until commit.
                Insert = CLng(cmCommand.ExecuteScalar)
            End Using

        Catch ThreadEx As Threading.ThreadAbortException

            '--- Do not write thread aborts
            Throw

        Catch ex As Exception

            '--- Throw new exception
            Throw New ApplicationException( _
                "clsDbTransactionState.Insert: Error inserting record to table ""TransactionState"": " & _
                ex.Message, ex)

        End Try

    End Function


    ''' <summary>
    ''' This manual-key insert is enlisted in the caller's transaction. There is no IDENTITY_INSERT
    ''' handling, so that precondition falls on the caller's session, as in the connection-only
    ''' overload.
    ''' </summary>
    Friend Shared Sub Insert( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal lngfldTransactionStateID As Long, _
            ByVal strfldTransactionStateDescription As String, _
            ByVal blnfldTransactionStateActive As Boolean)

        ' Commit or rollback of this row is left to the caller.
        Try
            '--- Build the SQL insert statement
            Dim strSql As String = _
                "INSERT INTO [TransactionState] " & _
                "([fldTransactionStateID], " & _
                "[fldTransactionStateDescription], " & _
                "[fldTransactionStateActive]) " & _
                "VALUES " & _
                "(@fldTransactionStateID, " & _
                "@fldTransactionStateDescription, " & _
                "@fldTransactionStateActive)"

            '--- Create the command object with the sql text and connection
            Using cmCommand As New SqlCommand(strSql, scConnection, stTransaction)

                '--- Create and set the timeout
                cmCommand.CommandTimeout = 30

                '--- Add the parameters
                cmCommand.Parameters. _
                    Add("@fldTransactionStateID", SqlDbType.BigInt). _
                    Value = lngfldTransactionStateID
                ' The explicit ID above and these values are written in one statement, so they
                ' succeed or fail together.
                cmCommand.Parameters. _
                    Add("@fldTransactionStateDescription", SqlDbType.VarChar). _
                    Value = strfldTransactionStateDescription
                ' The active flag is the last bound value.
                cmCommand.Parameters. _
                    Add("@fldTransactionStateActive", SqlDbType.Bit). _
                    Value = blnfldTransactionStateActive

                '--- Execute sql
                cmCommand.ExecuteNonQuery()

            End Using

        Catch ThreadEx As Threading.ThreadAbortException

            '--- Do not write thread aborts
            Throw

        Catch ex As Exception

            '--- Throw new exception
            Throw New ApplicationException( _
                "clsDbTransactionState.Insert: Error inserting record to table ""TransactionState"": " & _
                ex.Message, ex)

        End Try

    End Sub


    ''' <summary>
    ''' This InsertAutoKeys is enlisted in the caller's transaction. It writes the new ID into drRow
    ''' immediately, before any commit, so if the caller rolls back, drRow keeps an ID that no
    ''' longer exists in the table.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal drRow As clsDrTransactionState)

        ' As in every auto-key form, the INSERT omits the ID column.
        Try

            '--- Build the SQL insert statement
            Dim strSql As String = _
                "INSERT INTO [TransactionState] " & _
                "([fldTransactionStateDescription], " & _
                "[fldTransactionStateActive]) " & _
                "VALUES " & _
                "(@fldTransactionStateDescription, " & _
                "@fldTransactionStateActive)"

            '--- Create the command object with the sql text and connection
            Using cmCommand As New SqlCommand(strSql, scConnection, stTransaction)

                '--- Create and set the timeout
                cmCommand.CommandTimeout = 30

                '--- Add the parameters
                cmCommand.Parameters. _
                    Add("@fldTransactionStateDescription", SqlDbType.VarChar). _
                    Value = drRow(FieldNamefldTransactionStateDescription)
                ' The row values are sent unconverted.
                cmCommand.Parameters. _
                    Add("@fldTransactionStateActive", SqlDbType.Bit). _
                    Value = drRow(FieldNamefldTransactionStateActive)

                '--- Execute sql
                cmCommand.ExecuteNonQuery()

            End Using

            '--- Return the new auto-key value
            Using cmCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                ' The read-back command must carry stTransaction as well, or SqlClient rejects it
                ' while the transaction is pending.
                cmCommand.CommandTimeout = 30
                ' The raw scalar goes into the row without the CLng conversion.
                drRow(FieldNamefldTransactionStateID) = cmCommand.ExecuteScalar
            End Using

        Catch ThreadEx As Threading.ThreadAbortException

            '--- Do not write thread aborts
            Throw

        Catch ex As Exception

            '--- Throw new exception
            Throw New ApplicationException( _
                "clsDbTransactionState.InsertAutoKeys: Error inserting record to table ""TransactionState"": " & _
                ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' This InsertManualKeys is enlisted in the caller's transaction. It takes the key from drRow,
    ''' leaves the row unchanged, and relies on the caller's session for any IDENTITY_INSERT
    ''' setting.
    ''' </summary>
    Friend Shared Sub InsertManualKeys( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal drRow As clsDrTransactionState)

        ' Nothing is read back here, so drRow must already hold the intended ID.
        Try
            '--- Build the SQL insert statement
            Dim strSql As String = _
                "INSERT INTO [TransactionState] " & _
                "([fldTransactionStateID], " & _
                "[fldTransactionStateDescription], " & _
                "[fldTransactionStateActive]) " & _
                "VALUES " & _
                "(@fldTransactionStateID, " & _
                "@fldTransactionStateDescription, " & _
                "@fldTransactionStateActive)"

            '--- Create the command object with the sql text and connection
            Using cmCommand As New SqlCommand(strSql, scConnection, stTransaction)

                '--- Create and set the timeout
                cmCommand.CommandTimeout = 30

                '--- Add the parameters
                cmCommand.Parameters. _
                    Add("@fldTransactionStateID", SqlDbType.BigInt). _
                    Value = drRow(FieldNamefldTransactionStateID)
                ' The description is taken from the row by its FieldName key.
                cmCommand.Parameters. _
                    Add("@fldTransactionStateDescription", SqlDbType.VarChar). _
                    Value = drRow(FieldNamefldTransactionStateDescription)
                ' The active flag is taken from the row the same way.
                cmCommand.Parameters. _
                    Add("@fldTransactionStateActive", SqlDbType.Bit). _
                    Value = drRow(FieldNamefldTransactionStateActive)

                '--- Execute sql
                cmCommand.ExecuteNonQuery()

            End Using

        Catch ThreadEx As Threading.ThreadAbortException

            '--- Do not write thread aborts
            Throw

        Catch ex As Exception

            '--- Throw new exception
            Throw New ApplicationException( _
                "clsDbTransactionState.Insert: Error inserting record to table ""TransactionState"": " & _
                ex.Message, ex)

        End Try

    End Sub

#End Region

#Region "   Update Records"


    ''' <summary>
    ''' Overwrites the description and active flag of the row whose ID matches, and never changes
    ''' the ID itself. If no row has that ID, ExecuteNonQuery affects 0 rows, and because that count
    ''' is discarded the call returns without error.
    ''' </summary>
    Friend Shared Sub Update( _
            ByVal lngfldTransactionStateID As Long, _
            ByVal strfldTransactionStateDescription As String, _
            ByVal blnfldTransactionStateActive As Boolean)

        ' Both non-key columns are always written, so a caller changing only one must still pass
        ' the current value of the other.
        Try

            '--- Build the SQL update statement
            Dim strSql As String = _
                "UPDATE [TransactionState] SET " & _
                "[fldTransactionStateDescription] = @fldTransactionStateDescription, " & _
                "[fldTransactionStateActive] = @fldTransactionStateActive " & _
                "WHERE [fldTransactionStateID] = @fldTransactionStateID"

            '--- Create and open the database connection
            Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
                ' This update opens its own connection and closes it before returning.
                cnConnection.Open()

                '--- Create and execute the command object
                Using cmCommand As New SqlCommand(strSql, cnConnection)

                    '--- Set the timeout
                    cmCommand.CommandTimeout = 30

                    '--- Add the parameters
                    cmCommand.Parameters. _
                        Add("@fldTransactionStateID", SqlDbType.BigInt). _
                        Value = lngfldTransactionStateID
                    ' This parameter feeds the WHERE clause, not the SET list.
                    cmCommand.Parameters. _
                        Add("@fldTransactionStateDescription", SqlDbType.VarChar). _
                        Value = strfldTransactionStateDescription
                    ' The active flag is written as Bit.
                    cmCommand.Parameters. _
                        Add("@fldTransactionStateActive", SqlDbType.Bit). _
                        Value = blnfldTransactionStateActive

                    '--- Execute sql
                    cmCommand.ExecuteNonQuery()

                End Using
                ' On an exception, the Using block's Dispose closes the connection instead.
                cnConnection.Close()
            End Using

        Catch ThreadEx As Threading.ThreadAbortException

            '--- Do not write thread aborts
            Throw

        Catch ex As Exception

            '--- Throw new exception
            Throw New ApplicationException( _
                "clsDbTransactionState.Update: Error updating record in table ""TransactionState"": " & _
                ex.Message, ex)

        End Try

    End Sub


    ''' <summary>
    ''' Row-based update that reads the key and the new values from drRow, so the row's ID column
    ''' decides which table row is overwritten.
    ''' </summary>
    Friend Shared Sub Update( _
            ByVal drRow As clsDrTransactionState)

        ' As in the value-based Update, a key that matches no row leaves the table unchanged and
        ' raises nothing.
        Try

            '--- Build the SQL update statement
            Dim strSql As String = _
                "UPDATE [TransactionState] SET " & _
                "[fldTransactionStateDescription] = @fldTransactionStateDescription, " & _
                "[fldTransactionStateActive] = @fldTransactionStateActive " & _
                "WHERE [fldTransactionStateID] = @fldTransactionStateID"

            '--- Create and open the database connection
            Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
                ' This update opens its own connection.
                cnConnection.Open()

                '--- Create and execute the command object
                Using cmCommand As New SqlCommand(strSql, cnConnection)

                    '--- Set the timeout
                    cmCommand.CommandTimeout = 30

                    '--- Add the parameters
                    cmCommand.Parameters. _
                        Add("@fldTransactionStateID", SqlDbType.BigInt). _
                        Value = drRow(FieldNamefldTransactionStateID)
                    ' The row values are passed without conversion.
                    cmCommand.Parameters. _
                        Add("@fldTransactionStateDescription", SqlDbType.VarChar). _
                        Value = drRow(FieldNamefldTransactionStateDescription)
                    ' The active flag is read from the row like the other values.
                    cmCommand.Parameters. _
                        Add("@fldTransactionStateActive", SqlDbType.Bit). _
                        Value = drRow(FieldNamefldTransactionStateActive)

                    '--- Execute sql
                    cmCommand.ExecuteNonQuery()

                End Using
                ' The connection is closed on the success path.
                cnConnection.Close()
            End Using

        Catch ThreadEx As Threading.ThreadAbortException

            '--- Do not write thread aborts
            Throw

        Catch ex As Exception

            '--- Throw new exception
            Throw New ApplicationException( _
                "clsDbTransactionState.Update: Error updating record in table ""TransactionState"": " & _
                ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Partial update that sets only the columns named by aspParams, taking each parameter's name
    ''' without its leading @ as the column name, and selects the row by the separate ID argument.
    ''' </summary>
    Friend Shared Sub Update( _
            ByVal lngfldTransactionStateID As Long, _
            ByVal ParamArray aspParams() As SqlParameter)

        ' strSql is declared outside the Try and assigned only after every parameter name has been
        ' checked.
        Dim strSql As String
        '--- Build list of parameters
        Dim strParams As New List(Of String)

        ' With no parameters passed, the loop adds nothing and the statement becomes UPDATE
        ' [TransactionState] SET  WHERE ..., which the server rejects as a syntax error when it is
        ' executed.
        Try

            ' Builds one "column = variable" pair for each parameter. For example, a parameter
            ' named @fldTransactionStateActive becomes [fldTransactionStateActive] =
            ' @fldTransactionStateActive.
            For Each sp As SqlParameter In aspParams
                ' The leading @ is needed because the name serves both as the SQL variable and,
                ' once trimmed, as the column. This exception is thrown inside the Try, so it
                ' reaches the caller wrapped in the Update error message.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' TrimStart removes every leading @, not just one, before the name is placed in
                ' brackets.
                strParams.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " & sp.ParameterName)
            Next

            '--- Build the SQL update statement
            strSql = _
                "UPDATE [TransactionState] SET " & _
                 String.Join(", ", strParams.ToArray()) & " " & _
                "WHERE [fldTransactionStateID] = @fldTransactionStateID"

            '--- Create and open the database connection
            Using cnConnection As New SqlConnection(Connection.PcsConnectionString)
                ' The connection is opened only after the statement text has been built, so a bad
                ' parameter name fails before any database work.
                cnConnection.Open()

                '--- Create and execute the command object
                Using cmCommand As New SqlCommand(strSql, cnConnection)

                    '--- Set the timeout
                    cmCommand.CommandTimeout = 30

                    '--- Add the parameters
                    cmCommand.Parameters. _
                        Add("@fldTransactionStateID", SqlDbType.BigInt). _
                        Value = lngfldTransactionStateID
                    ' The caller's SqlParameter objects are added as they are, so their own types,
                    ' sizes and values apply, and from now on they belong to this command's
                    ' collection. The method adds the key parameter itself, so aspParams must not
                    ' contain @fldTransactionStateID, or that name would be declared twice.
                    cmCommand.Parameters. _
                        AddRange(aspParams)

                    '--- Execute sql
                    cmCommand.ExecuteNonQuery()

                End Using
                ' The connection is closed on the success path, as in the other self-connecting
                ' updates.
                cnConnection.Close()
            End Using

        Catch ThreadEx As Threading.ThreadAbortException

            '--- Do not write thread aborts
            Throw

        Catch ex As Exception

            '--- Throw new exception
            Throw New ApplicationException( _
                "clsDbTransactionState.Update: Error updating record in table ""TransactionState"": " & _
                ex.Message, ex)

        End Try

    End Sub


    ''' <summary>
    ''' This update uses the caller's connection, which must already be open and is left open
    ''' afterwards.
    ''' </summary>
    Friend Shared Sub Update( _
            ByVal scConnection As SqlConnection, _
            ByVal lngfldTransactionStateID As Long, _
            ByVal strfldTransactionStateDescription As String, _
            ByVal blnfldTransactionStateActive As Boolean)

        ' Zero matching rows are not treated as an error, as in the other updates.
        Try

            '--- Build the SQL update statement
            Dim strSql As String = _
                "UPDATE [TransactionState] SET " & _
                "[fldTransactionStateDescription] = @fldTransactionStateDescription, " & _
                "[fldTransactionStateActive] = @fldTransactionStateActive " & _
                "WHERE [fldTransactionStateID] = @fldTransactionStateID"

            '--- Create the command object with the sql text, connection
            Using cmCommand As New SqlCommand(strSql, scConnection)

                '--- Create and set the timeout
                cmCommand.CommandTimeout = 30

                '--- Add the parameters
                cmCommand.Parameters. _
                    Add("@fldTransactionStateID", SqlDbType.BigInt). _
                    Value = lngfldTransactionStateID
                ' This parameter is used in the SET list.
                cmCommand.Parameters. _
                    Add("@fldTransactionStateDescription", SqlDbType.VarChar). _
                    Value = strfldTransactionStateDescription
                ' This parameter is also used in the SET list.
                cmCommand.Parameters. _
                    Add("@fldTransactionStateActive", SqlDbType.Bit). _
                    Value = blnfldTransactionStateActive

                '--- Execute sql
                cmCommand.ExecuteNonQuery()

            End Using

        Catch ThreadEx As Threading.ThreadAbortException

            '--- Do not write thread aborts
            Throw

        Catch ex As Exception

            '--- Throw new exception
            Throw New ApplicationException( _
                "clsDbTransactionState.Update: Error updating record in table ""TransactionState"": " & _
                ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' This row-based update uses the caller's connection. The key and values come from drRow, and
    ''' the connection is neither opened nor closed here.
    ''' </summary>
    Friend Shared Sub Update( _
            ByVal scConnection As SqlConnection, _
            ByVal drRow As clsDrTransactionState)

        ' The connection's session state applies to the update, including any transaction context
        ' on it.
        Try

            '--- Build the SQL update statement
            Dim strSql As String = _
                "UPDATE [TransactionState] SET " & _
                "[fldTransactionStateDescription] = @fldTransactionStateDescription, " & _
                "[fldTransactionStateActive] = @fldTransactionStateActive " & _
                "WHERE [fldTransactionStateID] = @fldTransactionStateID"

            '--- Create the command object with the sql text, connection
            Using cmCommand As New SqlCommand(strSql, scConnection)

                '--- Create and set the timeout
                cmCommand.CommandTimeout = 30

                '--- Add the parameters
                cmCommand.Parameters. _
                    Add("@fldTransactionStateID", SqlDbType.BigInt). _
                    Value = drRow(FieldNamefldTransactionStateID)
                ' The row values are passed without conversion.
                cmCommand.Parameters. _
                    Add("@fldTransactionStateDescription", SqlDbType.VarChar). _
                    Value = drRow(FieldNamefldTransactionStateDescription)
                ' The active flag comes from the row like the other values.
                cmCommand.Parameters. _
                    Add("@fldTransactionStateActive", SqlDbType.Bit). _
                    Value = drRow(FieldNamefldTransactionStateActive)

                '--- Execute sql
                cmCommand.ExecuteNonQuery()

            End Using

        Catch ThreadEx As Threading.ThreadAbortException

            '--- Do not write thread aborts
            Throw

        Catch ex As Exception

            '--- Throw new exception
            Throw New ApplicationException( _
                "clsDbTransactionState.Update: Error updating record in table ""TransactionState"": " & _
                ex.Message, ex)

        End Try

    End Sub

#End Region

#End Region

End Class
