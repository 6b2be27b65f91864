' Reads and writes rows of the PackSize table in a SQL Server database through parameterised
' SqlClient commands. It offers inserts that let the server assign PackSizeID and report it back,
' inserts that supply PackSizeID explicitly, and updates of a row chosen by PackSizeID. Most
' operations come in three overload sets: one opens and disposes its own connection from
' modGlobals.Connection.RalbetoConnectionString, one runs on an open connection the caller owns,
' and one also enlists in the caller's SqlTransaction. Every method rethrows ThreadAbortException
' unchanged and wraps any other failure in an ApplicationException that carries the method name,
' the table name and the original exception as InnerException.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbPackSize

    ' ---------------------------- Field Definitions ----------------------------

    Public Const FieldNamePackSizeID As String = "PackSizeID"
    ''' <summary>
    ''' Each FieldName constant is the key used to index a clsRalbetoDrPackSize row in the row-based
    ''' methods. The FieldType constants record the matching SqlDbType, but the parameter code
    ''' repeats those types literally rather than reading them from here, so a change to a column
    ''' type must be made in both places.
    ''' </summary>
    Public Const FieldTypePackSizeID As SqlDbType = SqlDbType.Int
    Public Const FieldNamePackSizeDescription As String = "PackSizeDescription"
    Public Const FieldTypePackSizeDescription As SqlDbType = SqlDbType.NVarChar
    Public Const FieldNamePackSizeEnabled As String = "PackSizeEnabled"
    Public Const FieldTypePackSizeEnabled As SqlDbType = SqlDbType.Bit

