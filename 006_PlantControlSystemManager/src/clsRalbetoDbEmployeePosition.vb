' Writes rows of the EmployeePosition table in SQL Server through parameterised INSERT and UPDATE
' statements built from the column-name constants below. The insert logic comes in four argument
' shapes: plain values with the ID left to the server and returned, plain values with an explicit
' ID, a row object read by field name with the ID written back to it, and a row object with its
' own ID. Each shape exists in three connection modes: opening its own connection, using a
' caller's open connection, or using a caller's connection and transaction. Inserts that leave the
' ID to the server read it back with SELECT @@Identity on the same connection, so those two
' commands must share one session and run in that order. ThreadAbortException is rethrown as is,
' and any other failure is wrapped in an ApplicationException whose message names the class and
' the table.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbEmployeePosition

#Region " Declarations "
#Region " Field Declarations "
    ''' <summary>
    ''' Each name constant serves three roles at once: the bracketed column name in the SQL text,
    ''' the parameter name once "@" is prefixed, and the key passed to the row object's indexer.
    ''' Renaming one therefore changes all three together, and the table's columns must match these
    ''' strings exactly.
    ''' </summary>
    Public Const FieldNameEmployeePositionID As String = "EmployeePositionID"
    ''' <summary>
    ''' The type constants fix the SqlDbType given to every parameter. VarChar is added without a
    ''' size, so SqlClient infers the parameter size from each string value it is given.
    ''' </summary>
    Public Const FieldTypeEmployeePositionID As SqlDbType = SqlDbType.Int
    Public Const FieldNameEmployeePosition As String = "EmployeePosition"
    Public Const FieldTypeEmployeePosition As SqlDbType = SqlDbType.VarChar
    Public Const FieldNameEmployeePositionIsAllowPriceChange As String = "EmployeePositionIsAllowPriceChange"
    Public Const FieldTypeEmployeePositionIsAllowPriceChange As SqlDbType = SqlDbType.Bit

#End Region

#Region " Object Declarations "

#End Region

#End Region

