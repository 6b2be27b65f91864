' Writes single rows to the SQL Server table Suburb through parameterized INSERT and UPDATE
' statements. The inserts come in three groups that differ only in who owns the connection. The
' first group opens and closes its own connection from Connection.RalbetoConnectionString. The
' second runs on a caller's open connection, and the third also enlists a caller's transaction.
' Auto-key inserts let the database assign SuburbID and read it back with SELECT @@Identity on the
' same connection, while manual-key inserts send SuburbID explicitly. Each method rethrows
' ThreadAbortException unchanged and wraps any other failure in an ApplicationException that names
' the method.
Partial Friend NotInheritable Class clsRalbetoDbSuburb

    ' Record field name constants for table "Suburb".
    Public Const FieldNameSuburbID As String = "SuburbID"
    ''' <summary>
    ''' Each FieldName constant pairs with a FieldType constant giving the SqlDbType of that column.
    ''' The row-based overloads index drRow by the FieldName strings, while the commands bind the
    ''' same SqlDbType values literally instead of reading these constants, so a type change has to
    ''' be made in both places.
    ''' </summary>
    Public Const FieldTypeSuburbID As SqlDbType = SqlDbType.Int
    Public Const FieldNameSuburbName As String = "SuburbName"
    Public Const FieldTypeSuburbName As SqlDbType = SqlDbType.VarChar
    Public Const FieldNameSuburbPostcode As String = "SuburbPostcode"
    Public Const FieldTypeSuburbPostcode As SqlDbType = SqlDbType.VarChar
    Public Const FieldNameSuburbState As String = "SuburbState"
    Public Const FieldTypeSuburbState As SqlDbType = SqlDbType.VarChar

    ''' <summary>
    ''' Opens its own connection, inserts one row with SuburbID left for the database to assign, and
    ''' returns that new ID. The connection is disposed before returning, so the caller keeps no
    ''' resources.
    ''' </summary>
    Friend Shared Function Insert(ByVal strSuburbName As String, ByVal strSuburbPostcode As String, ByVal strSuburbState As String) As Integer
        ' Every failure leaves this method by a throw, so the value returned is always the one
        ' read from @@Identity, never the default 0 from a failed insert.
        Dim intNewID As Integer
        Try
            ' Build the SQL query.
            Dim strSql As String = "INSERT INTO [Suburb] ([SuburbName], [SuburbPostcode], [SuburbState]) VALUES (@SuburbName, @SuburbPostcode, @SuburbState)"

            ' Create a connection.
            Using scConn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

                ' Open the connection.
                scConn.Open()

                ' Create a command.
                Using scCmd As New SqlClient.SqlCommand(strSql, scConn)

                    ' Set the command timeout (seconds).
                    scCmd.CommandTimeout = 15

                    ' Add the parameters.
                    scCmd.Parameters.Add("@SuburbName", SqlDbType.VarChar).Value = strSuburbName
                    ' Name and postcode are bound exactly as given, with no Nothing check; only
                    ' the state argument below is mapped to DBNull.
                    scCmd.Parameters.Add("@SuburbPostcode", SqlDbType.VarChar).Value = strSuburbPostcode
                    ' A Nothing state becomes DBNull.Value so the column is written as SQL NULL;
                    ' an empty string is not treated the same way and is stored as an empty
                    ' VarChar.
                    If strSuburbState Is Nothing Then
                        scCmd.Parameters.Add("@SuburbState", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        scCmd.Parameters.Add("@SuburbState", SqlDbType.VarChar).Value = strSuburbState
                    End If

                    ' Execute.
                    scCmd.ExecuteNonQuery()

                End Using

                ' Get the new identity.
                Using scCmdIdentity As New SqlClient.SqlCommand("SELECT @@Identity", scConn)

                    ' The identity query gets the same 15-second limit as the insert instead of
                    ' the SqlClient default of 30 seconds.
                    scCmdIdentity.CommandTimeout = 15
                    ' @@Identity is tracked per session, so it must run on the same still-open
                    ' connection as the insert. It comes back as a decimal, which CInt narrows to
                    ' Integer; for example, a generated key of 42 arrives as 42D and intNewID
                    ' becomes 42. A NULL result or a value beyond Integer range makes CInt throw,
                    ' and the general handler below wraps that exception.
                    intNewID = CInt(scCmdIdentity.ExecuteScalar())

                End Using

                ' Close the connection.
                scConn.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Rethrown with its original stack so an aborting thread is not reported as a data
            ' error; this handler must stay ahead of the general one, which would otherwise catch
            ' it first.
            Throw

        Catch ex As Exception

            ' Connection, SQL and conversion errors alike are wrapped with the method name, and
            ' the original is kept as InnerException; the Using blocks have already disposed the
            ' command and connection by this point.
            Throw New ApplicationException("clsRalbetoDbSuburb.Insert: Error inserting record to table ""Suburb"": " & ex.Message, ex)

        End Try

        Return intNewID

    End Function

    ''' <summary>
    ''' Inserts a row with a caller-chosen SuburbID on its own connection; nothing is returned
    ''' because the key is already known.
    ''' </summary>
    Friend Shared Sub Insert(ByVal intSuburbID As Integer, ByVal strSuburbName As String, ByVal strSuburbPostcode As String, ByVal strSuburbState As String)
        ' IDENTITY_INSERT is switched on and off in the same batch, and therefore the same
        ' session, as the INSERT. SQL Server accepts an explicit value for an identity column only
        ' while that setting is on for the table in the current session.
        Try
            ' Build the SQL query.
            Dim strSql As String = "SET IDENTITY_INSERT [Suburb] ON; INSERT INTO [Suburb] ([SuburbID], [SuburbName], [SuburbPostcode], [SuburbState]) VALUES (@SuburbID, @SuburbName, @SuburbPostcode, @SuburbState); SET IDENTITY_INSERT [Suburb] OFF"

            ' Create a connection.
            Using scConn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

                ' Open the connection.
                scConn.Open()

                ' Create a command.
                Using scCmd As New SqlClient.SqlCommand(strSql, scConn)

                    ' Set the command timeout (seconds).
                    scCmd.CommandTimeout = 15

                    ' Add the parameters.
                    scCmd.Parameters.Add("@SuburbID", SqlDbType.Int).Value = intSuburbID
                    ' The key is bound as Int, matching FieldTypeSuburbID; any uniqueness the
                    ' table enforces on SuburbID is checked by the server, not here.
                    scCmd.Parameters.Add("@SuburbName", SqlDbType.VarChar).Value = strSuburbName
                    scCmd.Parameters.Add("@SuburbPostcode", SqlDbType.VarChar).Value = strSuburbPostcode
                    ' Same Nothing-to-DBNull rule as the auto-key overload, so both insert paths
                    ' store a missing state the same way.
                    If strSuburbState Is Nothing Then
                        scCmd.Parameters.Add("@SuburbState", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        scCmd.Parameters.Add("@SuburbState", SqlDbType.VarChar).Value = strSuburbState
                    End If

                    ' Execute.
                    scCmd.ExecuteNonQuery()

                End Using

                ' Close the connection.
                scConn.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Failures in the IDENTITY_INSERT statements and failures in the INSERT itself both
            ' reach this handler, because they run as one command.
            Throw New ApplicationException("clsRalbetoDbSuburb.Insert: Error inserting record to table ""Suburb"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Row-based form of the auto-key insert. It reads the three data fields from drRow by their
    ''' FieldName constants and writes the generated SuburbID back into that same row instead of
    ''' returning it, so the caller sees the new key through the object it passed.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsRalbetoDbSuburb.clsRalbetoDrSuburb)
        Try
            ' Build the SQL query.
            Dim strSql As String = "INSERT INTO [Suburb] ([SuburbName], [SuburbPostcode], [SuburbState]) VALUES (@SuburbName, @SuburbPostcode, @SuburbState)"

            ' Create a connection.
            Using scConn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

                ' Open the connection.
                scConn.Open()

                ' Create a command.
                Using scCmd As New SqlClient.SqlCommand(strSql, scConn)

                    ' Set the command timeout (seconds).
                    scCmd.CommandTimeout = 15

                    ' Add the parameters.
                    scCmd.Parameters.Add("@SuburbName", SqlDbType.VarChar).Value = drRow(FieldNameSuburbName)
                    ' Values go to the parameters exactly as the row's indexer returns them.
                    ' Unlike the scalar overloads there is no Nothing check here, so whether a
                    ' missing value becomes NULL depends on what the row yields.
                    scCmd.Parameters.Add("@SuburbPostcode", SqlDbType.VarChar).Value = drRow(FieldNameSuburbPostcode)
                    scCmd.Parameters.Add("@SuburbState", SqlDbType.VarChar).Value = drRow(FieldNameSuburbState)

                    ' Execute.
                    scCmd.ExecuteNonQuery()

                End Using

                ' Get the new identity.
                Using scCmdIdentity As New SqlClient.SqlCommand("SELECT @@Identity", scConn)

                    scCmdIdentity.CommandTimeout = 15
                    ' The raw ExecuteScalar result is stored without CInt, so the row receives the
                    ' decimal that @@Identity returns, and any conversion is left to the row's
                    ' indexer.
                    drRow(FieldNameSuburbID) = scCmdIdentity.ExecuteScalar()

                End Using

                ' Close the connection.
                scConn.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' The wrapped message names InsertAutoKeys, which lets callers tell the row-based
            ' auto-key path apart from the scalar Insert overloads.
            Throw New ApplicationException("clsRalbetoDbSuburb.InsertAutoKeys: Error inserting record to table ""Suburb"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Row-based explicit-key insert on its own connection. SuburbID is read from drRow together
    ''' with the data fields and sent while IDENTITY_INSERT is on, so the row must already hold the
    ''' key it is to be stored under.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsRalbetoDbSuburb.clsRalbetoDrSuburb)
        Try
            ' Build the SQL query.
            Dim strSql As String = "SET IDENTITY_INSERT [Suburb] ON; INSERT INTO [Suburb] ([SuburbID], [SuburbName], [SuburbPostcode], [SuburbState]) VALUES (@SuburbID, @SuburbName, @SuburbPostcode, @SuburbState); SET IDENTITY_INSERT [Suburb] OFF"

            ' Create a connection.
            Using scConn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

                ' Open the connection.
                scConn.Open()

                ' Create a command.
                Using scCmd As New SqlClient.SqlCommand(strSql, scConn)

                    ' Set the command timeout (seconds).
                    scCmd.CommandTimeout = 15

                    ' Add the parameters.
                    scCmd.Parameters.Add("@SuburbID", SqlDbType.Int).Value = drRow(FieldNameSuburbID)
                    scCmd.Parameters.Add("@SuburbName", SqlDbType.VarChar).Value = drRow(FieldNameSuburbName)
                    scCmd.Parameters.Add("@SuburbPostcode", SqlDbType.VarChar).Value = drRow(FieldNameSuburbPostcode)
                    scCmd.Parameters.Add("@SuburbState", SqlDbType.VarChar).Value = drRow(FieldNameSuburbState)

                    ' Execute.
                    scCmd.ExecuteNonQuery()

                End Using

                ' Close the connection.
                scConn.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSuburb.Insert: Error inserting record to table ""Suburb"": " & ex.Message, ex)

        End Try

    End Sub

    Friend Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal strSuburbName As String, ByVal strSuburbPostcode As String, ByVal strSuburbState As String) As Integer
        Dim intNewID As Integer
        Try
            ' Build the SQL query.
            Dim strSql As String = "INSERT INTO [Suburb] ([SuburbName], [SuburbPostcode], [SuburbState]) VALUES (@SuburbName, @SuburbPostcode, @SuburbState)"

            ' Create a command.
            Using scCmd As New SqlClient.SqlCommand(strSql, scConnection)

                ' Set the command timeout (seconds).
                scCmd.CommandTimeout = 15

                ' Add the parameters.
                scCmd.Parameters.Add("@SuburbName", SqlDbType.VarChar).Value = strSuburbName
                ' Same binding rules as the self-connecting overload: name and postcode are passed
                ' as given, and only a Nothing state becomes DBNull.
                scCmd.Parameters.Add("@SuburbPostcode", SqlDbType.VarChar).Value = strSuburbPostcode
                If strSuburbState Is Nothing Then
                    scCmd.Parameters.Add("@SuburbState", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@SuburbState", SqlDbType.VarChar).Value = strSuburbState
                End If

                ' Execute.
                scCmd.ExecuteNonQuery()

            End Using

            ' Get the new identity.
            Using scCmdIdentity As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)

                scCmdIdentity.CommandTimeout = 15
                ' Read on the caller's connection straight after the insert. Any other statement
                ' that generates an identity value on that connection in between would change what
                ' @@Identity reports, so the two commands must stay back to back.
                intNewID = CInt(scCmdIdentity.ExecuteScalar())

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSuburb.Insert: Error inserting record to table ""Suburb"": " & ex.Message, ex)

        End Try

        Return intNewID

    End Function

    ''' <summary>
    ''' Explicit-key insert on the caller's connection. Unlike the self-connecting overload, this
    ''' SQL does not switch IDENTITY_INSERT, so if SuburbID is an identity column the caller must
    ''' already have turned IDENTITY_INSERT on for Suburb on this connection.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal intSuburbID As Integer, ByVal strSuburbName As String, ByVal strSuburbPostcode As String, ByVal strSuburbState As String)
        Try
            ' Build the SQL query.
            Dim strSql As String = "INSERT INTO [Suburb] ([SuburbID], [SuburbName], [SuburbPostcode], [SuburbState]) VALUES (@SuburbID, @SuburbName, @SuburbPostcode, @SuburbState)"

            ' Create a command.
            Using scCmd As New SqlClient.SqlCommand(strSql, scConnection)

                ' Set the command timeout (seconds).
                scCmd.CommandTimeout = 15

                ' Add the parameters.
                scCmd.Parameters.Add("@SuburbID", SqlDbType.Int).Value = intSuburbID
                scCmd.Parameters.Add("@SuburbName", SqlDbType.VarChar).Value = strSuburbName
                scCmd.Parameters.Add("@SuburbPostcode", SqlDbType.VarChar).Value = strSuburbPostcode
                ' A Nothing state is stored as NULL, the same as in every other scalar insert
                ' overload.
                If strSuburbState Is Nothing Then
                    scCmd.Parameters.Add("@SuburbState", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@SuburbState", SqlDbType.VarChar).Value = strSuburbState
                End If

                ' Execute.
                scCmd.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSuburb.Insert: Error inserting record to table ""Suburb"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Row-based auto-key insert on the caller's open connection; the generated SuburbID is written
    ''' back into drRow, as in the self-connecting version.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsRalbetoDbSuburb.clsRalbetoDrSuburb)
        Try
            ' Build the SQL query.
            Dim strSql As String = "INSERT INTO [Suburb] ([SuburbName], [SuburbPostcode], [SuburbState]) VALUES (@SuburbName, @SuburbPostcode, @SuburbState)"

            ' Create a command.
            Using scCmd As New SqlClient.SqlCommand(strSql, scConnection)

                ' Set the command timeout (seconds).
                scCmd.CommandTimeout = 15

                ' Add the parameters.
                scCmd.Parameters.Add("@SuburbName", SqlDbType.VarChar).Value = drRow(FieldNameSuburbName)
                scCmd.Parameters.Add("@SuburbPostcode", SqlDbType.VarChar).Value = drRow(FieldNameSuburbPostcode)
                scCmd.Parameters.Add("@SuburbState", SqlDbType.VarChar).Value = drRow(FieldNameSuburbState)

                ' Execute.
                scCmd.ExecuteNonQuery()

            End Using

            ' Get the new identity.
            Using scCmdIdentity As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)

                scCmdIdentity.CommandTimeout = 15
                ' Stored into the row unconverted; the identity read shares the caller's session
                ' with the insert just above.
                drRow(FieldNameSuburbID) = scCmdIdentity.ExecuteScalar()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSuburb.InsertAutoKeys: Error inserting record to table ""Suburb"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Row-based explicit-key insert on the caller's connection, with the same IDENTITY_INSERT
    ''' precondition as the scalar overload that takes a connection.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsRalbetoDbSuburb.clsRalbetoDrSuburb)
        Try
            ' Build the SQL query.
            Dim strSql As String = "INSERT INTO [Suburb] ([SuburbID], [SuburbName], [SuburbPostcode], [SuburbState]) VALUES (@SuburbID, @SuburbName, @SuburbPostcode, @SuburbState)"

            ' Create a command.
            Using scCmd As New SqlClient.SqlCommand(strSql, scConnection)

                ' Set the command timeout (seconds).
                scCmd.CommandTimeout = 15

                ' Add the parameters.
                scCmd.Parameters.Add("@SuburbID", SqlDbType.Int).Value = drRow(FieldNameSuburbID)
                scCmd.Parameters.Add("@SuburbName", SqlDbType.VarChar).Value = drRow(FieldNameSuburbName)
                scCmd.Parameters.Add("@SuburbPostcode", SqlDbType.VarChar).Value = drRow(FieldNameSuburbPostcode)
                scCmd.Parameters.Add("@SuburbState", SqlDbType.VarChar).Value = drRow(FieldNameSuburbState)

                ' Execute.
                scCmd.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSuburb.Insert: Error inserting record to table ""Suburb"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Transactional auto-key insert. Both the INSERT and the identity query are created with
    ''' stTransaction, because SqlClient refuses to run a command on a connection with a pending
    ''' local transaction unless that command is enlisted in it. The row is kept only if the caller
    ''' commits; a rollback discards it even though its ID has already been returned.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strSuburbName As String, ByVal strSuburbPostcode As String, ByVal strSuburbState As String) As Integer
        Dim intNewID As Integer
        Try
            ' Build the SQL query.
            Dim strSql As String = "INSERT INTO [Suburb] ([SuburbName], [SuburbPostcode], [SuburbState]) VALUES (@SuburbName, @SuburbPostcode, @SuburbState)"

            ' Create a command.
            Using scCmd As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                ' Set the command timeout (seconds).
                scCmd.CommandTimeout = 15

                ' Add the parameters.
                scCmd.Parameters.Add("@SuburbName", SqlDbType.VarChar).Value = strSuburbName
                ' Binding rules are unchanged from the non-transactional overloads; only the
                ' command's transaction differs.
                scCmd.Parameters.Add("@SuburbPostcode", SqlDbType.VarChar).Value = strSuburbPostcode
                If strSuburbState Is Nothing Then
                    scCmd.Parameters.Add("@SuburbState", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@SuburbState", SqlDbType.VarChar).Value = strSuburbState
                End If

                ' Execute.
                scCmd.ExecuteNonQuery()

            End Using

            ' Get the new identity.
            Using scCmdIdentity As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)

                scCmdIdentity.CommandTimeout = 15
                ' The identity read joins the same transaction and session, so it sees the value
                ' generated by the uncommitted insert.
                intNewID = CInt(scCmdIdentity.ExecuteScalar())

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSuburb.Insert: Error inserting record to table ""Suburb"": " & ex.Message, ex)

        End Try

        Return intNewID

    End Function

    ''' <summary>
    ''' Transactional explicit-key insert. It has the same IDENTITY_INSERT precondition as the other
    ''' connection-sharing explicit-key overloads, and the row is kept only if the caller commits.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intSuburbID As Integer, ByVal strSuburbName As String, ByVal strSuburbPostcode As String, ByVal strSuburbState As String)
        Try
            ' Build the SQL query.
            Dim strSql As String = "INSERT INTO [Suburb] ([SuburbID], [SuburbName], [SuburbPostcode], [SuburbState]) VALUES (@SuburbID, @SuburbName, @SuburbPostcode, @SuburbState)"

            ' Create a command.
            Using scCmd As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                ' Set the command timeout (seconds).
                scCmd.CommandTimeout = 15

                ' Add the parameters.
                scCmd.Parameters.Add("@SuburbID", SqlDbType.Int).Value = intSuburbID
                scCmd.Parameters.Add("@SuburbName", SqlDbType.VarChar).Value = strSuburbName
                scCmd.Parameters.Add("@SuburbPostcode", SqlDbType.VarChar).Value = strSuburbPostcode
                If strSuburbState Is Nothing Then
                    scCmd.Parameters.Add("@SuburbState", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@SuburbState", SqlDbType.VarChar).Value = strSuburbState
                End If

                ' Execute.
                scCmd.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSuburb.Insert: Error inserting record to table ""Suburb"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Transactional row-based auto-key insert. The SuburbID written into drRow is not undone if
    ''' the caller later rolls back, so after a rollback the row object can hold a key that no
    ''' longer exists in the table.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsRalbetoDbSuburb.clsRalbetoDrSuburb)
        Try
            ' Build the SQL query.
            Dim strSql As String = "INSERT INTO [Suburb] ([SuburbName], [SuburbPostcode], [SuburbState]) VALUES (@SuburbName, @SuburbPostcode, @SuburbState)"

            ' Create a command.
            Using scCmd As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                ' Set the command timeout (seconds).
                scCmd.CommandTimeout = 15

                ' Add the parameters.
                scCmd.Parameters.Add("@SuburbName", SqlDbType.VarChar).Value = drRow(FieldNameSuburbName)
                scCmd.Parameters.Add("@SuburbPostcode", SqlDbType.VarChar).Value = drRow(FieldNameSuburbPostcode)
                scCmd.Parameters.Add("@SuburbState", SqlDbType.VarChar).Value = drRow(FieldNameSuburbState)

                ' Execute.
                scCmd.ExecuteNonQuery()

            End Using

            ' Get the new identity.
            Using scCmdIdentity As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)

                scCmdIdentity.CommandTimeout = 15
                ' Written only after the insert succeeded inside the transaction; if either
                ' command throws, drRow keeps its previous SuburbID.
                drRow(FieldNameSuburbID) = scCmdIdentity.ExecuteScalar()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSuburb.InsertAutoKeys: Error inserting record to table ""Suburb"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Transactional row-based explicit-key insert; the command is enlisted in stTransaction for
    ''' the same reason as in the other transactional overloads.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsRalbetoDbSuburb.clsRalbetoDrSuburb)
        Try
            ' Build the SQL query.
            Dim strSql As String = "INSERT INTO [Suburb] ([SuburbID], [SuburbName], [SuburbPostcode], [SuburbState]) VALUES (@SuburbID, @SuburbName, @SuburbPostcode, @SuburbState)"

            ' Create a command.
            Using scCmd As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                ' Set the command timeout (seconds).
                scCmd.CommandTimeout = 15

                ' Add the parameters.
                scCmd.Parameters.Add("@SuburbID", SqlDbType.Int).Value = drRow(FieldNameSuburbID)
                scCmd.Parameters.Add("@SuburbName", SqlDbType.VarChar).Value = drRow(FieldNameSuburbName)
                scCmd.Parameters.Add("@SuburbPostcode", SqlDbType.VarChar).Value = drRow(FieldNameSuburbPostcode)
                scCmd.Parameters.Add("@SuburbState", SqlDbType.VarChar).Value = drRow(FieldNameSuburbState)

                ' Execute.
                scCmd.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSuburb.Insert: Error inserting record to table ""Suburb"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Overwrites all three data columns of the row whose SuburbID matches. The affected-row count
    ''' from ExecuteNonQuery is ignored, so an unknown ID changes nothing and raises no error.
    ''' </summary>
    Friend Shared Sub Update(ByVal intSuburbID As Integer, ByVal strSuburbName As String, ByVal strSuburbPostcode As String, ByVal strSuburbState As String)
        Try
            ' Build the SQL query.
            Const strSql As String = "UPDATE [Suburb] SET [SuburbName] = @SuburbName, [SuburbPostcode] = @SuburbPostcode, [SuburbState] = @SuburbState WHERE [SuburbID] = @SuburbID"

            ' Create a connection.
            Using scConn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

                ' Open the connection.
                scConn.Open()

                ' Create a command.
                Using scCmd As New SqlClient.SqlCommand(strSql, scConn)

                    ' Set the command timeout (seconds).
                    scCmd.CommandTimeout = 15

                    ' Add the parameters.
                    scCmd.Parameters.Add("@SuburbID", SqlDbType.Int).Value = intSuburbID
                    scCmd.Parameters.Add("@SuburbName", SqlDbType.VarChar).Value = strSuburbName
                    scCmd.Parameters.Add("@SuburbPostcode", SqlDbType.VarChar).Value = strSuburbPostcode
                    ' A Nothing state clears the column to NULL rather than leaving it unchanged;
                    ' this overload always rewrites every column.
                    If strSuburbState Is Nothing Then
                        scCmd.Parameters.Add("@SuburbState", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        scCmd.Parameters.Add("@SuburbState", SqlDbType.VarChar).Value = strSuburbState
                    End If

                    ' Execute.
                    scCmd.ExecuteNonQuery()

                End Using

                ' Close the connection.
                scConn.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSuburb.Update: Error updating record in table ""Suburb"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Row-based full update. The WHERE key and all three data values come from drRow, so the row's
    ''' SuburbID field decides which record is overwritten, and an unmatched key silently updates
    ''' nothing.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsRalbetoDbSuburb.clsRalbetoDrSuburb)
        Try
            ' Build the SQL query.
            Const strSql As String = "UPDATE [Suburb] SET [SuburbName] = @SuburbName, [SuburbPostcode] = @SuburbPostcode, [SuburbState] = @SuburbState WHERE [SuburbID] = @SuburbID"

            ' Create a connection.
            Using scConn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

                ' Open the connection.
                scConn.Open()

                ' Create a command.
                Using scCmd As New SqlClient.SqlCommand(strSql, scConn)

                    ' Set the command timeout (seconds).
                    scCmd.CommandTimeout = 15

                    ' Add the parameters.
                    scCmd.Parameters.Add("@SuburbID", SqlDbType.Int).Value = drRow(FieldNameSuburbID)
                    scCmd.Parameters.Add("@SuburbName", SqlDbType.VarChar).Value = drRow(FieldNameSuburbName)
                    scCmd.Parameters.Add("@SuburbPostcode", SqlDbType.VarChar).Value = drRow(FieldNameSuburbPostcode)
                    scCmd.Parameters.Add("@SuburbState", SqlDbType.VarChar).Value = drRow(FieldNameSuburbState)

                    ' Execute.
                    scCmd.ExecuteNonQuery()

                End Using

                ' Close the connection.
                scConn.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSuburb.Update: Error updating record in table ""Suburb"": " & ex.Message, ex)

        End Try

    End Sub

    Friend Shared Sub Update(ByVal intSuburbID As Integer, ParamArray aspParams() As SqlClient.SqlParameter)

        Dim strSql As String
        ' Collects one "column = parameter" fragment per supplied parameter, in the order the
        ' parameters were given.
        Dim colfields As New List(Of String)

        Try
            ' Names are checked and the SQL is built before any connection opens, so a bad name
            ' fails without touching the database. That ApplicationException is itself caught by
            ' the general handler below and wrapped a second time.
            For Each spParam As SqlClient.SqlParameter In aspParams

                ' The '@' prefix is required because the same name serves both as the placeholder
                ' in the SQL and, with the prefix trimmed, as the column name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' TrimStart removes every leading '@', so "@@SuburbName" also maps to column
                ' [SuburbName]. The name goes into the SQL as text, so it must be an actual column
                ' of Suburb, or the server rejects the statement.
                colfields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            ' Build the SQL query.
            strSql = "UPDATE [Suburb] SET " & String.Join(", ", colfields.ToArray()) & " WHERE [SuburbID] = @SuburbID"

            ' Create a connection.
            Using scConn As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

                ' Open the connection.
                scConn.Open()

                ' Create a command.
                Using scCmd As New SqlClient.SqlCommand(strSql, scConn)

                    ' Set the command timeout (seconds).
                    scCmd.CommandTimeout = 15

                    ' Add the parameters.
                    scCmd.Parameters.Add("@SuburbID", SqlDbType.Int).Value = intSuburbID
                    ' The caller's parameter objects are added as they are, so their own
                    ' SqlDbType, size and value are used. With no parameters the SET list is
                    ' empty, the server rejects the statement, and the error surfaces as the
                    ' wrapped ApplicationException.
                    scCmd.Parameters.AddRange(aspParams)

                    ' Execute.
                    scCmd.ExecuteNonQuery()

                End Using

                ' Close the connection.
                scConn.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Validation errors, SQL errors and unknown-column errors all end up here with the
            ' same Update prefix; the original message and exception are kept for diagnosis.
            Throw New ApplicationException("clsRalbetoDbSuburb.Update: Error updating record in table ""Suburb"": " & ex.Message, ex)

        End Try

    End Sub

End Class