#Region "Insert Functions"

    ''' <summary>
    ''' Inserts a row and returns the PackSizeID the server generated for it. It runs the INSERT and
    ''' then a separate identity query on one connection, which it opens here and closes before
    ''' returning.
    ''' </summary>
    Friend Shared Function Insert(strPackSizeDescription As String, blnPackSizeEnabled As Boolean) As Integer

        Try
            Dim strInsert As String = "INSERT INTO " & _
            "[PackSize] ([PackSizeDescription], " & _
                "[PackSizeEnabled]) " & _
            "VALUES (@PackSizeDescription, " & _
                "@PackSizeEnabled)"

            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                Using cmd As New SqlCommand(strInsert, scConnection)
                    cmd.CommandTimeout = 15

                    cmd.Parameters.Add("@PackSizeDescription", SqlDbType.NVarChar).Value = strPackSizeDescription
                    cmd.Parameters.Add("@PackSizeEnabled", SqlDbType.Bit).Value = blnPackSizeEnabled

                    cmd.ExecuteNonQuery()
                End Using

                ' @@Identity is tracked per session, so this query must run on the same open
                ' connection as the INSERT and after it. On a fresh connection it would not report
                ' this row's key.
                Using cmd As New SqlCommand("SELECT @@Identity", scConnection)
                    cmd.CommandTimeout = 15

                    ' @@Identity comes back as a numeric value, and CInt narrows it to Integer. If
                    ' the result is DBNull, CInt throws, and that error reaches the caller wrapped
                    ' like any other failure.
                    Insert = CInt(cmd.ExecuteScalar)
                End Using

                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' This catch comes before the general one so that a thread abort propagates as-is
            ' rather than being wrapped into an ApplicationException.
            Throw

        Catch ex As Exception
            ' The wrapped message is prefixed with the method and table name. The original
            ' exception is kept as InnerException, so callers can still inspect the SqlException
            ' number.
            Throw New ApplicationException("clsRalbetoDbPackSize.Insert: Error inserting record to table ""PackSize"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Inserts a row whose PackSizeID the caller chooses, on a connection opened for this call
    ''' alone.
    ''' </summary>
    Friend Shared Sub Insert(intPackSizeID As Integer, strPackSizeDescription As String, blnPackSizeEnabled As Boolean)

        Try
            ' IDENTITY_INSERT must be ON before an explicit value can go into the identity column.
            ' It is set in the same batch on this private connection, so it applies only to this
            ' session, and it is turned OFF again after a successful insert.
            Dim strInsert As String = "SET IDENTITY_INSERT [PackSize] ON; INSERT INTO " & _
            "[PackSize] ([PackSizeID], [PackSizeDescription], " & _
                "[PackSizeEnabled]) " & _
            "VALUES (@PackSizeID, @PackSizeDescription, " & _
                "@PackSizeEnabled); SET IDENTITY_INSERT [PackSize] OFF"

            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                Using cmd As New SqlCommand(strInsert, scConnection)
                    cmd.CommandTimeout = 15

                    cmd.Parameters.Add("@PackSizeID", SqlDbType.Int).Value = intPackSizeID
                    cmd.Parameters.Add("@PackSizeDescription", SqlDbType.NVarChar).Value = strPackSizeDescription
                    cmd.Parameters.Add("@PackSizeEnabled", SqlDbType.Bit).Value = blnPackSizeEnabled

                    cmd.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPackSize.Insert: Error inserting record to table ""PackSize"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same as the auto-key Insert, but the values come from the row object instead of parameters,
    ''' and the generated key is written back into the row rather than returned.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(drRow As clsRalbetoDrPackSize)

        Try
            Dim strInsert As String = "INSERT INTO " & _
            "[PackSize] ([PackSizeDescription], " & _
                "[PackSizeEnabled]) " & _
            "VALUES (@PackSizeDescription, " & _
                "@PackSizeEnabled)"

            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                Using cmd As New SqlCommand(strInsert, scConnection)
                    cmd.CommandTimeout = 15

                    ' The row indexer's value is assigned as-is, so a DBNull stored in the row is
                    ' sent to the database as SQL NULL for that column.
                    cmd.Parameters.Add("@PackSizeDescription", SqlDbType.NVarChar).Value = drRow(FieldNamePackSizeDescription)
                    cmd.Parameters.Add("@PackSizeEnabled", SqlDbType.Bit).Value = drRow(FieldNamePackSizeEnabled)

                    cmd.ExecuteNonQuery()
                End Using

                Using cmd As New SqlCommand("SELECT @@Identity", scConnection)
                    cmd.CommandTimeout = 15

                    ' The raw scalar is stored without CInt, so any conversion of the numeric
                    ' identity value is left to the row's indexer for the PackSizeID column.
                    drRow(FieldNamePackSizeID) = cmd.ExecuteScalar
                End Using

                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPackSize.InsertAutoKeys: Error inserting record to table ""PackSize"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Explicit-key counterpart of InsertAutoKeys: all three columns, including PackSizeID, are
    ''' read from the row, and the row is not modified.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(drRow As clsRalbetoDrPackSize)

        Try
            Dim strInsert As String = "SET IDENTITY_INSERT [PackSize] ON; INSERT INTO " & _
            "[PackSize] ([PackSizeID], [PackSizeDescription], " & _
                "[PackSizeEnabled]) " & _
            "VALUES (@PackSizeID, @PackSizeDescription, " & _
                "@PackSizeEnabled); SET IDENTITY_INSERT [PackSize] OFF"

            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()

                Using cmd As New SqlCommand(strInsert, scConnection)
                    cmd.CommandTimeout = 15

                    cmd.Parameters.Add("@PackSizeID", SqlDbType.Int).Value = drRow(FieldNamePackSizeID)
                    cmd.Parameters.Add("@PackSizeDescription", SqlDbType.NVarChar).Value = drRow(FieldNamePackSizeDescription)
                    cmd.Parameters.Add("@PackSizeEnabled", SqlDbType.Bit).Value = drRow(FieldNamePackSizeEnabled)

                    cmd.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPackSize.Insert: Error inserting record to table ""PackSize"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Caller-connection form of the auto-key Insert. The connection must already be open; it is
    ''' neither opened nor closed here, so its lifetime stays with the caller.
    ''' </summary>
    Friend Shared Function Insert(scConnection As SqlClient.SqlConnection, strPackSizeDescription As String, blnPackSizeEnabled As Boolean) As Integer

        Try
            Dim strInsert As String = "INSERT INTO " & _
            "[PackSize] ([PackSizeDescription], " & _
            "[PackSizeEnabled]) " & _
            "VALUES (@PackSizeDescription, " & _
            "@PackSizeEnabled)"

            Using cmd As New SqlCommand(strInsert, scConnection)
                cmd.CommandTimeout = 15

                cmd.Parameters.Add("@PackSizeDescription", SqlDbType.NVarChar).Value = strPackSizeDescription
                cmd.Parameters.Add("@PackSizeEnabled", SqlDbType.Bit).Value = blnPackSizeEnabled

                cmd.ExecuteNonQuery()
            End Using

            ' Runs on the caller's connection right after the INSERT, so it sees this session's
            ' last identity value. Any other insert the caller makes on that connection in between
            ' would change it.
            Using cmd As New SqlCommand("SELECT @@Identity", scConnection)
                cmd.CommandTimeout = 15

                Insert = CInt(cmd.ExecuteScalar)
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPackSize.Insert: Error inserting record to table ""PackSize"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Unlike the own-connection explicit-key Insert, this batch does not switch IDENTITY_INSERT.
    ''' Inserting an explicit PackSizeID therefore relies on whatever IDENTITY_INSERT state the
    ''' caller has set on this connection.
    ''' </summary>
    Friend Shared Sub Insert(scConnection As SqlClient.SqlConnection, intPackSizeID As Integer, strPackSizeDescription As String, blnPackSizeEnabled As Boolean)

        Try
            Dim strInsert As String = "INSERT INTO " & _
            "[PackSize] ([PackSizeID], [PackSizeDescription], " & _
            "[PackSizeEnabled]) " & _
            "VALUES (@PackSizeID, @PackSizeDescription, " & _
            "@PackSizeEnabled)"

            Using cmd As New SqlCommand(strInsert, scConnection)
                cmd.CommandTimeout = 15

                cmd.Parameters.Add("@PackSizeID", SqlDbType.Int).Value = intPackSizeID
                cmd.Parameters.Add("@PackSizeDescription", SqlDbType.NVarChar).Value = strPackSizeDescription
                cmd.Parameters.Add("@PackSizeEnabled", SqlDbType.Bit).Value = blnPackSizeEnabled

                cmd.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPackSize.Insert: Error inserting record to table ""PackSize"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based auto-key insert on the caller's open connection. It writes the new identity into
    ''' drRow(FieldNamePackSizeID) after a successful insert.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(scConnection As SqlClient.SqlConnection, drRow As clsRalbetoDrPackSize)

        Try
            Dim strInsert As String = "INSERT INTO " & _
            "[PackSize] ([PackSizeDescription], " & _
            "[PackSizeEnabled]) " & _
            "VALUES (@PackSizeDescription, " & _
            "@PackSizeEnabled)"

            Using cmd As New SqlCommand(strInsert, scConnection)
                cmd.CommandTimeout = 15

                cmd.Parameters.Add("@PackSizeDescription", SqlDbType.NVarChar).Value = drRow(FieldNamePackSizeDescription)
                cmd.Parameters.Add("@PackSizeEnabled", SqlDbType.Bit).Value = drRow(FieldNamePackSizeEnabled)

                cmd.ExecuteNonQuery()
            End Using

            Using cmd As New SqlCommand("SELECT @@Identity", scConnection)
                cmd.CommandTimeout = 15

                drRow(FieldNamePackSizeID) = cmd.ExecuteScalar
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPackSize.InsertAutoKeys: Error inserting record to table ""PackSize"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based explicit-key insert on the caller's connection. As with the other
    ''' caller-connection explicit-key insert, it issues no IDENTITY_INSERT setting of its own.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(scConnection As SqlClient.SqlConnection, drRow As clsRalbetoDrPackSize)

        Try
            Dim strInsert As String = "INSERT INTO " & _
            "[PackSize] ([PackSizeID], [PackSizeDescription], " & _
            "[PackSizeEnabled]) " & _
            "VALUES (@PackSizeID, @PackSizeDescription, " & _
            "@PackSizeEnabled)"

            Using cmd As New SqlCommand(strInsert, scConnection)
                cmd.CommandTimeout = 15

                cmd.Parameters.Add("@PackSizeID", SqlDbType.Int).Value = drRow(FieldNamePackSizeID)
                cmd.Parameters.Add("@PackSizeDescription", SqlDbType.NVarChar).Value = drRow(FieldNamePackSizeDescription)
                cmd.Parameters.Add("@PackSizeEnabled", SqlDbType.Bit).Value = drRow(FieldNamePackSizeEnabled)

                cmd.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPackSize.Insert: Error inserting record to table ""PackSize"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Transactional form of the auto-key Insert. Both commands are enlisted in stTransaction, so
    ''' the row and the returned key become permanent only if the caller commits.
    ''' </summary>
    Friend Shared Function Insert(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, strPackSizeDescription As String, blnPackSizeEnabled As Boolean) As Integer

        Try
            Dim strInsert As String = "INSERT INTO " & _
            "[PackSize] ([PackSizeDescription], " & _
            "[PackSizeEnabled]) " & _
            "VALUES (@PackSizeDescription, " & _
            "@PackSizeEnabled)"

            ' SqlClient refuses to run a command on a connection with a pending local transaction
            ' unless the command is given that transaction. This is why every command in this
            ' overload set passes stTransaction.
            Using cmd As New SqlCommand(strInsert, scConnection, stTransaction)
                cmd.CommandTimeout = 15

                cmd.Parameters.Add("@PackSizeDescription", SqlDbType.NVarChar).Value = strPackSizeDescription
                cmd.Parameters.Add("@PackSizeEnabled", SqlDbType.Bit).Value = blnPackSizeEnabled

                cmd.ExecuteNonQuery()
            End Using

            ' Runs inside the same transaction and session as the INSERT, so @@Identity reports
            ' the key of the row just inserted. That key is returned even if the caller later
            ' rolls the transaction back.
            Using cmd As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmd.CommandTimeout = 15

                Insert = CInt(cmd.ExecuteScalar)
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPackSize.Insert: Error inserting record to table ""PackSize"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Explicit-key insert enlisted in the caller's transaction. It depends on the caller's session
    ''' allowing an explicit PackSizeID, because no IDENTITY_INSERT switch is issued here.
    ''' </summary>
    Friend Shared Sub Insert(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, intPackSizeID As Integer, strPackSizeDescription As String, blnPackSizeEnabled As Boolean)

        Try
            Dim strInsert As String = "INSERT INTO " & _
            "[PackSize] ([PackSizeID], [PackSizeDescription], " & _
            "[PackSizeEnabled]) " & _
            "VALUES (@PackSizeID, @PackSizeDescription, " & _
            "@PackSizeEnabled)"

            Using cmd As New SqlCommand(strInsert, scConnection, stTransaction)
                cmd.CommandTimeout = 15

                cmd.Parameters.Add("@PackSizeID", SqlDbType.Int).Value = intPackSizeID
                cmd.Parameters.Add("@PackSizeDescription", SqlDbType.NVarChar).Value = strPackSizeDescription
                cmd.Parameters.Add("@PackSizeEnabled", SqlDbType.Bit).Value = blnPackSizeEnabled

                cmd.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPackSize.Insert: Error inserting record to table ""PackSize"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based auto-key insert inside the caller's transaction. The key written back into drRow
    ''' stays there even if the transaction is rolled back.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, drRow As clsRalbetoDrPackSize)

        Try
            Dim strInsert As String = "INSERT INTO " & _
            "[PackSize] ([PackSizeDescription], " & _
            "[PackSizeEnabled]) " & _
            "VALUES (@PackSizeDescription, " & _
            "@PackSizeEnabled)"

            Using cmd As New SqlCommand(strInsert, scConnection, stTransaction)
                cmd.CommandTimeout = 15

                cmd.Parameters.Add("@PackSizeDescription", SqlDbType.NVarChar).Value = drRow(FieldNamePackSizeDescription)
                cmd.Parameters.Add("@PackSizeEnabled", SqlDbType.Bit).Value = drRow(FieldNamePackSizeEnabled)

                cmd.ExecuteNonQuery()
            End Using

            Using cmd As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmd.CommandTimeout = 15

                drRow(FieldNamePackSizeID) = cmd.ExecuteScalar
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPackSize.InsertAutoKeys: Error inserting record to table ""PackSize"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based explicit-key insert inside the caller's transaction, taking PackSizeID from the
    ''' row.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, drRow As clsRalbetoDrPackSize)

        Try
            Dim strInsert As String = "INSERT INTO " & _
            "[PackSize] ([PackSizeID], [PackSizeDescription], " & _
            "[PackSizeEnabled]) " & _
            "VALUES (@PackSizeID, @PackSizeDescription, " & _
            "@PackSizeEnabled)"

            Using cmd As New SqlCommand(strInsert, scConnection, stTransaction)
                cmd.CommandTimeout = 15

                cmd.Parameters.Add("@PackSizeID", SqlDbType.Int).Value = drRow(FieldNamePackSizeID)
                cmd.Parameters.Add("@PackSizeDescription", SqlDbType.NVarChar).Value = drRow(FieldNamePackSizeDescription)
                cmd.Parameters.Add("@PackSizeEnabled", SqlDbType.Bit).Value = drRow(FieldNamePackSizeEnabled)

                cmd.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPackSize.Insert: Error inserting record to table ""PackSize"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "Update Functions"

    ''' <summary>
    ''' Overwrites both data columns of the row whose PackSizeID matches, on a connection opened for
    ''' this call.
    ''' </summary>
    Friend Shared Sub Update(intPackSizeID As Integer, strPackSizeDescription As String, blnPackSizeEnabled As Boolean)

        Try
            Dim strUpdate As String = "UPDATE [PackSize] " & _
            "SET [PackSizeDescription] = @PackSizeDescription, [PackSizeEnabled] = @PackSizeEnabled " & _
            "WHERE [PackSizeID] = @PackSizeID"

            Using cnConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnConnection.Open()

                Using cmd As New SqlCommand(strUpdate, cnConnection)
                    cmd.CommandTimeout = 15

                    cmd.Parameters.Add("@PackSizeID", SqlDbType.Int).Value = intPackSizeID
                    cmd.Parameters.Add("@PackSizeDescription", SqlDbType.NVarChar).Value = strPackSizeDescription
                    cmd.Parameters.Add("@PackSizeEnabled", SqlDbType.Bit).Value = blnPackSizeEnabled

                    ' The affected-row count is discarded. An ID that matches no row therefore
                    ' updates nothing and raises no error.
                    cmd.ExecuteNonQuery()
                End Using

                cnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPackSize.Update: Error updating record in table ""PackSize"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based form of Update. The row supplies both the key used in the WHERE clause and the new
    ''' column values.
    ''' </summary>
    Friend Shared Sub Update(drRow As clsRalbetoDrPackSize)

        Try
            Dim strUpdate As String = "UPDATE [PackSize] " & _
            "SET [PackSizeDescription] = @PackSizeDescription, [PackSizeEnabled] = @PackSizeEnabled " & _
            "WHERE [PackSizeID] = @PackSizeID"

            Using cnConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnConnection.Open()

                Using cmd As New SqlCommand(strUpdate, cnConnection)
                    cmd.CommandTimeout = 15

                    cmd.Parameters.Add("@PackSizeID", SqlDbType.Int).Value = drRow(FieldNamePackSizeID)
                    cmd.Parameters.Add("@PackSizeDescription", SqlDbType.NVarChar).Value = drRow(FieldNamePackSizeDescription)
                    cmd.Parameters.Add("@PackSizeEnabled", SqlDbType.Bit).Value = drRow(FieldNamePackSizeEnabled)

                    cmd.ExecuteNonQuery()
                End Using

                cnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPackSize.Update: Error updating record in table ""PackSize"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Updates only the columns named by the given parameters. Each parameter's name minus its
    ''' leading '@' is used as the column name, so a parameter must be named after a PackSize
    ''' column.
    ''' </summary>
    Friend Shared Sub Update(intPackSizeID As Integer, ParamArray aspParams As SqlParameter())

        Dim strUpdate As String
        Dim strColumns As New List(Of String)

        Try
            For Each spParam As SqlParameter In aspParams

                ' This check runs inside the Try, so a bad name reaches the caller wrapped as an
                ' ApplicationException with this method's prefix.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For a parameter named "@PackSizeEnabled" this adds "[PackSizeEnabled] =
                ' @PackSizeEnabled". TrimStart removes every leading '@', not just the first.
                strColumns.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            ' With two parameters the statement becomes "UPDATE [PackSize] SET
            ' [PackSizeDescription] = @PackSizeDescription, [PackSizeEnabled] = @PackSizeEnabled
            ' WHERE [PackSizeID] = @PackSizeID". With no parameters the SET list is empty, and the
            ' server rejects the statement.
            strUpdate = "UPDATE [PackSize] SET " & _
                String.Join(", ", strColumns.ToArray()) & " " & _
                "WHERE [PackSizeID] = @PackSizeID"

            Using cnConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnConnection.Open()

                Using cmd As New SqlCommand(strUpdate, cnConnection)
                    cmd.CommandTimeout = 15

                    ' @PackSizeID is always added by this method. A caller parameter with that
                    ' same name would duplicate it in the collection, so the key is passed only
                    ' through intPackSizeID.
                    cmd.Parameters.Add("@PackSizeID", SqlDbType.Int).Value = intPackSizeID
                    ' The caller's SqlParameter objects are added to this command's collection as
                    ' they are, so their own SqlDbType and Value settings decide how each column
                    ' value is sent.
                    cmd.Parameters.AddRange(aspParams)

                    cmd.ExecuteNonQuery()
                End Using

                cnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPackSize.Update: Error updating record in table ""PackSize"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Full-row update on the caller's open connection. No transaction is attached, so the
    ''' connection must not have a pending local transaction.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlClient.SqlConnection, intPackSizeID As Integer, strPackSizeDescription As String, blnPackSizeEnabled As Boolean)

        Try
            Dim strUpdate As String = "UPDATE [PackSize] " & _
            "SET [PackSizeDescription] = @PackSizeDescription, [PackSizeEnabled] = @PackSizeEnabled " & _
            "WHERE [PackSizeID] = @PackSizeID"

            Using cmd As New SqlCommand(strUpdate, scConnection)
                cmd.CommandTimeout = 15

                cmd.Parameters.Add("@PackSizeID", SqlDbType.Int).Value = intPackSizeID
                cmd.Parameters.Add("@PackSizeDescription", SqlDbType.NVarChar).Value = strPackSizeDescription
                cmd.Parameters.Add("@PackSizeEnabled", SqlDbType.Bit).Value = blnPackSizeEnabled

                cmd.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPackSize.Update: Error updating record in table ""PackSize"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based update on the caller's open connection. It reads the key and both column values
    ''' from drRow, and a key that matches no row silently updates nothing.
    ''' </summary>
    Friend Shared Sub Update(scConnection As SqlClient.SqlConnection, drRow As clsRalbetoDrPackSize)

        Try
            Dim strUpdate As String = "UPDATE [PackSize] " & _
            "SET [PackSizeDescription] = @PackSizeDescription, [PackSizeEnabled] = @PackSizeEnabled " & _
            "WHERE [PackSizeID] = @PackSizeID"

            Using cmd As New SqlCommand(strUpdate, scConnection)
                cmd.CommandTimeout = 15

                cmd.Parameters.Add("@PackSizeID", SqlDbType.Int).Value = drRow(FieldNamePackSizeID)
                cmd.Parameters.Add("@PackSizeDescription", SqlDbType.NVarChar).Value = drRow(FieldNamePackSizeDescription)
                cmd.Parameters.Add("@PackSizeEnabled", SqlDbType.Bit).Value = drRow(FieldNamePackSizeEnabled)

                cmd.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPackSize.Update: Error updating record in table ""PackSize"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

End Class
