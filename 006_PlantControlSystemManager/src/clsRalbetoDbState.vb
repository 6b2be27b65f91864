' Inserts and updates rows of the State table in the database reached through
' Connection.RalbetoConnectionString, using only shared methods. Each operation comes in three
' forms: one that opens and closes its own connection, one that runs on an open connection the
' caller supplies, and one that also enlists a transaction the caller supplies. Inserts either let
' the server assign StateID and read it back with SELECT @@Identity on the same connection, or
' write an explicit StateID taken from the caller or from a clsRalbetoDrState row. Updates either
' set StateName by StateID, or build the SET list from the names of the SqlParameters the caller
' passes. Every method rethrows ThreadAbortException unchanged and wraps any other failure in an
' ApplicationException that names the table and carries the original as InnerException.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbState

    '-------------------------------------------------------------------------------------------
    ' Constants for the field names and types
    '-------------------------------------------------------------------------------------------

    Public Const FieldNameStateID As String = "StateID" ' int
    ''' <summary>
    ''' Each name constant is also the key used with drRow.Item in the row-based methods. The SQL
    ''' text below spells the column names out separately, so renaming a column means changing both
    ''' the constant and the SQL text.
    ''' </summary>
    Public Const FieldTypeStateID As SqlDbType = SqlDbType.Int

    Public Const FieldNameStateName As String = "StateName" ' varchar(100)
    ''' <summary>
    ''' StateName parameters are added as VarChar without a size, so the size sent to the server is
    ''' taken from each value.
    ''' </summary>
    Public Const FieldTypeStateName As SqlDbType = SqlDbType.VarChar

#Region "Insert State"

    ''' <summary>
    ''' Inserts a row holding only StateName, lets the server generate StateID, and returns that
    ''' key. The method opens a private connection for the insert and closes it again before
    ''' returning.
    ''' </summary>
    Friend Shared Function Insert(ByVal strStateName As String) As Integer
        Try
            Dim strSQLInsert As String = "" & _
                "INSERT INTO [State] " & _
                "([StateName]" & _
                ") VALUES (" & _
                "@StateName" & _
                ")"

            ' Both commands must share this one connection, because @@Identity is tracked per
            ' session. Reading it on any other connection would not return the key made by this
            ' insert.
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQLInsert, scConnection)
                    ' Each command gets up to 15 seconds. A timeout surfaces as a SqlException,
                    ' which the general Catch below wraps.
                    scCommand.CommandTimeout = 15

                    ' If strStateName is Nothing, the parameter value is not sent, and the server
                    ' reports a missing parameter instead of storing NULL.
                    scCommand.Parameters.Add("@StateName", SqlDbType.VarChar).Value = strStateName
                    scCommand.ExecuteNonQuery()
                End Using

                ' This read runs only after ExecuteNonQuery has finished, so @@Identity already
                ' holds the value generated by the insert just made on this session.
                Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                    scCommand.CommandTimeout = 15

                    ' The server returns @@Identity as a numeric value, and CInt turns it into an
                    ' Integer. For example, if the new row received StateID 42, the function
                    ' returns 42.
                    Insert = CInt(scCommand.ExecuteScalar())
                End Using

                ' The explicit Close covers the success path only; if an exception is thrown, End
                ' Using still disposes the connection.
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException

            ' This Catch has to stay ahead of the general one. Otherwise a thread abort would be
            ' wrapped in an ApplicationException instead of propagating as it is.
            Throw

        Catch ex As Exception

            ' The wrapper prefixes the method and table to the server's message and keeps the
            ' original exception as InnerException for callers that need the SqlException details.
            Throw New ApplicationException( _
                "clsRalbetoDbState.Insert: Error inserting record to table ""State"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Inserts a row with a StateID chosen by the caller instead of a server-generated one. It uses
    ''' its own connection, like the function above.
    ''' </summary>
    Friend Shared Sub Insert(ByVal intStateID As Integer, ByVal strStateName As String)
        Try
            ' The server accepts an explicit StateID only while IDENTITY_INSERT is ON for [State].
            ' Only one table per session can have it ON, so the batch switches it OFF again after
            ' the insert.
            Dim strSQLInsert As String = "" & _
                "SET IDENTITY_INSERT [State] ON; INSERT INTO [State] " & _
                "([StateID], [StateName]" & _
                ") VALUES (" & _
                "@StateID, @StateName" & _
                "); SET IDENTITY_INSERT [State] OFF"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQLInsert, scConnection)
                    scCommand.CommandTimeout = 15

                    ' Both values travel as parameters, so the batch text never changes with the
                    ' input.
                    scCommand.Parameters.Add("@StateID", SqlDbType.Int).Value = intStateID
                    scCommand.Parameters.Add("@StateName", SqlDbType.VarChar).Value = strStateName
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                "clsRalbetoDbState.Insert: Error inserting record to table ""State"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same insert as the first Insert function, but StateName is read from the row and the
    ''' generated key is written back into the row's StateID instead of being returned.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsRalbetoDrState)
        Try
            Dim strSQLInsert As String = "" & _
                "INSERT INTO [State] " & _
                "([StateName]" & _
                ") VALUES (" & _
                "@StateName" & _
                ")"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQLInsert, scConnection)
                    scCommand.CommandTimeout = 15

                    ' A DBNull held in the row is sent as SQL NULL, which differs from the Nothing
                    ' case of the string overloads.
                    scCommand.Parameters.Add("@StateName", SqlDbType.VarChar).Value = drRow.Item(FieldNameStateName)
                    scCommand.ExecuteNonQuery()
                End Using

                Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                    scCommand.CommandTimeout = 15

                    ' The result of ExecuteScalar is stored as returned, without the CInt
                    ' conversion the Insert functions apply.
                    drRow.Item(FieldNameStateID) = scCommand.ExecuteScalar()
                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                "clsRalbetoDbState.InsertAutoKeys: Error inserting record to table ""State"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes both StateID and StateName from the row, wrapping the insert in the same
    ''' IDENTITY_INSERT ON/OFF batch as the explicit-key Insert above.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsRalbetoDrState)
        Try
            Dim strSQLInsert As String = "" & _
                "SET IDENTITY_INSERT [State] ON; INSERT INTO [State] " & _
                "([StateID], [StateName]" & _
                ") VALUES (" & _
                "@StateID, @StateName" & _
                "); SET IDENTITY_INSERT [State] OFF"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQLInsert, scConnection)
                    scCommand.CommandTimeout = 15

                    ' Both values are read from the row at the moment of the call, so the row must
                    ' already hold the StateID to be written.
                    scCommand.Parameters.Add("@StateID", SqlDbType.Int).Value = drRow.Item(FieldNameStateID)
                    scCommand.Parameters.Add("@StateName", SqlDbType.VarChar).Value = drRow.Item(FieldNameStateName)
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                "clsRalbetoDbState.Insert: Error inserting record to table ""State"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on a connection the caller supplies, which must already be open. The connection is
    ''' neither opened nor closed here, so its lifetime stays with the caller.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal strStateName As String) As Integer
        Try
            Dim strSQLInsert As String = "" & _
                "INSERT INTO [State] " & _
                "([StateName]" & _
                ") VALUES (" & _
                "@StateName" & _
                ")"

            Using scCommand As New SqlCommand(strSQLInsert, scConnection)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.Add("@StateName", SqlDbType.VarChar).Value = strStateName
                scCommand.ExecuteNonQuery()
            End Using

            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                scCommand.CommandTimeout = 15

                ' The identity read shares the caller's connection with the insert, which is the
                ' same session, so it returns the key from the insert just made.
                Insert = CInt(scCommand.ExecuteScalar())
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                "clsRalbetoDbState.Insert: Error inserting record to table ""State"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' This batch sends no SET IDENTITY_INSERT. The explicit StateID is therefore accepted only if
    ''' the caller has already switched IDENTITY_INSERT ON for [State] on this connection.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal intStateID As Integer, ByVal strStateName As String)
        Try
            Dim strSQLInsert As String = "" & _
                "INSERT INTO [State] " & _
                "([StateID], [StateName]" & _
                ") VALUES (" & _
                "@StateID, @StateName" & _
                ")"

            Using scCommand As New SqlCommand(strSQLInsert, scConnection)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.Add("@StateID", SqlDbType.Int).Value = intStateID
                scCommand.Parameters.Add("@StateName", SqlDbType.VarChar).Value = strStateName
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                "clsRalbetoDbState.Insert: Error inserting record to table ""State"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based insert with a server-generated key, run on the caller's open connection. The new
    ''' StateID is written back into drRow.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDrState)
        Try
            Dim strSQLInsert As String = "" & _
                "INSERT INTO [State] " & _
                "([StateName]" & _
                ") VALUES (" & _
                "@StateName" & _
                ")"

            Using scCommand As New SqlCommand(strSQLInsert, scConnection)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.Add("@StateName", SqlDbType.VarChar).Value = drRow.Item(FieldNameStateName)
                scCommand.ExecuteNonQuery()
            End Using

            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                scCommand.CommandTimeout = 15

                ' After this assignment the caller's row holds the key that was just generated,
                ' which is needed before the row is later passed to Update.
                drRow.Item(FieldNameStateID) = scCommand.ExecuteScalar()
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                "clsRalbetoDbState.InsertAutoKeys: Error inserting record to table ""State"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Like the overload above without the transaction, this batch leaves IDENTITY_INSERT alone.
    ''' The caller's session must already permit explicit StateID values for [State].
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDrState)
        Try
            Dim strSQLInsert As String = "" & _
                "INSERT INTO [State] " & _
                "([StateID], [StateName]" & _
                ") VALUES (" & _
                "@StateID, @StateName" & _
                ")"

            Using scCommand As New SqlCommand(strSQLInsert, scConnection)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.Add("@StateID", SqlDbType.Int).Value = drRow.Item(FieldNameStateID)
                scCommand.Parameters.Add("@StateName", SqlDbType.VarChar).Value = drRow.Item(FieldNameStateName)
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                "clsRalbetoDbState.Insert: Error inserting record to table ""State"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Insert that also enlists the caller's transaction. SqlClient refuses to run a command on a
    ''' connection with a pending local transaction unless the command carries that transaction, so
    ''' both commands are given it.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strStateName As String) As Integer
        Try
            Dim strSQLInsert As String = "" & _
                "INSERT INTO [State] " & _
                "([StateName]" & _
                ") VALUES (" & _
                "@StateName" & _
                ")"

            Using scCommand As New SqlCommand(strSQLInsert, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.Add("@StateName", SqlDbType.VarChar).Value = strStateName
                scCommand.ExecuteNonQuery()
            End Using

            ' The key is read inside the transaction. If the caller later rolls back, the row
            ' disappears, but the caller still holds the returned number.
            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                Insert = CInt(scCommand.ExecuteScalar())
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                "clsRalbetoDbState.Insert: Error inserting record to table ""State"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The explicit-key insert joins the caller's transaction and is undone by a rollback. As with
    ''' the other caller-connection overloads, IDENTITY_INSERT must already be ON for [State].
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intStateID As Integer, ByVal strStateName As String)
        Try
            Dim strSQLInsert As String = "" & _
                "INSERT INTO [State] " & _
                "([StateID], [StateName]" & _
                ") VALUES (" & _
                "@StateID, @StateName" & _
                ")"

            Using scCommand As New SqlCommand(strSQLInsert, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.Add("@StateID", SqlDbType.Int).Value = intStateID
                scCommand.Parameters.Add("@StateName", SqlDbType.VarChar).Value = strStateName
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                "clsRalbetoDbState.Insert: Error inserting record to table ""State"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based, server-keyed insert inside the caller's transaction. The generated key is written
    ''' back into drRow.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrState)
        Try
            Dim strSQLInsert As String = "" & _
                "INSERT INTO [State] " & _
                "([StateName]" & _
                ") VALUES (" & _
                "@StateName" & _
                ")"

            Using scCommand As New SqlCommand(strSQLInsert, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.Add("@StateName", SqlDbType.VarChar).Value = drRow.Item(FieldNameStateName)
                scCommand.ExecuteNonQuery()
            End Using

            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                ' The row keeps this key even if the transaction is rolled back afterwards, so a
                ' caller that rolls back has to discard or reset the row itself.
                drRow.Item(FieldNameStateID) = scCommand.ExecuteScalar()
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                "clsRalbetoDbState.InsertAutoKeys: Error inserting record to table ""State"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Explicit-key row insert inside the caller's transaction. The batch omits SET
    ''' IDENTITY_INSERT, so the caller's session must already allow explicit StateID values.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrState)
        Try
            Dim strSQLInsert As String = "" & _
                "INSERT INTO [State] " & _
                "([StateID], [StateName]" & _
                ") VALUES (" & _
                "@StateID, @StateName" & _
                ")"

            Using scCommand As New SqlCommand(strSQLInsert, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.Add("@StateID", SqlDbType.Int).Value = drRow.Item(FieldNameStateID)
                scCommand.Parameters.Add("@StateName", SqlDbType.VarChar).Value = drRow.Item(FieldNameStateName)
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                "clsRalbetoDbState.Insert: Error inserting record to table ""State"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Update State"

    ''' <summary>
    ''' Sets StateName on the row whose StateID matches, using its own connection.
    ''' </summary>
    Friend Shared Sub Update(ByVal intStateID As Integer, ByVal strStateName As String)
        Try
            Dim strSQLUpdate As String = "" & _
                "UPDATE [State] SET " & _
                "[StateName] = @StateName " & _
                "WHERE [StateID] = @StateID"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQLUpdate, scConnection)
                    scCommand.CommandTimeout = 15

                    scCommand.Parameters.Add("@StateID", SqlDbType.Int).Value = intStateID
                    scCommand.Parameters.Add("@StateName", SqlDbType.VarChar).Value = strStateName
                    ' The affected-row count is ignored. An unknown StateID changes nothing and
                    ' raises no error.
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                "clsRalbetoDbState.Update: Error updating record in table ""State"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same update, but both the key and the new name are read from the row.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsRalbetoDrState)
        Try
            Dim strSQLUpdate As String = "" & _
                "UPDATE [State] SET " & _
                "[StateName] = @StateName " & _
                "WHERE [StateID] = @StateID"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQLUpdate, scConnection)
                    scCommand.CommandTimeout = 15

                    ' The row's StateID selects the record, so it must hold the key of a row that
                    ' already exists in the table.
                    scCommand.Parameters.Add("@StateID", SqlDbType.Int).Value = drRow.Item(FieldNameStateID)
                    scCommand.Parameters.Add("@StateName", SqlDbType.VarChar).Value = drRow.Item(FieldNameStateName)
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                "clsRalbetoDbState.Update: Error updating record in table ""State"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates any set of columns on one State row. The column names come from the caller's
    ''' parameter names, so callers pass only the values to change.
    ''' </summary>
    Friend Shared Sub Update(ByVal intStateID As Integer, ByVal ParamArray aspParams() As SqlParameter)
        Dim strSQLUpdate As String
        Dim lstrColumnNames As New List(Of String)

        Try
            ' Build column names list
            For Each spParameter As SqlParameter In aspParams
                ' A parameter name without a leading @ stops the method before any connection is
                ' opened. That exception is then caught and wrapped by the general Catch below.
                If Not spParameter.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)

                ' The column name is the parameter name with its leading @ characters removed. For
                ' example, a parameter @StateName produces the SET item [StateName] = @StateName.
                lstrColumnNames.Add("[" & spParameter.ParameterName.TrimStart("@"c) & "] = " & _
                    spParameter.ParameterName)
            Next

            ' Items are joined with commas. With @StateName and @Other the result is UPDATE
            ' [State] SET [StateName] = @StateName, [Other] = @Other WHERE [StateID] = @StateID.
            ' An empty ParamArray leaves the SET list blank, the server rejects the statement, and
            ' the error arrives wrapped.
            strSQLUpdate = "UPDATE [State] SET " & _
                String.Join(", ", lstrColumnNames.ToArray) & _
                " WHERE [StateID] = @StateID"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQLUpdate, scConnection)
                    scCommand.CommandTimeout = 15

                    ' @StateID is supplied here from intStateID and only filters the WHERE clause.
                    scCommand.Parameters.Add("@StateID", SqlDbType.Int).Value = intStateID

                    ' AddRange attaches the caller's own SqlParameter objects to this command.
                    ' SqlClient lets a parameter belong to one collection at a time, so callers
                    ' should build fresh parameters for each call.
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                "clsRalbetoDbState.Update: Error updating record in table ""State"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Name update by key on the caller's open connection, which this method leaves open.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal intStateID As Integer, ByVal strStateName As String)
        Try
            Dim strSQLUpdate As String = "" & _
                "UPDATE [State] SET " & _
                "[StateName] = @StateName " & _
                "WHERE [StateID] = @StateID"

            Using scCommand As New SqlCommand(strSQLUpdate, scConnection)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.Add("@StateID", SqlDbType.Int).Value = intStateID
                scCommand.Parameters.Add("@StateName", SqlDbType.VarChar).Value = strStateName
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                "clsRalbetoDbState.Update: Error updating record in table ""State"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based name update on the caller's open connection.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDrState)
        Try
            Dim strSQLUpdate As String = "" & _
                "UPDATE [State] SET " & _
                "[StateName] = @StateName " & _
                "WHERE [StateID] = @StateID"

            Using scCommand As New SqlCommand(strSQLUpdate, scConnection)
                scCommand.CommandTimeout = 15

                ' Both values are read from the row when the call is made, so later edits to the
                ' row are not sent.
                scCommand.Parameters.Add("@StateID", SqlDbType.Int).Value = drRow.Item(FieldNameStateID)
                scCommand.Parameters.Add("@StateName", SqlDbType.VarChar).Value = drRow.Item(FieldNameStateName)
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                "clsRalbetoDbState.Update: Error updating record in table ""State"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Dynamic-column update on the caller's open connection. The SET list is built exactly as in
    ''' the overload that opens its own connection.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal intStateID As Integer, ByVal ParamArray aspParams() As SqlParameter)
        Dim strSQLUpdate As String
        Dim lstrColumnNames As New List(Of String)

        Try
            ' Build column names list
            For Each spParameter As SqlParameter In aspParams
                ' The prefix check runs before the command exists, so a bad name means no
                ' statement reaches the caller's connection.
                If Not spParameter.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)

                lstrColumnNames.Add("[" & spParameter.ParameterName.TrimStart("@"c) & "] = " & _
                    spParameter.ParameterName)
            Next

            strSQLUpdate = "UPDATE [State] SET " & _
                String.Join(", ", lstrColumnNames.ToArray) & _
                " WHERE [StateID] = @StateID"

            Using scCommand As New SqlCommand(strSQLUpdate, scConnection)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.Add("@StateID", SqlDbType.Int).Value = intStateID

                ' Every caller parameter must match a SET item built above. The names come from
                ' the same objects, so the two always line up.
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                "clsRalbetoDbState.Update: Error updating record in table ""State"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Name update by key inside the caller's transaction. The change is undone if that transaction
    ''' is rolled back.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intStateID As Integer, ByVal strStateName As String)
        Try
            Dim strSQLUpdate As String = "" & _
                "UPDATE [State] SET " & _
                "[StateName] = @StateName " & _
                "WHERE [StateID] = @StateID"

            Using scCommand As New SqlCommand(strSQLUpdate, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.Add("@StateID", SqlDbType.Int).Value = intStateID
                scCommand.Parameters.Add("@StateName", SqlDbType.VarChar).Value = strStateName
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                "clsRalbetoDbState.Update: Error updating record in table ""State"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based name update inside the caller's transaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrState)
        Try
            Dim strSQLUpdate As String = "" & _
                "UPDATE [State] SET " & _
                "[StateName] = @StateName " & _
                "WHERE [StateID] = @StateID"

            Using scCommand As New SqlCommand(strSQLUpdate, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.Add("@StateID", SqlDbType.Int).Value = drRow.Item(FieldNameStateID)
                scCommand.Parameters.Add("@StateName", SqlDbType.VarChar).Value = drRow.Item(FieldNameStateName)
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                "clsRalbetoDbState.Update: Error updating record in table ""State"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Dynamic-column update inside the caller's transaction, combining the name-to-column mapping
    ''' above with the transaction rule of the other transaction overloads.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intStateID As Integer, ByVal ParamArray aspParams() As SqlParameter)
        Dim strSQLUpdate As String
        Dim lstrColumnNames As New List(Of String)

        Try
            ' Build column names list
            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)

                lstrColumnNames.Add("[" & spParameter.ParameterName.TrimStart("@"c) & "] = " & _
                    spParameter.ParameterName)
            Next

            strSQLUpdate = "UPDATE [State] SET " & _
                String.Join(", ", lstrColumnNames.ToArray) & _
                " WHERE [StateID] = @StateID"

            Using scCommand As New SqlCommand(strSQLUpdate, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                ' The key parameter is added before the caller's parameters, so @StateID is always
                ' available to the WHERE clause.
                scCommand.Parameters.Add("@StateID", SqlDbType.Int).Value = intStateID

                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                "clsRalbetoDbState.Update: Error updating record in table ""State"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

End Class
