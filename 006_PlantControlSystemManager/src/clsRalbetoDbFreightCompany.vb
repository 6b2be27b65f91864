' clsRalbetoDbFreightCompany.vb
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbFreightCompany

    ' table field names and types
    Public Const FieldNameFreightCompanyID As String = "FreightCompanyID"
    ''' <summary>
    ''' The name constants double as the column keys that the row-based overloads read and write
    ''' through drRow.Item. Renaming a table column therefore means changing the constant and the
    ''' bracketed names in every SQL string together.
    ''' </summary>
    Public Const FieldTypeFreightCompanyID As SqlDbType = SqlDbType.Int
    Public Const FieldNameFreightCompanyDescription As String = "FreightCompanyDescription"
    Public Const FieldTypeFreightCompanyDescription As SqlDbType = SqlDbType.VarChar
    Public Const FieldNameFreightCompanyActive As String = "FreightCompanyActive"
    Public Const FieldTypeFreightCompanyActive As SqlDbType = SqlDbType.Bit


#Region "Insert Methods"

    ''' <summary>
    ''' Opens its own connection, inserts one row without a key, then reads the generated key back
    ''' on that same connection and returns it. For example, if the database assigns key 42 to the
    ''' new row, the function returns 42.
    ''' </summary>
    Friend Shared Function Insert(strFreightCompanyDescription As String, _
     blnFreightCompanyActive As Boolean) As Integer
        ' creates a row using the supplied values
        ' uses auto increment field for key value
        ' returns the auto generated key value

        Try

            ' The key column is left out so the database assigns it. Listing FreightCompanyID here
            ' on an identity column would be rejected unless IDENTITY_INSERT were on.
            Const strInsert As String = "INSERT INTO [FreightCompany] " & _
             "([FreightCompanyDescription], [FreightCompanyActive]) " & _
             "VALUES (@FreightCompanyDescription, @FreightCompanyActive)"

            ' The connection's lifetime is owned here. The Using block disposes it even when an
            ' exception leaves early, so the later Close only runs on the success path.
            Using cnDb As New SqlConnection(Connection.RalbetoConnectionString)

                cnDb.Open()

                Using cmdDb As New SqlCommand(strInsert, cnDb)

                    ' Allows 15 seconds before the command is abandoned with a timeout error,
                    ' which the general catch below then wraps like any other failure.
                    cmdDb.CommandTimeout = 15

                    ' Values travel as parameters rather than being concatenated into the SQL
                    ' text. Giving VarChar with no size lets the provider size the parameter from
                    ' the string it receives.
                    cmdDb.Parameters.Add("@FreightCompanyDescription", SqlDbType.VarChar).Value = strFreightCompanyDescription
                    cmdDb.Parameters.Add("@FreightCompanyActive", SqlDbType.Bit).Value = blnFreightCompanyActive

                    ' The affected-row count is discarded, so any failure, such as a constraint
                    ' violation, only surfaces as an exception.
                    cmdDb.ExecuteNonQuery()

                End Using

                ' The key must be read on the same open connection because @@Identity reports the
                ' last identity value generated in this session. On a fresh connection it would
                ' come back as NULL, and CInt would then throw.
                Using cmdKey As New SqlCommand("SELECT @@Identity", cnDb)

                    cmdKey.CommandTimeout = 15

                    ' @@Identity yields a numeric value, so CInt converts it to the Integer return
                    ' type. Assigning to the function name sets the value returned once the Using
                    ' blocks finish.
                    Insert = CInt(cmdKey.ExecuteScalar())

                End Using

                cnDb.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Rethrown unchanged so an aborting thread still sees ThreadAbortException rather than
            ' a wrapper. This catch must stay above Catch ex As Exception, or it would never be
            ' reached.
            Throw

        Catch ex As Exception

            ' Every other error is wrapped with the method and table named in the message, and the
            ' original is kept as InnerException. Callers therefore see ApplicationException
            ' rather than SqlException.
            Throw New ApplicationException("clsRalbetoDbFreightCompany.Insert: Error inserting record to table ""FreightCompany"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Supplies the key explicitly, with identity insert switched on for the table around the
    ''' insert. Any server error, such as a key conflict, comes back as ApplicationException.
    ''' </summary>
    Friend Shared Sub Insert(intFreightCompanyID As Integer, _
     strFreightCompanyDescription As String, _
     blnFreightCompanyActive As Boolean)
        ' creates a row using the supplied values including the key values
        ' provided, when the key is not automatically incremented by the database

        Try

            ' IDENTITY_INSERT is a per-session setting, and only one table per session may have it
            ' on at once, so the batch switches it on, inserts and switches it off again within
            ' one command on this connection.
            Const strInsert As String = "SET IDENTITY_INSERT [FreightCompany] ON; INSERT INTO [FreightCompany] " & _
             "([FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive]) " & _
             "VALUES (@FreightCompanyID, @FreightCompanyDescription, @FreightCompanyActive); SET IDENTITY_INSERT [FreightCompany] OFF"

            Using cnDb As New SqlConnection(Connection.RalbetoConnectionString)

                cnDb.Open()

                Using cmdDb As New SqlCommand(strInsert, cnDb)

                    cmdDb.CommandTimeout = 15

                    ' The explicit key bypasses the identity seed. If it is larger than the
                    ' current identity value, SQL Server moves the seed up: inserting 500 after
                    ' the last generated key was 42 makes the next automatic key 501.
                    cmdDb.Parameters.Add("@FreightCompanyID", SqlDbType.Int).Value = intFreightCompanyID
                    cmdDb.Parameters.Add("@FreightCompanyDescription", SqlDbType.VarChar).Value = strFreightCompanyDescription
                    cmdDb.Parameters.Add("@FreightCompanyActive", SqlDbType.Bit).Value = blnFreightCompanyActive

                    cmdDb.ExecuteNonQuery()

                End Using

                cnDb.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbFreightCompany.Insert: Error inserting record to table ""FreightCompany"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Same insert as the auto-key Insert function, but the values come from the row object. The
    ''' generated key is written back into the row's FreightCompanyID column instead of being
    ''' returned, so the caller's row holds the new key after the call.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(drRow As clsRalbetoDbFreightCompany.clsRalbetoDrFreightCompany)
        ' creates a row using the supplied values
        ' uses auto increment field for key value

        Try

            Const strInsert As String = "INSERT INTO [FreightCompany] " & _
             "([FreightCompanyDescription], [FreightCompanyActive]) " & _
             "VALUES (@FreightCompanyDescription, @FreightCompanyActive)"

            Using cnDb As New SqlConnection(Connection.RalbetoConnectionString)

                cnDb.Open()

                Using cmdDb As New SqlCommand(strInsert, cnDb)

                    cmdDb.CommandTimeout = 15

                    ' Each value is looked up in drRow.Item by the column-name constants. A DBNull
                    ' in the row is sent as SQL NULL, which the table's own column rules then
                    ' accept or reject.
                    cmdDb.Parameters.Add("@FreightCompanyDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNameFreightCompanyDescription)
                    cmdDb.Parameters.Add("@FreightCompanyActive", SqlDbType.Bit).Value = drRow.Item(FieldNameFreightCompanyActive)

                    cmdDb.ExecuteNonQuery()

                End Using

                ' Runs on the still-open connection right after the insert, so @@Identity refers
                ' to the row just added in this session.
                Using cmdKey As New SqlCommand("SELECT @@Identity", cnDb)

                    cmdKey.CommandTimeout = 15

                    ' The ExecuteScalar result is assigned into the row as returned, without the
                    ' CInt conversion the Insert function applies.
                    drRow.Item(FieldNameFreightCompanyID) = cmdKey.ExecuteScalar()

                End Using

                cnDb.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbFreightCompany.InsertAutoKeys: Error inserting record to table ""FreightCompany"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Row-based twin of the explicit-key Insert: IDENTITY_INSERT is toggled around the insert
    ''' within one batch, and the key is taken from the row. The row must therefore already carry
    ''' its FreightCompanyID before the call.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(drRow As clsRalbetoDbFreightCompany.clsRalbetoDrFreightCompany)
        ' creates a row using the supplied values including the key values
        ' provided, when the key is not automatically incremented by the database

        Try

            Const strInsert As String = "SET IDENTITY_INSERT [FreightCompany] ON; INSERT INTO [FreightCompany] " & _
             "([FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive]) " & _
             "VALUES (@FreightCompanyID, @FreightCompanyDescription, @FreightCompanyActive); SET IDENTITY_INSERT [FreightCompany] OFF"

            Using cnDb As New SqlConnection(Connection.RalbetoConnectionString)

                cnDb.Open()

                Using cmdDb As New SqlCommand(strInsert, cnDb)

                    cmdDb.CommandTimeout = 15

                    ' The key is read from the row as is. Nothing here checks it against existing
                    ' rows, so a duplicate only shows up as a server error, wrapped below.
                    cmdDb.Parameters.Add("@FreightCompanyID", SqlDbType.Int).Value = drRow.Item(FieldNameFreightCompanyID)
                    cmdDb.Parameters.Add("@FreightCompanyDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNameFreightCompanyDescription)
                    cmdDb.Parameters.Add("@FreightCompanyActive", SqlDbType.Bit).Value = drRow.Item(FieldNameFreightCompanyActive)

                    cmdDb.ExecuteNonQuery()

                End Using

                cnDb.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbFreightCompany.Insert: Error inserting record to table ""FreightCompany"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Caller-owned connection variant: the connection must already be open and is neither opened
    ''' nor closed here, which lets several calls share one session. No transaction is attached, so
    ''' a connection with a pending local transaction makes SqlCommand refuse to execute.
    ''' </summary>
    Friend Shared Function Insert(scConnection As SqlConnection, strFreightCompanyDescription As String, _
     blnFreightCompanyActive As Boolean) As Integer
        ' creates a row using the supplied values
        ' uses auto increment field for key value
        ' uses the supplied open connection and performs no commit or rollback

        Try

            Const strInsert As String = "INSERT INTO [FreightCompany] " & _
             "([FreightCompanyDescription], [FreightCompanyActive]) " & _
             "VALUES (@FreightCompanyDescription, @FreightCompanyActive)"


            ' The command is disposed at the end of this block, but the connection is not; its
            ' lifetime stays with the caller.
            Using cmdDb As New SqlCommand(strInsert, scConnection)

                cmdDb.CommandTimeout = 15

                cmdDb.Parameters.Add("@FreightCompanyDescription", SqlDbType.VarChar).Value = strFreightCompanyDescription
                cmdDb.Parameters.Add("@FreightCompanyActive", SqlDbType.Bit).Value = blnFreightCompanyActive

                cmdDb.ExecuteNonQuery()

            End Using

            ' Runs on the caller's connection immediately after the insert so @@Identity reports
            ' the key this insert generated. Any other insert run on the connection in between
            ' would change what comes back.
            Using cmdKey As New SqlCommand("SELECT @@Identity", scConnection)

                cmdKey.CommandTimeout = 15

                Insert = CInt(cmdKey.ExecuteScalar())

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbFreightCompany.Insert: Error inserting record to table ""FreightCompany"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Inserts one row with a caller-chosen key over a caller-owned open connection and leaves the
    ''' connection open afterwards.
    ''' </summary>
    Friend Shared Sub Insert(scConnection As SqlConnection, intFreightCompanyID As Integer, _
     strFreightCompanyDescription As String, _
     blnFreightCompanyActive As Boolean)
        ' creates a row using the supplied values including the key values
        ' provided, when the key is not automatically incremented by the database
        ' uses the supplied open connection and performs no commit or rollback

        Try

            ' Unlike the self-contained explicit-key Insert, this text does not switch
            ' IDENTITY_INSERT on. On an identity key column it succeeds only if the caller has
            ' already run SET IDENTITY_INSERT [FreightCompany] ON on this same connection;
            ' otherwise the server rejects the explicit key.
            Const strInsert As String = "INSERT INTO [FreightCompany] " & _
             "([FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive]) " & _
             "VALUES (@FreightCompanyID, @FreightCompanyDescription, @FreightCompanyActive)"

            Using cmdDb As New SqlCommand(strInsert, scConnection)

                cmdDb.CommandTimeout = 15

                cmdDb.Parameters.Add("@FreightCompanyID", SqlDbType.Int).Value = intFreightCompanyID
                cmdDb.Parameters.Add("@FreightCompanyDescription", SqlDbType.VarChar).Value = strFreightCompanyDescription
                cmdDb.Parameters.Add("@FreightCompanyActive", SqlDbType.Bit).Value = blnFreightCompanyActive

                cmdDb.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbFreightCompany.Insert: Error inserting record to table ""FreightCompany"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Row-based auto-key insert over a caller-owned open connection. The generated key is copied
    ''' into the row's FreightCompanyID column, and the connection is left open for further work.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(scConnection As SqlConnection, drRow As clsRalbetoDbFreightCompany.clsRalbetoDrFreightCompany)
        ' creates a row using the supplied values
        ' uses auto increment field for key value
        ' uses the supplied open connection and performs no commit or rollback

        Try

            Const strInsert As String = "INSERT INTO [FreightCompany] " & _
             "([FreightCompanyDescription], [FreightCompanyActive]) " & _
             "VALUES (@FreightCompanyDescription, @FreightCompanyActive)"

            Using cmdDb As New SqlCommand(strInsert, scConnection)

                cmdDb.CommandTimeout = 15

                cmdDb.Parameters.Add("@FreightCompanyDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNameFreightCompanyDescription)
                cmdDb.Parameters.Add("@FreightCompanyActive", SqlDbType.Bit).Value = drRow.Item(FieldNameFreightCompanyActive)

                cmdDb.ExecuteNonQuery()

            End Using

            ' Same-session read: @@Identity belongs to scConnection's session, so it reflects the
            ' insert just executed on it.
            Using cmdKey As New SqlCommand("SELECT @@Identity", scConnection)

                cmdKey.CommandTimeout = 15

                drRow.Item(FieldNameFreightCompanyID) = cmdKey.ExecuteScalar()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbFreightCompany.InsertAutoKeys: Error inserting record to table ""FreightCompany"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Row-based explicit-key insert on a caller-owned connection. As with the parameter version,
    ''' IDENTITY_INSERT is not toggled, so the caller must set it for this session when the key
    ''' column is an identity.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(scConnection As SqlConnection, drRow As clsRalbetoDbFreightCompany.clsRalbetoDrFreightCompany)
        ' creates a row using the supplied values including the key values
        ' provided, when the key is not automatically incremented by the database
        ' uses the supplied open connection and performs no commit or rollback

        Try

            Const strInsert As String = "INSERT INTO [FreightCompany] " & _
             "([FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive]) " & _
             "VALUES (@FreightCompanyID, @FreightCompanyDescription, @FreightCompanyActive)"

            Using cmdDb As New SqlCommand(strInsert, scConnection)

                cmdDb.CommandTimeout = 15

                ' The key comes from the row unchecked. A duplicate or a key rejected by the
                ' identity setting ends in the wrapped ApplicationException.
                cmdDb.Parameters.Add("@FreightCompanyID", SqlDbType.Int).Value = drRow.Item(FieldNameFreightCompanyID)
                cmdDb.Parameters.Add("@FreightCompanyDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNameFreightCompanyDescription)
                cmdDb.Parameters.Add("@FreightCompanyActive", SqlDbType.Bit).Value = drRow.Item(FieldNameFreightCompanyActive)

                cmdDb.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbFreightCompany.Insert: Error inserting record to table ""FreightCompany"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Transactional variant: both commands are enlisted in stTransaction, so the new row is
    ''' visible only inside that transaction until the caller commits. A rollback removes the row,
    ''' but SQL Server does not reuse the identity value it consumed: if this returns 43 and is
    ''' rolled back, the next insert gets 44.
    ''' </summary>
    Friend Shared Function Insert(scConnection As SqlConnection, stTransaction As SqlTransaction, strFreightCompanyDescription As String, _
     blnFreightCompanyActive As Boolean) As Integer
        ' creates a row using the supplied values
        ' uses auto increment field for key value
        ' uses the supplied open connection and transaction and performs no commit or rollback

        Try

            Const strInsert As String = "INSERT INTO [FreightCompany] " & _
             "([FreightCompanyDescription], [FreightCompanyActive]) " & _
             "VALUES (@FreightCompanyDescription, @FreightCompanyActive)"


            ' The transaction must belong to scConnection. SqlCommand requires a matching
            ' transaction whenever the connection has a pending local one, and a mismatch raises
            ' InvalidOperationException at execution, which is wrapped below.
            Using cmdDb As New SqlCommand(strInsert, scConnection, stTransaction)

                cmdDb.CommandTimeout = 15

                cmdDb.Parameters.Add("@FreightCompanyDescription", SqlDbType.VarChar).Value = strFreightCompanyDescription
                cmdDb.Parameters.Add("@FreightCompanyActive", SqlDbType.Bit).Value = blnFreightCompanyActive

                cmdDb.ExecuteNonQuery()

            End Using

            ' The key query carries the transaction as well; without it, SqlCommand would refuse
            ' to run on a connection with a pending transaction.
            Using cmdKey As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)

                cmdKey.CommandTimeout = 15

                ' The key returned belongs to a row that is still uncommitted, so it is meaningful
                ' only if the caller later commits stTransaction.
                Insert = CInt(cmdKey.ExecuteScalar())

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbFreightCompany.Insert: Error inserting record to table ""FreightCompany"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Explicit-key insert inside the caller's transaction. IDENTITY_INSERT is left to the caller
    ''' here too, and after a failure the decision to roll back stays with the caller.
    ''' </summary>
    Friend Shared Sub Insert(scConnection As SqlConnection, stTransaction As SqlTransaction, intFreightCompanyID As Integer, _
     strFreightCompanyDescription As String, _
     blnFreightCompanyActive As Boolean)
        ' creates a row using the supplied values including the key values
        ' provided, when the key is not automatically incremented by the database
        ' uses the supplied open connection and transaction and performs no commit or rollback

        Try

            Const strInsert As String = "INSERT INTO [FreightCompany] " & _
             "([FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive]) " & _
             "VALUES (@FreightCompanyID, @FreightCompanyDescription, @FreightCompanyActive)"

            ' Enlisting the command in stTransaction is what lets this insert commit or roll back
            ' together with the caller's other work on the same connection.
            Using cmdDb As New SqlCommand(strInsert, scConnection, stTransaction)

                cmdDb.CommandTimeout = 15

                cmdDb.Parameters.Add("@FreightCompanyID", SqlDbType.Int).Value = intFreightCompanyID
                cmdDb.Parameters.Add("@FreightCompanyDescription", SqlDbType.VarChar).Value = strFreightCompanyDescription
                cmdDb.Parameters.Add("@FreightCompanyActive", SqlDbType.Bit).Value = blnFreightCompanyActive

                cmdDb.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbFreightCompany.Insert: Error inserting record to table ""FreightCompany"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Row-based transactional auto-key insert. The key written back into drRow refers to an
    ''' uncommitted row, so after a rollback the row object still holds a key that no longer exists
    ''' in the table.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsRalbetoDbFreightCompany.clsRalbetoDrFreightCompany)
        ' creates a row using the supplied values
        ' uses auto increment field for key value
        ' uses the supplied open connection and transaction and performs no commit or rollback

        Try

            Const strInsert As String = "INSERT INTO [FreightCompany] " & _
             "([FreightCompanyDescription], [FreightCompanyActive]) " & _
             "VALUES (@FreightCompanyDescription, @FreightCompanyActive)"

            Using cmdDb As New SqlCommand(strInsert, scConnection, stTransaction)

                cmdDb.CommandTimeout = 15

                cmdDb.Parameters.Add("@FreightCompanyDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNameFreightCompanyDescription)
                cmdDb.Parameters.Add("@FreightCompanyActive", SqlDbType.Bit).Value = drRow.Item(FieldNameFreightCompanyActive)

                cmdDb.ExecuteNonQuery()

            End Using

            ' Both the insert and this key query run in the same transaction and session, which
            ' keeps @@Identity tied to the insert above.
            Using cmdKey As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)

                cmdKey.CommandTimeout = 15

                drRow.Item(FieldNameFreightCompanyID) = cmdKey.ExecuteScalar()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbFreightCompany.InsertAutoKeys: Error inserting record to table ""FreightCompany"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Row-based explicit-key insert within the caller's transaction. The key comes from the row,
    ''' and IDENTITY_INSERT must already be on for this session if the key column is an identity.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsRalbetoDbFreightCompany.clsRalbetoDrFreightCompany)
        ' creates a row using the supplied values including the key values
        ' provided, when the key is not automatically incremented by the database
        ' uses the supplied open connection and transaction and performs no commit or rollback

        Try

            Const strInsert As String = "INSERT INTO [FreightCompany] " & _
             "([FreightCompanyID], [FreightCompanyDescription], [FreightCompanyActive]) " & _
             "VALUES (@FreightCompanyID, @FreightCompanyDescription, @FreightCompanyActive)"

            ' The connection and transaction are only borrowed. Neither is committed, rolled back
            ' or closed here, whether the insert succeeds or fails.
            Using cmdDb As New SqlCommand(strInsert, scConnection, stTransaction)

                cmdDb.CommandTimeout = 15

                cmdDb.Parameters.Add("@FreightCompanyID", SqlDbType.Int).Value = drRow.Item(FieldNameFreightCompanyID)
                cmdDb.Parameters.Add("@FreightCompanyDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNameFreightCompanyDescription)
                cmdDb.Parameters.Add("@FreightCompanyActive", SqlDbType.Bit).Value = drRow.Item(FieldNameFreightCompanyActive)

                cmdDb.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbFreightCompany.Insert: Error inserting record to table ""FreightCompany"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region "Update Methods"

    ''' <summary>
    ''' Sets both non-key columns of the row whose FreightCompanyID matches. A key that matches no
    ''' row changes nothing and raises no error, because the affected-row count is discarded.
    ''' </summary>
    Friend Shared Sub Update(intFreightCompanyID As Integer, _
     strFreightCompanyDescription As String, _
     blnFreightCompanyActive As Boolean)
        ' updates the identified row with the supplied values

        Try

            Dim strUpdate As String = "UPDATE [FreightCompany] " & _
             "SET [FreightCompanyDescription] = @FreightCompanyDescription, " & _
             "[FreightCompanyActive] = @FreightCompanyActive " & _
             "WHERE [FreightCompanyID] = @FreightCompanyID"

            Using cnDb As New SqlConnection(Connection.RalbetoConnectionString)

                cnDb.Open()

                Using cmdDb As New SqlCommand(strUpdate, cnDb)

                    cmdDb.CommandTimeout = 15

                    cmdDb.Parameters.Add("@FreightCompanyID", SqlDbType.Int).Value = intFreightCompanyID
                    cmdDb.Parameters.Add("@FreightCompanyDescription", SqlDbType.VarChar).Value = strFreightCompanyDescription
                    cmdDb.Parameters.Add("@FreightCompanyActive", SqlDbType.Bit).Value = blnFreightCompanyActive

                    ' A return value of 0 (no row found) is indistinguishable from success to the
                    ' caller, since the count is not checked.
                    cmdDb.ExecuteNonQuery()

                End Using

                cnDb.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbFreightCompany.Update: Error updating record in table ""FreightCompany"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Row-based update: the row's FreightCompanyID selects the target and its other two columns
    ''' supply the new values. Both columns are written back even if only one changed.
    ''' </summary>
    Friend Shared Sub Update(drRow As clsRalbetoDbFreightCompany.clsRalbetoDrFreightCompany)
        ' updates the identified row with the supplied values

        Try

            Dim strUpdate As String = "UPDATE [FreightCompany] " & _
             "SET [FreightCompanyDescription] = @FreightCompanyDescription, " & _
             "[FreightCompanyActive] = @FreightCompanyActive " & _
             "WHERE [FreightCompanyID] = @FreightCompanyID"

            Using cnDb As New SqlConnection(Connection.RalbetoConnectionString)

                cnDb.Open()

                Using cmdDb As New SqlCommand(strUpdate, cnDb)

                    cmdDb.CommandTimeout = 15

                    ' The key value read from the row only selects the target; the SET list
                    ' excludes it, so the key itself is never changed here.
                    cmdDb.Parameters.Add("@FreightCompanyID", SqlDbType.Int).Value = drRow.Item(FieldNameFreightCompanyID)
                    cmdDb.Parameters.Add("@FreightCompanyDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNameFreightCompanyDescription)
                    cmdDb.Parameters.Add("@FreightCompanyActive", SqlDbType.Bit).Value = drRow.Item(FieldNameFreightCompanyActive)

                    cmdDb.ExecuteNonQuery()

                End Using

                cnDb.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbFreightCompany.Update: Error updating record in table ""FreightCompany"": " & ex.Message, ex)

        End Try

    End Sub

    Friend Shared Sub Update(intFreightCompanyID As Integer, ByVal ParamArray aspParams() As SqlParameter)
        ' updates the identified row with the supplied values

        Dim strUpdate As String
        ' Collects one "[column] = @param" clause per parameter, in the order the caller passed
        ' them.
        Dim lstSqlClauses As New List(Of String)

        Try

            ' An empty parameter array leaves the list empty and produces "SET  WHERE", which the
            ' server rejects as a syntax error, reported through the ApplicationException wrap.
            For Each spParam As SqlParameter In aspParams

                ' The check sits inside the Try, so its ApplicationException is caught by the
                ' general handler and wrapped again with the Update prefix. The check's message is
                ' carried in the new text and kept as InnerException.
                If Not spParam.ParameterName.StartsWith("@") Then _
                 Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' TrimStart removes every leading '@', so "@FreightCompanyDescription" becomes the
                ' bracketed column [FreightCompanyDescription]. The column name is taken directly
                ' from the caller's parameter name, so it must match a real column exactly.
                lstSqlClauses.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next

            strUpdate = "UPDATE [FreightCompany] " & _
             "SET " & String.Join(", ", lstSqlClauses.ToArray) & " " & _
             "WHERE [FreightCompanyID] = @FreightCompanyID"

            Using cnDb As New SqlConnection(Connection.RalbetoConnectionString)

                cnDb.Open()

                Using cmdDb As New SqlCommand(strUpdate, cnDb)

                    cmdDb.CommandTimeout = 15

                    ' The key parameter is added first under the fixed name @FreightCompanyID. A
                    ' caller-supplied parameter with that same name would repeat it in the
                    ' command, and the server rejects the batch.
                    cmdDb.Parameters.Add("@FreightCompanyID", SqlDbType.Int).Value = intFreightCompanyID
                    ' AddRange attaches the caller's SqlParameter objects themselves. A
                    ' SqlParameter can belong to only one parameter collection at a time, so
                    ' objects already attached to another command make AddRange throw
                    ' ArgumentException.
                    cmdDb.Parameters.AddRange(aspParams)

                    cmdDb.ExecuteNonQuery()

                End Using

                cnDb.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbFreightCompany.Update: Error updating record in table ""FreightCompany"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Caller-owned connection version of the full update. The connection must be open and free of
    ''' a pending transaction, since none is attached to the command, and it stays open afterwards.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, intFreightCompanyID As Integer, _
     strFreightCompanyDescription As String, _
     blnFreightCompanyActive As Boolean)
        ' updates the identified row with the supplied values
        ' uses the supplied open connection and performs no commit or rollback

        Try

            Dim strUpdate As String = "UPDATE [FreightCompany] " & _
             "SET [FreightCompanyDescription] = @FreightCompanyDescription, " & _
             "[FreightCompanyActive] = @FreightCompanyActive " & _
             "WHERE [FreightCompanyID] = @FreightCompanyID"

            ' Only the command is disposed here; the caller keeps the connection for further
            ' statements in the same session.
            Using cmdDb As New SqlCommand(strUpdate, scConnection)

                cmdDb.CommandTimeout = 15

                cmdDb.Parameters.Add("@FreightCompanyID", SqlDbType.Int).Value = intFreightCompanyID
                cmdDb.Parameters.Add("@FreightCompanyDescription", SqlDbType.VarChar).Value = strFreightCompanyDescription
                cmdDb.Parameters.Add("@FreightCompanyActive", SqlDbType.Bit).Value = blnFreightCompanyActive

                cmdDb.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbFreightCompany.Update: Error updating record in table ""FreightCompany"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Row-based update over the caller's open connection. The row's key selects the target row,
    ''' its other columns supply the values, and no commit, rollback or close happens here.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlConnection, drRow As clsRalbetoDbFreightCompany.clsRalbetoDrFreightCompany)
        ' updates the identified row with the supplied values
        ' uses the supplied open connection and performs no commit or rollback

        Try

            Dim strUpdate As String = "UPDATE [FreightCompany] " & _
             "SET [FreightCompanyDescription] = @FreightCompanyDescription, " & _
             "[FreightCompanyActive] = @FreightCompanyActive " & _
             "WHERE [FreightCompanyID] = @FreightCompanyID"

            Using cmdDb As New SqlCommand(strUpdate, scConnection)

                cmdDb.CommandTimeout = 15

                ' A DBNull key from the row matches no row in the WHERE comparison, so the update
                ' silently changes nothing.
                cmdDb.Parameters.Add("@FreightCompanyID", SqlDbType.Int).Value = drRow.Item(FieldNameFreightCompanyID)
                cmdDb.Parameters.Add("@FreightCompanyDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNameFreightCompanyDescription)
                cmdDb.Parameters.Add("@FreightCompanyActive", SqlDbType.Bit).Value = drRow.Item(FieldNameFreightCompanyActive)

                cmdDb.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbFreightCompany.Update: Error updating record in table ""FreightCompany"": " & ex.Message, ex)

        End Try

    End Sub
#End Region

End Class