#Region " Methods "

    ''' <summary>
    ''' Inserts one row and leaves EmployeePositionID for the server to generate, then returns that
    ''' generated value. It opens and disposes its own connection, so it cannot take part in a
    ''' caller's transaction.
    ''' </summary>
    Friend Shared Function Insert(strEmployeePosition As String, _
                                  blnEmployeePositionIsAllowPriceChange? As Boolean) As Int32

    Try
            ' The SQL text is a compile-time constant built from the field constants, and it
            ' expands to INSERT INTO [EmployeePosition] ([EmployeePosition],
            ' [EmployeePositionIsAllowPriceChange]) VALUES (@EmployeePosition,
            ' @EmployeePositionIsAllowPriceChange). The ID column is left out so that the server
            ' supplies the value.
            Const strSQL As String = "INSERT INTO [EmployeePosition] (" & _
                                     "[" & FieldNameEmployeePosition & "], " & _
                                     "[" & FieldNameEmployeePositionIsAllowPriceChange & "]" & _
                                     ") VALUES (" & _
                                     "@" & FieldNameEmployeePosition & ", " & _
                                     "@" & FieldNameEmployeePositionIsAllowPriceChange & "" & _
                                     ")"

        ' The Using block ties the connection's lifetime to this call, so the connection is
        ' disposed even when a command throws and the catch below wraps the error.
        Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
            scConnection.Open()

            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' CommandTimeout is in seconds, and every command in this class uses the same
                ' 15-second limit.
                scCommand.CommandTimeout = 15

                ' strEmployeePosition must not be Nothing. SqlClient treats a parameter whose
                ' Value is Nothing as not supplied, and the insert then fails, which the caller
                ' sees as an ApplicationException.
                scCommand.Parameters.Add("@" & FieldNameEmployeePosition, FieldTypeEmployeePosition).Value = strEmployeePosition
                ' An empty Nullable(Of Boolean) is sent as DBNull.Value so that the bit column
                ' stores SQL NULL. Otherwise the boxed value carries the plain True or False.
                If Not blnEmployeePositionIsAllowPriceChange.HasValue Then
                    scCommand.Parameters.Add("@" & FieldNameEmployeePositionIsAllowPriceChange, FieldTypeEmployeePositionIsAllowPriceChange).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@" & FieldNameEmployeePositionIsAllowPriceChange, FieldTypeEmployeePositionIsAllowPriceChange).Value = blnEmployeePositionIsAllowPriceChange
                End If

                scCommand.ExecuteNonQuery()
            End Using

            ' @@Identity is session-scoped, so it has to run on the same open connection right
            ' after the insert. On a fresh connection it would not see the value this insert
            ' generated.
            Using scIdCommand As New SqlCommand("SELECT @@Identity", scConnection)
                scIdCommand.CommandTimeout = 15

                ' SQL Server returns @@Identity as a numeric value, which arrives as a Decimal,
                ' and CInt narrows it. For example, Decimal 42 becomes 42. If no identity was
                ' generated in the session, the result is DBNull and CInt throws, which the catch
                ' below wraps.
                Insert = CInt(scIdCommand.ExecuteScalar)
            End Using

            scConnection.Close()
        End Using

        Catch thrExc As Threading.ThreadAbortException
        ' ThreadAbortException is rethrown unchanged, so an aborting thread is not turned into an
        ' ApplicationException.
        Throw
    Catch excError As Exception
    ' Every other failure, including connection, SQL and conversion errors, is wrapped. The
    ' original message is copied into the new one and the original exception is kept as
    ' InnerException.
    Throw New System.ApplicationException("clsRalbetoDbEmployeePosition.Insert: Error inserting record to table """ & _
            "EmployeePosition" & """: " & excError.Message, excError)

    End Try
    End Function

    ''' <summary>
    ''' Inserts one row using a caller-chosen EmployeePositionID and returns nothing. If that column
    ''' is an identity column, the server accepts an explicit value only while IDENTITY_INSERT is on
    ''' for the table in this session, and this method does not change that setting.
    ''' </summary>
    Friend Shared Sub Insert(intEmployeePositionID As Int32, _
                                           strEmployeePosition As String, _
                                           blnEmployeePositionIsAllowPriceChange? As Boolean)

    Try
            Const strSQL As String = "INSERT INTO [EmployeePosition] (" & _
                                     "[" & FieldNameEmployeePositionID & "], " & _
                                     "[" & FieldNameEmployeePosition & "], " & _
                                     "[" & FieldNameEmployeePositionIsAllowPriceChange & "]" & _
                                     ") VALUES (" & _
                                     "@" & FieldNameEmployeePositionID & ", " & _
                                     "@" & FieldNameEmployeePosition & ", " & _
                                     "@" & FieldNameEmployeePositionIsAllowPriceChange & "" & _
                                     ")"

        Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
            scConnection.Open()

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15

                ' The ID parameter is bound first, but SqlClient matches parameters by name, so
                ' the order of the Add calls does not have to follow the column order in the SQL
                ' text.
                scCommand.Parameters.Add("@" & FieldNameEmployeePositionID, FieldTypeEmployeePositionID).Value = intEmployeePositionID
                scCommand.Parameters.Add("@" & FieldNameEmployeePosition, FieldTypeEmployeePosition).Value = strEmployeePosition
                If Not blnEmployeePositionIsAllowPriceChange.HasValue Then
                    scCommand.Parameters.Add("@" & FieldNameEmployeePositionIsAllowPriceChange, FieldTypeEmployeePositionIsAllowPriceChange).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@" & FieldNameEmployeePositionIsAllowPriceChange, FieldTypeEmployeePositionIsAllowPriceChange).Value = blnEmployeePositionIsAllowPriceChange
                End If

                scCommand.ExecuteNonQuery()
            End Using

            scConnection.Close()
        End Using

        Catch thrExc As Threading.ThreadAbortException
        Throw
    Catch excError As Exception
    Throw New System.ApplicationException("clsRalbetoDbEmployeePosition.Insert: Error inserting record to table """ & _
            "EmployeePosition" & """: " & excError.Message, excError)

    End Try
    End Sub

    ''' <summary>
    ''' This is the row-object version of the generated-key insert. Values are read from drRow
    ''' through its indexer by field name, and the new ID is written back into the same row rather
    ''' than returned.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(drRow As clsRalbetoDbEmployeePosition.clsRalbetoDrEmployeePosition)

    Try
            Const strSQL As String = "INSERT INTO [EmployeePosition] (" & _
                                     "[" & FieldNameEmployeePosition & "], " & _
                                     "[" & FieldNameEmployeePositionIsAllowPriceChange & "]" & _
                                     ") VALUES (" & _
                                     "@" & FieldNameEmployeePosition & ", " & _
                                     "@" & FieldNameEmployeePositionIsAllowPriceChange & "" & _
                                     ")"

        Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
            scConnection.Open()

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15

                ' Row values are passed through as they are, so a DBNull held in the row reaches
                ' the server as SQL NULL without the HasValue branching used by the value-based
                ' overloads.
                scCommand.Parameters.Add("@" & FieldNameEmployeePosition, FieldTypeEmployeePosition).Value = drRow(FieldNameEmployeePosition)
                scCommand.Parameters.Add("@" & FieldNameEmployeePositionIsAllowPriceChange, FieldTypeEmployeePositionIsAllowPriceChange).Value = drRow(FieldNameEmployeePositionIsAllowPriceChange)

                scCommand.ExecuteNonQuery()
            End Using

            Using scIdCommand As New SqlCommand("SELECT @@Identity", scConnection)
                scIdCommand.CommandTimeout = 15

                ' The raw ExecuteScalar result, a Decimal under SQL Server, is stored without
                ' CInt. Any conversion to the row's ID type is left to the row object's indexer.
                drRow(FieldNameEmployeePositionID) = scIdCommand.ExecuteScalar
            End Using

            scConnection.Close()
        End Using

        Catch thrExc As Threading.ThreadAbortException
        Throw
    Catch excError As Exception
    Throw New System.ApplicationException("clsRalbetoDbEmployeePosition.InsertAutoKeys: Error inserting record to table """ & _
            "EmployeePosition" & """: " & excError.Message, excError)

    End Try
    End Sub

    ''' <summary>
    ''' Inserts the row object with the ID it already holds, so drRow's EmployeePositionID must be
    ''' set before the call. Nothing is read back from the server afterwards.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(drRow As clsRalbetoDbEmployeePosition.clsRalbetoDrEmployeePosition)

    Try
            Const strSQL As String = "INSERT INTO [EmployeePosition] (" & _
                                     "[" & FieldNameEmployeePositionID & "], " & _
                                     "[" & FieldNameEmployeePosition & "], " & _
                                     "[" & FieldNameEmployeePositionIsAllowPriceChange & "]" & _
                                     ") VALUES (" & _
                                     "@" & FieldNameEmployeePositionID & ", " & _
                                     "@" & FieldNameEmployeePosition & ", " & _
                                     "@" & FieldNameEmployeePositionIsAllowPriceChange & "" & _
                                     ")"

        Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
            scConnection.Open()

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15

                ' All three values come from the row by the same constant names used in the SQL
                ' text, so the row must expose exactly these field names.
                scCommand.Parameters.Add("@" & FieldNameEmployeePositionID, FieldTypeEmployeePositionID).Value = drRow(FieldNameEmployeePositionID)
                scCommand.Parameters.Add("@" & FieldNameEmployeePosition, FieldTypeEmployeePosition).Value = drRow(FieldNameEmployeePosition)
                scCommand.Parameters.Add("@" & FieldNameEmployeePositionIsAllowPriceChange, FieldTypeEmployeePositionIsAllowPriceChange).Value = drRow(FieldNameEmployeePositionIsAllowPriceChange)

                scCommand.ExecuteNonQuery()
            End Using

            scConnection.Close()
        End Using

        Catch thrExc As Threading.ThreadAbortException
        Throw
    Catch excError As Exception
    Throw New System.ApplicationException("clsRalbetoDbEmployeePosition.Insert: Error inserting record to table """ & _
            "EmployeePosition" & """: " & excError.Message, excError)

    End Try
    End Sub

    ''' <summary>
    ''' Same generated-key insert as the first overload, but it runs on a connection owned by the
    ''' caller. The connection must already be open, and it is neither closed nor disposed here,
    ''' which lets several calls share it.
    ''' </summary>
    Friend Shared Function Insert(scConnection As SqlConnection, _
                                  strEmployeePosition As String, _
                                  blnEmployeePositionIsAllowPriceChange? As Boolean) As Int32

    Try
            Const strSQL As String = "INSERT INTO [EmployeePosition] (" & _
                                     "[" & FieldNameEmployeePosition & "], " & _
                                     "[" & FieldNameEmployeePositionIsAllowPriceChange & "]" & _
                                     ") VALUES (" & _
                                     "@" & FieldNameEmployeePosition & ", " & _
                                     "@" & FieldNameEmployeePositionIsAllowPriceChange & "" & _
                                     ")"

        ' Only the commands are disposed. The caller's connection stays open after both the
        ' success path and the error path.
        Using scCommand As New SqlCommand(strSQL, scConnection)
            scCommand.CommandTimeout = 15

            scCommand.Parameters.Add("@" & FieldNameEmployeePosition, FieldTypeEmployeePosition).Value = strEmployeePosition
            If Not blnEmployeePositionIsAllowPriceChange.HasValue Then
                scCommand.Parameters.Add("@" & FieldNameEmployeePositionIsAllowPriceChange, FieldTypeEmployeePositionIsAllowPriceChange).Value = DBNull.Value
            Else
                scCommand.Parameters.Add("@" & FieldNameEmployeePositionIsAllowPriceChange, FieldTypeEmployeePositionIsAllowPriceChange).Value = blnEmployeePositionIsAllowPriceChange
            End If

            scCommand.ExecuteNonQuery()
        End Using

        ' The identity query reuses the caller's connection for the session-scope reason given
        ' above. Any insert the caller makes on that connection between these two commands would
        ' change the result, so nothing may run in between.
        Using scIdCommand As New SqlCommand("SELECT @@Identity", scConnection)
            scIdCommand.CommandTimeout = 15

            ' The Decimal-to-Int32 narrowing is the same as in the self-connecting overload,
            ' including the DBNull case when no identity was generated.
            Insert = CInt(scIdCommand.ExecuteScalar)
        End Using

        Catch thrExc As Threading.ThreadAbortException
        Throw
    Catch excError As Exception
    Throw New System.ApplicationException("clsRalbetoDbEmployeePosition.Insert: Error inserting record to table """ & _
            "EmployeePosition" & """: " & excError.Message, excError)

    End Try
    End Function

    ''' <summary>
    ''' Explicit-ID insert on a caller-owned, already open connection. The caller keeps
    ''' responsibility for closing that connection.
    ''' </summary>
    Friend Shared Sub Insert(scConnection As SqlConnection, _
                                           intEmployeePositionID As Int32, _
                                           strEmployeePosition As String, _
                                           blnEmployeePositionIsAllowPriceChange? As Boolean)

    Try
            Const strSQL As String = "INSERT INTO [EmployeePosition] (" & _
                                     "[" & FieldNameEmployeePositionID & "], " & _
                                     "[" & FieldNameEmployeePosition & "], " & _
                                     "[" & FieldNameEmployeePositionIsAllowPriceChange & "]" & _
                                     ") VALUES (" & _
                                     "@" & FieldNameEmployeePositionID & ", " & _
                                     "@" & FieldNameEmployeePosition & ", " & _
                                     "@" & FieldNameEmployeePositionIsAllowPriceChange & "" & _
                                     ")"

        Using scCommand As New SqlCommand(strSQL, scConnection)
            scCommand.CommandTimeout = 15

            scCommand.Parameters.Add("@" & FieldNameEmployeePositionID, FieldTypeEmployeePositionID).Value = intEmployeePositionID
            scCommand.Parameters.Add("@" & FieldNameEmployeePosition, FieldTypeEmployeePosition).Value = strEmployeePosition
            If Not blnEmployeePositionIsAllowPriceChange.HasValue Then
                scCommand.Parameters.Add("@" & FieldNameEmployeePositionIsAllowPriceChange, FieldTypeEmployeePositionIsAllowPriceChange).Value = DBNull.Value
            Else
                scCommand.Parameters.Add("@" & FieldNameEmployeePositionIsAllowPriceChange, FieldTypeEmployeePositionIsAllowPriceChange).Value = blnEmployeePositionIsAllowPriceChange
            End If

            scCommand.ExecuteNonQuery()
        End Using

        Catch thrExc As Threading.ThreadAbortException
        Throw
    Catch excError As Exception
    Throw New System.ApplicationException("clsRalbetoDbEmployeePosition.Insert: Error inserting record to table """ & _
            "EmployeePosition" & """: " & excError.Message, excError)

    End Try
    End Sub

    ''' <summary>
    ''' Row-object generated-key insert on the caller's connection. The new ID is written back into
    ''' drRow exactly as in the self-connecting version.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(scConnection As SqlConnection, drRow As clsRalbetoDbEmployeePosition.clsRalbetoDrEmployeePosition)

    Try
            Const strSQL As String = "INSERT INTO [EmployeePosition] (" & _
                                     "[" & FieldNameEmployeePosition & "], " & _
                                     "[" & FieldNameEmployeePositionIsAllowPriceChange & "]" & _
                                     ") VALUES (" & _
                                     "@" & FieldNameEmployeePosition & ", " & _
                                     "@" & FieldNameEmployeePositionIsAllowPriceChange & "" & _
                                     ")"

        Using scCommand As New SqlCommand(strSQL, scConnection)
            scCommand.CommandTimeout = 15

            scCommand.Parameters.Add("@" & FieldNameEmployeePosition, FieldTypeEmployeePosition).Value = drRow(FieldNameEmployeePosition)
            scCommand.Parameters.Add("@" & FieldNameEmployeePositionIsAllowPriceChange, FieldTypeEmployeePositionIsAllowPriceChange).Value = drRow(FieldNameEmployeePositionIsAllowPriceChange)

            scCommand.ExecuteNonQuery()
        End Using

        ' The identity query must share the caller's connection with the insert above, or
        ' @@Identity would not reflect this row.
        Using scIdCommand As New SqlCommand("SELECT @@Identity", scConnection)
            scIdCommand.CommandTimeout = 15

            drRow(FieldNameEmployeePositionID) = scIdCommand.ExecuteScalar
        End Using

        Catch thrExc As Threading.ThreadAbortException
        Throw
    Catch excError As Exception
    Throw New System.ApplicationException("clsRalbetoDbEmployeePosition.InsertAutoKeys: Error inserting record to table """ & _
            "EmployeePosition" & """: " & excError.Message, excError)

    End Try
    End Sub

    ''' <summary>
    ''' Row-object insert with a caller-supplied ID on the caller's connection. The value is taken
    ''' from drRow's EmployeePositionID field.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(scConnection As SqlConnection, drRow As clsRalbetoDbEmployeePosition.clsRalbetoDrEmployeePosition)

    Try
            Const strSQL As String = "INSERT INTO [EmployeePosition] (" & _
                                     "[" & FieldNameEmployeePositionID & "], " & _
                                     "[" & FieldNameEmployeePosition & "], " & _
                                     "[" & FieldNameEmployeePositionIsAllowPriceChange & "]" & _
                                     ") VALUES (" & _
                                     "@" & FieldNameEmployeePositionID & ", " & _
                                     "@" & FieldNameEmployeePosition & ", " & _
                                     "@" & FieldNameEmployeePositionIsAllowPriceChange & "" & _
                                     ")"

        Using scCommand As New SqlCommand(strSQL, scConnection)
            scCommand.CommandTimeout = 15

            scCommand.Parameters.Add("@" & FieldNameEmployeePositionID, FieldTypeEmployeePositionID).Value = drRow(FieldNameEmployeePositionID)
            scCommand.Parameters.Add("@" & FieldNameEmployeePosition, FieldTypeEmployeePosition).Value = drRow(FieldNameEmployeePosition)
            scCommand.Parameters.Add("@" & FieldNameEmployeePositionIsAllowPriceChange, FieldTypeEmployeePositionIsAllowPriceChange).Value = drRow(FieldNameEmployeePositionIsAllowPriceChange)

            scCommand.ExecuteNonQuery()
        End Using

        Catch thrExc As Threading.ThreadAbortException
        Throw
    Catch excError As Exception
    Throw New System.ApplicationException("clsRalbetoDbEmployeePosition.Insert: Error inserting record to table """ & _
            "EmployeePosition" & """: " & excError.Message, excError)

    End Try
    End Sub

    ''' <summary>
    ''' Generated-key insert that runs inside the caller's transaction, so the new row commits or
    ''' rolls back together with the caller's other work. The connection must be open and must be
    ''' the one the transaction belongs to.
    ''' </summary>
    Friend Shared Function Insert(scConnection As SqlConnection, _
                                  stTransaction As SqlTransaction, _
                                  strEmployeePosition As String, _
                                  blnEmployeePositionIsAllowPriceChange? As Boolean) As Int32

    Try
            Const strSQL As String = "INSERT INTO [EmployeePosition] (" & _
                                     "[" & FieldNameEmployeePosition & "], " & _
                                     "[" & FieldNameEmployeePositionIsAllowPriceChange & "]" & _
                                     ") VALUES (" & _
                                     "@" & FieldNameEmployeePosition & ", " & _
                                     "@" & FieldNameEmployeePositionIsAllowPriceChange & "" & _
                                     ")"

        ' Passing stTransaction is required whenever the connection has a pending local
        ' transaction. SqlCommand refuses to execute on such a connection without it.
        Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
            scCommand.CommandTimeout = 15

            scCommand.Parameters.Add("@" & FieldNameEmployeePosition, FieldTypeEmployeePosition).Value = strEmployeePosition
            If Not blnEmployeePositionIsAllowPriceChange.HasValue Then
                scCommand.Parameters.Add("@" & FieldNameEmployeePositionIsAllowPriceChange, FieldTypeEmployeePositionIsAllowPriceChange).Value = DBNull.Value
            Else
                scCommand.Parameters.Add("@" & FieldNameEmployeePositionIsAllowPriceChange, FieldTypeEmployeePositionIsAllowPriceChange).Value = blnEmployeePositionIsAllowPriceChange
            End If

            scCommand.ExecuteNonQuery()
        End Using

        ' The identity query also joins the transaction, both because it is required on that
        ' connection and so it runs in the same session as the insert it reads.
        Using scIdCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
            scIdCommand.CommandTimeout = 15

            ' The returned ID is visible only inside the transaction until the caller commits. If
            ' the caller rolls back, no row with this ID will exist.
            Insert = CInt(scIdCommand.ExecuteScalar)
        End Using

        Catch thrExc As Threading.ThreadAbortException
        Throw
    Catch excError As Exception
    Throw New System.ApplicationException("clsRalbetoDbEmployeePosition.Insert: Error inserting record to table """ & _
            "EmployeePosition" & """: " & excError.Message, excError)

    End Try
    End Function

    ''' <summary>
    ''' Explicit-ID insert inside the caller's transaction. The same identity-column precondition
    ''' applies as for the self-connecting explicit-ID overload.
    ''' </summary>
    Friend Shared Sub Insert(scConnection As SqlConnection, _
                                           stTransaction As SqlTransaction, _
                                           intEmployeePositionID As Int32, _
                                           strEmployeePosition As String, _
                                           blnEmployeePositionIsAllowPriceChange? As Boolean)

    Try
            Const strSQL As String = "INSERT INTO [EmployeePosition] (" & _
                                     "[" & FieldNameEmployeePositionID & "], " & _
                                     "[" & FieldNameEmployeePosition & "], " & _
                                     "[" & FieldNameEmployeePositionIsAllowPriceChange & "]" & _
                                     ") VALUES (" & _
                                     "@" & FieldNameEmployeePositionID & ", " & _
                                     "@" & FieldNameEmployeePosition & ", " & _
                                     "@" & FieldNameEmployeePositionIsAllowPriceChange & "" & _
                                     ")"

        Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
            scCommand.CommandTimeout = 15

            scCommand.Parameters.Add("@" & FieldNameEmployeePositionID, FieldTypeEmployeePositionID).Value = intEmployeePositionID
            scCommand.Parameters.Add("@" & FieldNameEmployeePosition, FieldTypeEmployeePosition).Value = strEmployeePosition
            If Not blnEmployeePositionIsAllowPriceChange.HasValue Then
                scCommand.Parameters.Add("@" & FieldNameEmployeePositionIsAllowPriceChange, FieldTypeEmployeePositionIsAllowPriceChange).Value = DBNull.Value
            Else
                scCommand.Parameters.Add("@" & FieldNameEmployeePositionIsAllowPriceChange, FieldTypeEmployeePositionIsAllowPriceChange).Value = blnEmployeePositionIsAllowPriceChange
            End If

            scCommand.ExecuteNonQuery()
        End Using

        Catch thrExc As Threading.ThreadAbortException
        Throw
    Catch excError As Exception
    Throw New System.ApplicationException("clsRalbetoDbEmployeePosition.Insert: Error inserting record to table """ & _
            "EmployeePosition" & """: " & excError.Message, excError)

    End Try
    End Sub

    ''' <summary>
    ''' Row-object generated-key insert inside the caller's transaction. drRow receives the new ID
    ''' even though the row becomes permanent only when the caller commits.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsRalbetoDbEmployeePosition.clsRalbetoDrEmployeePosition)

    Try
            Const strSQL As String = "INSERT INTO [EmployeePosition] (" & _
                                     "[" & FieldNameEmployeePosition & "], " & _
                                     "[" & FieldNameEmployeePositionIsAllowPriceChange & "]" & _
                                     ") VALUES (" & _
                                     "@" & FieldNameEmployeePosition & ", " & _
                                     "@" & FieldNameEmployeePositionIsAllowPriceChange & "" & _
                                     ")"

        Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
            scCommand.CommandTimeout = 15

            scCommand.Parameters.Add("@" & FieldNameEmployeePosition, FieldTypeEmployeePosition).Value = drRow(FieldNameEmployeePosition)
            scCommand.Parameters.Add("@" & FieldNameEmployeePositionIsAllowPriceChange, FieldTypeEmployeePositionIsAllowPriceChange).Value = drRow(FieldNameEmployeePositionIsAllowPriceChange)

            scCommand.ExecuteNonQuery()
        End Using

        Using scIdCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
            scIdCommand.CommandTimeout = 15

            ' After a rollback, drRow still holds this ID. The caller decides whether to clear it.
            drRow(FieldNameEmployeePositionID) = scIdCommand.ExecuteScalar
        End Using

        Catch thrExc As Threading.ThreadAbortException
        Throw
    Catch excError As Exception
    Throw New System.ApplicationException("clsRalbetoDbEmployeePosition.InsertAutoKeys: Error inserting record to table """ & _
            "EmployeePosition" & """: " & excError.Message, excError)

    End Try
    End Sub

    ''' <summary>
    ''' Row-object insert with a caller-supplied ID inside the caller's transaction. As in the other
    ''' explicit-key versions, nothing is read back from the server.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsRalbetoDbEmployeePosition.clsRalbetoDrEmployeePosition)

    Try
            Const strSQL As String = "INSERT INTO [EmployeePosition] (" & _
                                     "[" & FieldNameEmployeePositionID & "], " & _
                                     "[" & FieldNameEmployeePosition & "], " & _
                                     "[" & FieldNameEmployeePositionIsAllowPriceChange & "]" & _
                                     ") VALUES (" & _
                                     "@" & FieldNameEmployeePositionID & ", " & _
                                     "@" & FieldNameEmployeePosition & ", " & _
                                     "@" & FieldNameEmployeePositionIsAllowPriceChange & "" & _
                                     ")"

        Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
            scCommand.CommandTimeout = 15

            scCommand.Parameters.Add("@" & FieldNameEmployeePositionID, FieldTypeEmployeePositionID).Value = drRow(FieldNameEmployeePositionID)
            scCommand.Parameters.Add("@" & FieldNameEmployeePosition, FieldTypeEmployeePosition).Value = drRow(FieldNameEmployeePosition)
            scCommand.Parameters.Add("@" & FieldNameEmployeePositionIsAllowPriceChange, FieldTypeEmployeePositionIsAllowPriceChange).Value = drRow(FieldNameEmployeePositionIsAllowPriceChange)

            scCommand.ExecuteNonQuery()
        End Using

        Catch thrExc As Threading.ThreadAbortException
        Throw
    Catch excError As Exception
    Throw New System.ApplicationException("clsRalbetoDbEmployeePosition.Insert: Error inserting record to table """ & _
            "EmployeePosition" & """: " & excError.Message, excError)

    End Try
    End Sub


    ''' <summary>
    ''' Overwrites both data columns of the row whose EmployeePositionID matches. If no row matches,
    ''' the statement changes nothing and no error is raised, because the affected-row count is not
    ''' checked.
    ''' </summary>
    Friend Shared Sub Update(intEmployeePositionID As Int32, _
                                           strEmployeePosition As String, _
                                           blnEmployeePositionIsAllowPriceChange? As Boolean)

    Try
            ' This expands to UPDATE [EmployeePosition] SET [EmployeePosition] =
            ' @EmployeePosition, [EmployeePositionIsAllowPriceChange] =
            ' @EmployeePositionIsAllowPriceChange WHERE [EmployeePositionID] =
            ' @EmployeePositionID. The ID is used only to find the row and is never changed.
            Const strSQL As String = "UPDATE [EmployeePosition] " & _
                                     "SET [" & FieldNameEmployeePosition & "] = @" & FieldNameEmployeePosition & ", " & _
                                     "[" & FieldNameEmployeePositionIsAllowPriceChange & "] = @" & FieldNameEmployeePositionIsAllowPriceChange & " " & _
                                     "WHERE [" & FieldNameEmployeePositionID & "] = @" & FieldNameEmployeePositionID & ""

        Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
            scConnection.Open()

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.Add("@" & FieldNameEmployeePositionID, FieldTypeEmployeePositionID).Value = intEmployeePositionID
                scCommand.Parameters.Add("@" & FieldNameEmployeePosition, FieldTypeEmployeePosition).Value = strEmployeePosition
                ' A missing flag clears the stored bit to NULL rather than leaving it as it is,
                ' because every call sets both columns.
                If Not blnEmployeePositionIsAllowPriceChange.HasValue Then
                    scCommand.Parameters.Add("@" & FieldNameEmployeePositionIsAllowPriceChange, FieldTypeEmployeePositionIsAllowPriceChange).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@" & FieldNameEmployeePositionIsAllowPriceChange, FieldTypeEmployeePositionIsAllowPriceChange).Value = blnEmployeePositionIsAllowPriceChange
                End If

                scCommand.ExecuteNonQuery()
            End Using

            scConnection.Close()
        End Using

        Catch thrExc As Threading.ThreadAbortException
        Throw
    Catch excError As Exception
    Throw New System.ApplicationException("clsRalbetoDbEmployeePosition.Update: Error updating record in table """ & _
            "EmployeePosition" & """: " & excError.Message, excError)

    End Try
    End Sub

    ''' <summary>
    ''' Same full-row update, with the key and both values taken from drRow by field name. The row's
    ''' ID decides which record is overwritten.
    ''' </summary>
    Friend Shared Sub Update(drRow As clsRalbetoDbEmployeePosition.clsRalbetoDrEmployeePosition)

    Try
            Const strSQL As String = "UPDATE [EmployeePosition] " & _
                                     "SET [" & FieldNameEmployeePosition & "] = @" & FieldNameEmployeePosition & ", " & _
                                     "[" & FieldNameEmployeePositionIsAllowPriceChange & "] = @" & FieldNameEmployeePositionIsAllowPriceChange & " " & _
                                     "WHERE [" & FieldNameEmployeePositionID & "] = @" & FieldNameEmployeePositionID & ""

        Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
            scConnection.Open()

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15

                ' DBNull values in the row are written as SQL NULL, so any field left empty in the
                ' row clears that column.
                scCommand.Parameters.Add("@" & FieldNameEmployeePositionID, FieldTypeEmployeePositionID).Value = drRow(FieldNameEmployeePositionID)
                scCommand.Parameters.Add("@" & FieldNameEmployeePosition, FieldTypeEmployeePosition).Value = drRow(FieldNameEmployeePosition)
                scCommand.Parameters.Add("@" & FieldNameEmployeePositionIsAllowPriceChange, FieldTypeEmployeePositionIsAllowPriceChange).Value = drRow(FieldNameEmployeePositionIsAllowPriceChange)

                scCommand.ExecuteNonQuery()
            End Using

            scConnection.Close()
        End Using

        Catch thrExc As Threading.ThreadAbortException
        Throw
    Catch excError As Exception
    Throw New System.ApplicationException("clsRalbetoDbEmployeePosition.Update: Error updating record in table """ & _
            "EmployeePosition" & """: " & excError.Message, excError)

    End Try
    End Sub

    ''' <summary>
    ''' Updates only the columns named by the given parameters, for the row with the given ID. Each
    ''' parameter's name, minus its "@", is used as the column name.
    ''' </summary>
    Friend Shared Sub Update(intEmployeePositionID As Int32, ParamArray aspParams As SqlParameter())
    Dim strSQL As String

        ' Collects one "column = @parameter" fragment per parameter, to be joined into the SET
        ' clause.
        Dim aList As New List(Of String)

    Try

            ' Validation runs before any connection is opened, so a badly named parameter fails
            ' without reaching the server. Its ApplicationException is then caught below and
            ' wrapped a second time.
            For Each acParam As SqlParameter In aspParams
            If Not acParam.ParameterName.StartsWith("@") Then
                Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & acParam.ParameterName)
            End If
            ' TrimStart removes every leading "@". For example, @EmployeePosition becomes the
            ' fragment [EmployeePosition] = @EmployeePosition.
            aList.Add("[" & acParam.ParameterName.TrimStart("@"c) & "] = " & acParam.ParameterName)
            Next

            ' With parameters @EmployeePosition and @EmployeePositionIsAllowPriceChange, this
            ' gives UPDATE [EmployeePosition] SET [EmployeePosition] = @EmployeePosition,
            ' [EmployeePositionIsAllowPriceChange] = @EmployeePositionIsAllowPriceChange WHERE
            ' [EmployeePositionID] = @EmployeePositionID. With no parameters the SET list is empty
            ' and the server rejects the statement.
            strSQL = "UPDATE [EmployeePosition] SET " & String.Join(", ", aList.ToArray) & " WHERE [" & FieldNameEmployeePositionID & "] = @" & FieldNameEmployeePositionID

        Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
            scConnection.Open()

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15

                ' The key parameter is added here, so callers pass only the columns to change.
                ' Passing an @EmployeePositionID parameter as well would give the command two
                ' parameters with the same name.
                scCommand.Parameters.Add("@" & FieldNameEmployeePositionID, FieldTypeEmployeePositionID).Value = intEmployeePositionID
                ' The caller's SqlParameter objects are added as they are, so each one must carry
                ' its own type and value. A parameter that already belongs to another command's
                ' collection cannot be added and makes this call throw.
                scCommand.Parameters.AddRange(aspParams)

                scCommand.ExecuteNonQuery()
            End Using

            scConnection.Close()
        End Using

        Catch thrExc As Threading.ThreadAbortException
        Throw
    Catch excError As Exception
    Throw New System.ApplicationException("clsRalbetoDbEmployeePosition.Update: Error updating record in table """ & _
            "EmployeePosition" & """: " & excError.Message, excError)

    End Try
    End Sub

#End Region

End Class
