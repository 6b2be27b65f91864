' Inserts and updates rows of the SQL Server LogType table through parameterized commands, as
' shared routines with no instance state. Inserts come in three connection modes: one that opens
' and closes its own connection from modGlobals.Connection.RalbetoConnectionString, one that runs
' on a caller-supplied connection, and one that also runs inside a caller-supplied transaction.
' Updates offer the first two modes, and the column-list update offers only the first.
' Server-keyed inserts run the INSERT first and then read the new key with SELECT @@Identity on
' the same connection, either returning it or writing it into the passed clsRalbetoDrLogType row.
' Every failure except a thread abort is rethrown as ApplicationException naming the method and
' table, with the original exception kept as InnerException.
Option Strict On
Option Explicit On
Option Infer On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbLogType
#Region " Field Name Constants "

    ''' <summary>
    ''' Column names of LogType paired with their SQL Server types. The name constants are also the
    ''' keys used to read and write fields of clsRalbetoDrLogType rows below, so renaming a column
    ''' means changing both these constants and the hard-coded SQL text in each method.
    ''' </summary>
    Public Const FieldNamefldLogTypeID As String = "fldLogTypeID"
    Public Const FieldTypefldLogTypeID As SqlDbType = SqlDbType.Int

    Public Const FieldNamefldLogTypeDescription As String = "fldLogTypeDescription"
    Public Const FieldTypefldLogTypeDescription As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldLogTypeActive As String = "fldLogTypeActive"
    Public Const FieldTypefldLogTypeActive As SqlDbType = SqlDbType.Bit

#End Region

#Region " Insert "
    Friend Shared Function Insert(ByVal strfldLogTypeDescription As String, ByVal blnfldLogTypeActive As Boolean) As Integer

        Try
            Dim strInsertSQL As String = "INSERT INTO [LogType] ([fldLogTypeDescription], [fldLogTypeActive]) VALUES (@fldLogTypeDescription, @fldLogTypeActive)"
            Using cnInsert As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                cnInsert.Open()

                Using cmInsert As New SqlCommand(strInsertSQL, cnInsert)

                    ' CommandTimeout is in seconds, and every command in this class uses the same
                    ' 15-second limit.
                    cmInsert.CommandTimeout = 15

                    ' The VarChar parameter is added without a size, so SqlClient sizes it from
                    ' the string length when the command runs.
                    cmInsert.Parameters.Add("@fldLogTypeDescription", SqlDbType.VarChar).Value = strfldLogTypeDescription
                    cmInsert.Parameters.Add("@fldLogTypeActive", SqlDbType.Bit).Value = blnfldLogTypeActive

                    cmInsert.ExecuteNonQuery()

                End Using

                Using cmUniqueIdentifier As New SqlCommand("SELECT @@Identity", cnInsert)
                    cmUniqueIdentifier.CommandTimeout = 15
                    ' @@Identity comes back as a numeric value, which CInt narrows to Integer. If
                    ' the session produced no identity value, the scalar is DBNull and CInt
                    ' throws, and the generic catch below wraps that exception.
                    Insert = CInt(cmUniqueIdentifier.ExecuteScalar())
                End Using

                cnInsert.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown as itself so the next catch does not wrap it in
            ' ApplicationException.
            Throw

        Catch ex As Exception
            ' Any other failure, whether from connecting, from SQL or from a conversion, is
            ' wrapped with the method and table name, and the original is kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbLogType.Insert: Error inserting record to table ""LogType"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#Region " Insert "
    ''' <summary>
    ''' Inserts a row with a key chosen by the caller, on a new connection. The batch turns
    ''' IDENTITY_INSERT on for LogType, inserts fldLogTypeID explicitly and then turns the setting
    ''' off. All three statements go in one command, so the setting applies to the same session as
    ''' the insert.
    ''' </summary>
    Friend Shared Sub Insert(ByVal intfldLogTypeID As Integer, ByVal strfldLogTypeDescription As String, ByVal blnfldLogTypeActive As Boolean)

        Try
            Dim strInsertSQL As String = "SET IDENTITY_INSERT [LogType] ON; INSERT INTO [LogType] ([fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive]) VALUES (@fldLogTypeID, @fldLogTypeDescription, @fldLogTypeActive); SET IDENTITY_INSERT [LogType] OFF"
            Using cnInsert As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                cnInsert.Open()

                Using cmInsert As New SqlCommand(strInsertSQL, cnInsert)

                    cmInsert.CommandTimeout = 15

                    cmInsert.Parameters.Add("@fldLogTypeID", SqlDbType.Int).Value = intfldLogTypeID
                    cmInsert.Parameters.Add("@fldLogTypeDescription", SqlDbType.VarChar).Value = strfldLogTypeDescription
                    cmInsert.Parameters.Add("@fldLogTypeActive", SqlDbType.Bit).Value = blnfldLogTypeActive

                    cmInsert.ExecuteNonQuery()

                End Using

                cnInsert.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.Insert: Error inserting record to table ""LogType"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region " InsertAutoKeys "
    ''' <summary>
    ''' Works like the server-keyed Insert but reads the description and active flag from drRow. It
    ''' does not return the new key; it writes the key into drRow's fldLogTypeID field. Any ID value
    ''' already in the row is not sent.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsRalbetoDrLogType)

        Try
            Dim strInsertSQL As String = "INSERT INTO [LogType] ([fldLogTypeDescription], [fldLogTypeActive]) VALUES (@fldLogTypeDescription, @fldLogTypeActive)"
            Using cnInsert As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                cnInsert.Open()

                Using cmInsert As New SqlCommand(strInsertSQL, cnInsert)

                    cmInsert.CommandTimeout = 15

                    ' Values are read from drRow through the column-name constants, so the row
                    ' must expose fields under exactly those names.
                    cmInsert.Parameters.Add("@fldLogTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldLogTypeDescription)
                    cmInsert.Parameters.Add("@fldLogTypeActive", SqlDbType.Bit).Value = drRow(FieldNamefldLogTypeActive)

                    cmInsert.ExecuteNonQuery()

                End Using

                ' The key is read back on the same connection before it closes, because the
                ' identity value is tied to this session.
                Using cmUniqueIdentifier As New SqlCommand("SELECT @@Identity", cnInsert)
                    cmUniqueIdentifier.CommandTimeout = 15
                    ' The raw scalar object is assigned without conversion; the row's indexer
                    ' decides how to store it.
                    drRow(FieldNamefldLogTypeID) = cmUniqueIdentifier.ExecuteScalar()
                End Using

                cnInsert.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.InsertAutoKeys: Error inserting record to table ""LogType"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region " InsertManualKeys "
    ''' <summary>
    ''' Row-based counterpart of the explicit-key Insert. All three values come from drRow,
    ''' including fldLogTypeID, and the batch wraps the insert in IDENTITY_INSERT ON and OFF.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsRalbetoDrLogType)

        Try
            Dim strInsertSQL As String = "SET IDENTITY_INSERT [LogType] ON; INSERT INTO [LogType] ([fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive]) VALUES (@fldLogTypeID, @fldLogTypeDescription, @fldLogTypeActive); SET IDENTITY_INSERT [LogType] OFF"
            Using cnInsert As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                cnInsert.Open()

                Using cmInsert As New SqlCommand(strInsertSQL, cnInsert)

                    cmInsert.CommandTimeout = 15

                    ' The key is taken from drRow, so the row must already carry the ID to be
                    ' stored.
                    cmInsert.Parameters.Add("@fldLogTypeID", SqlDbType.Int).Value = drRow(FieldNamefldLogTypeID)
                    cmInsert.Parameters.Add("@fldLogTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldLogTypeDescription)
                    cmInsert.Parameters.Add("@fldLogTypeActive", SqlDbType.Bit).Value = drRow(FieldNamefldLogTypeActive)

                    cmInsert.ExecuteNonQuery()

                End Using

                cnInsert.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.Insert: Error inserting record to table ""LogType"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region " Insert "
    ''' <summary>
    ''' Server-keyed insert on a connection owned by the caller. The connection must already be open
    ''' because this method neither opens nor closes it. Both commands run on it, so the identity
    ''' read sees this insert.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal strfldLogTypeDescription As String, ByVal blnfldLogTypeActive As Boolean) As Integer

        Try
            Dim strInsertSQL As String = "INSERT INTO [LogType] ([fldLogTypeDescription], [fldLogTypeActive]) VALUES (@fldLogTypeDescription, @fldLogTypeActive)"
            Using cmInsert As New SqlCommand(strInsertSQL, scConnection)

                cmInsert.CommandTimeout = 15

                cmInsert.Parameters.Add("@fldLogTypeDescription", SqlDbType.VarChar).Value = strfldLogTypeDescription
                cmInsert.Parameters.Add("@fldLogTypeActive", SqlDbType.Bit).Value = blnfldLogTypeActive

                cmInsert.ExecuteNonQuery()

            End Using

            Using cmUniqueIdentifier As New SqlCommand("SELECT @@Identity", scConnection)
                cmUniqueIdentifier.CommandTimeout = 15
                ' Returning from inside the Using still disposes the command before the method
                ' exits.
                Return CInt(cmUniqueIdentifier.ExecuteScalar())
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.Insert: Error inserting record to table ""LogType"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#Region " Insert "
    ''' <summary>
    ''' Explicit-key insert on a connection supplied by the caller. Unlike the self-connecting
    ''' version, the SQL contains no SET IDENTITY_INSERT, so it runs under whatever IDENTITY_INSERT
    ''' setting the caller's session already has for LogType.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal intfldLogTypeID As Integer, ByVal strfldLogTypeDescription As String, ByVal blnfldLogTypeActive As Boolean)

        Try
            ' The column list names fldLogTypeID, so the value bound below is the key that gets
            ' stored.
            Dim strInsertSQL As String = "INSERT INTO [LogType] ([fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive]) VALUES (@fldLogTypeID, @fldLogTypeDescription, @fldLogTypeActive)"
            Using cmInsert As New SqlCommand(strInsertSQL, scConnection)

                cmInsert.CommandTimeout = 15

                cmInsert.Parameters.Add("@fldLogTypeID", SqlDbType.Int).Value = intfldLogTypeID
                cmInsert.Parameters.Add("@fldLogTypeDescription", SqlDbType.VarChar).Value = strfldLogTypeDescription
                cmInsert.Parameters.Add("@fldLogTypeActive", SqlDbType.Bit).Value = blnfldLogTypeActive

                cmInsert.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.Insert: Error inserting record to table ""LogType"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region " InsertAutoKeys "
    ''' <summary>
    ''' Server-keyed insert from drRow on an open connection supplied by the caller. As in the
    ''' self-connecting InsertAutoKeys, the new key is written back into drRow rather than returned.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDrLogType)

        Try
            Dim strInsertSQL As String = "INSERT INTO [LogType] ([fldLogTypeDescription], [fldLogTypeActive]) VALUES (@fldLogTypeDescription, @fldLogTypeActive)"
            Using cmInsert As New SqlCommand(strInsertSQL, scConnection)

                cmInsert.CommandTimeout = 15

                cmInsert.Parameters.Add("@fldLogTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldLogTypeDescription)
                cmInsert.Parameters.Add("@fldLogTypeActive", SqlDbType.Bit).Value = drRow(FieldNamefldLogTypeActive)

                cmInsert.ExecuteNonQuery()

            End Using

            Using cmUniqueIdentifier As New SqlCommand("SELECT @@Identity", scConnection)
                cmUniqueIdentifier.CommandTimeout = 15
                ' Both commands share scConnection, so the key read here belongs to the INSERT
                ' just executed in that session.
                drRow(FieldNamefldLogTypeID) = cmUniqueIdentifier.ExecuteScalar()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.InsertAutoKeys: Error inserting record to table ""LogType"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region " InsertManualKeys "
    ''' <summary>
    ''' Explicit-key insert from drRow on a connection supplied by the caller. As with the matching
    ''' Insert, this method sends no IDENTITY_INSERT statement of its own.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDrLogType)

        Try
            Dim strInsertSQL As String = "INSERT INTO [LogType] ([fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive]) VALUES (@fldLogTypeID, @fldLogTypeDescription, @fldLogTypeActive)"
            Using cmInsert As New SqlCommand(strInsertSQL, scConnection)

                cmInsert.CommandTimeout = 15

                cmInsert.Parameters.Add("@fldLogTypeID", SqlDbType.Int).Value = drRow(FieldNamefldLogTypeID)
                cmInsert.Parameters.Add("@fldLogTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldLogTypeDescription)
                cmInsert.Parameters.Add("@fldLogTypeActive", SqlDbType.Bit).Value = drRow(FieldNamefldLogTypeActive)

                cmInsert.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.Insert: Error inserting record to table ""LogType"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region " Insert "
    ''' <summary>
    ''' Transaction variant. Both commands are created with stTransaction, which SqlClient requires
    ''' when the connection has a pending local transaction. The row and the key returned here stay
    ''' uncommitted until the caller commits, and a rollback discards them.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldLogTypeDescription As String, ByVal blnfldLogTypeActive As Boolean) As Integer

        Try
            Dim strInsertSQL As String = "INSERT INTO [LogType] ([fldLogTypeDescription], [fldLogTypeActive]) VALUES (@fldLogTypeDescription, @fldLogTypeActive)"
            Using cmInsert As New SqlCommand(strInsertSQL, scConnection, stTransaction)

                cmInsert.CommandTimeout = 15

                cmInsert.Parameters.Add("@fldLogTypeDescription", SqlDbType.VarChar).Value = strfldLogTypeDescription
                cmInsert.Parameters.Add("@fldLogTypeActive", SqlDbType.Bit).Value = blnfldLogTypeActive

                cmInsert.ExecuteNonQuery()

            End Using

            ' The identity read must carry the transaction as well, or SqlClient refuses to run it
            ' on that connection. It still sees the insert because it runs in the same session.
            Using cmUniqueIdentifier As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmUniqueIdentifier.CommandTimeout = 15
                Return CInt(cmUniqueIdentifier.ExecuteScalar())
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.Insert: Error inserting record to table ""LogType"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#Region " Insert "
    ''' <summary>
    ''' Explicit-key insert inside the caller's transaction. IDENTITY_INSERT is not changed here, so
    ''' the session's current setting applies.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intfldLogTypeID As Integer, ByVal strfldLogTypeDescription As String, ByVal blnfldLogTypeActive As Boolean)

        Try
            Dim strInsertSQL As String = "INSERT INTO [LogType] ([fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive]) VALUES (@fldLogTypeID, @fldLogTypeDescription, @fldLogTypeActive)"
            Using cmInsert As New SqlCommand(strInsertSQL, scConnection, stTransaction)

                cmInsert.CommandTimeout = 15

                cmInsert.Parameters.Add("@fldLogTypeID", SqlDbType.Int).Value = intfldLogTypeID
                cmInsert.Parameters.Add("@fldLogTypeDescription", SqlDbType.VarChar).Value = strfldLogTypeDescription
                cmInsert.Parameters.Add("@fldLogTypeActive", SqlDbType.Bit).Value = blnfldLogTypeActive

                cmInsert.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.Insert: Error inserting record to table ""LogType"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region " InsertAutoKeys "
    ''' <summary>
    ''' Server-keyed insert from drRow inside the caller's transaction. The key written into drRow
    ''' refers to an uncommitted row until the transaction commits.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrLogType)

        Try
            Dim strInsertSQL As String = "INSERT INTO [LogType] ([fldLogTypeDescription], [fldLogTypeActive]) VALUES (@fldLogTypeDescription, @fldLogTypeActive)"
            Using cmInsert As New SqlCommand(strInsertSQL, scConnection, stTransaction)

                cmInsert.CommandTimeout = 15

                cmInsert.Parameters.Add("@fldLogTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldLogTypeDescription)
                cmInsert.Parameters.Add("@fldLogTypeActive", SqlDbType.Bit).Value = drRow(FieldNamefldLogTypeActive)

                cmInsert.ExecuteNonQuery()

            End Using

            ' The transaction is passed to this command too, so SqlClient accepts it on the
            ' connection that holds the pending transaction.
            Using cmUniqueIdentifier As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmUniqueIdentifier.CommandTimeout = 15
                drRow(FieldNamefldLogTypeID) = cmUniqueIdentifier.ExecuteScalar()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.InsertAutoKeys: Error inserting record to table ""LogType"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region " InsertManualKeys "
    ''' <summary>
    ''' Explicit-key insert from drRow inside the caller's transaction, with no IDENTITY_INSERT
    ''' statement of its own.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrLogType)

        Try
            ' All three columns are listed, so drRow's fldLogTypeID value becomes the stored key.
            Dim strInsertSQL As String = "INSERT INTO [LogType] ([fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive]) VALUES (@fldLogTypeID, @fldLogTypeDescription, @fldLogTypeActive)"
            Using cmInsert As New SqlCommand(strInsertSQL, scConnection, stTransaction)

                cmInsert.CommandTimeout = 15

                cmInsert.Parameters.Add("@fldLogTypeID", SqlDbType.Int).Value = drRow(FieldNamefldLogTypeID)
                cmInsert.Parameters.Add("@fldLogTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldLogTypeDescription)
                cmInsert.Parameters.Add("@fldLogTypeActive", SqlDbType.Bit).Value = drRow(FieldNamefldLogTypeActive)

                cmInsert.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.Insert: Error inserting record to table ""LogType"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region " Update "
    ''' <summary>
    ''' Rewrites the description and active flag of the row whose fldLogTypeID equals the given ID,
    ''' on its own connection. An ID that matches no row changes nothing and raises no error,
    ''' because the affected-row count from ExecuteNonQuery is ignored.
    ''' </summary>
    Friend Shared Sub Update(ByVal intfldLogTypeID As Integer, ByVal strfldLogTypeDescription As String, ByVal blnfldLogTypeActive As Boolean)

        Try
            Dim strUpdateSQL As String = "UPDATE [LogType] SET [fldLogTypeDescription] = @fldLogTypeDescription, [fldLogTypeActive] = @fldLogTypeActive WHERE [fldLogTypeID] = @fldLogTypeID"
            Using cnUpdate As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnUpdate.Open()
                Using cmUpdate As New SqlCommand(strUpdateSQL, cnUpdate)

                    cmUpdate.CommandTimeout = 15

                    cmUpdate.Parameters.Add("@fldLogTypeID", SqlDbType.Int).Value = intfldLogTypeID
                    cmUpdate.Parameters.Add("@fldLogTypeDescription", SqlDbType.VarChar).Value = strfldLogTypeDescription
                    cmUpdate.Parameters.Add("@fldLogTypeActive", SqlDbType.Bit).Value = blnfldLogTypeActive

                    cmUpdate.ExecuteNonQuery()

                End Using
                cnUpdate.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.Update: Error updating record in table ""LogType"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region " Update "
    ''' <summary>
    ''' Row-based update. The WHERE key and both new values all come from drRow through the
    ''' field-name constants, so drRow must hold the ID of an existing record for any row to change.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsRalbetoDrLogType)

        Try
            Dim strUpdateSQL As String = "UPDATE [LogType] SET [fldLogTypeDescription] = @fldLogTypeDescription, [fldLogTypeActive] = @fldLogTypeActive WHERE [fldLogTypeID] = @fldLogTypeID"
            Using cnUpdate As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnUpdate.Open()
                Using cmUpdate As New SqlCommand(strUpdateSQL, cnUpdate)

                    cmUpdate.CommandTimeout = 15

                    cmUpdate.Parameters.Add("@fldLogTypeID", SqlDbType.Int).Value = drRow(FieldNamefldLogTypeID)
                    cmUpdate.Parameters.Add("@fldLogTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldLogTypeDescription)
                    cmUpdate.Parameters.Add("@fldLogTypeActive", SqlDbType.Bit).Value = drRow(FieldNamefldLogTypeActive)

                    cmUpdate.ExecuteNonQuery()

                End Using
                cnUpdate.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.Update: Error updating record in table ""LogType"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region " Update Dynamic "
    Friend Shared Sub Update(ByVal intfldLogTypeID As Integer, ByVal ParamArray aspParams() As SqlParameter)

        Dim strUpdateSQL As String
        Dim strChunks As New List(Of String)

        Try
            ' Names are checked before any SQL is built because they are pasted into the statement
            ' text rather than bound as values. A bad name stops the method before it connects,
            ' and the catch below wraps the thrown ApplicationException again.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Parameter name contains invalid characters. Parameter: " & spParam.ParameterName)
                Else
                    ' Because the regex admits exactly one leading '@', TrimStart drops only the
                    ' first character, and the name is bracketed as a column.
                    strChunks.Add("[" & spParam.ParameterName.TrimStart({"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Two parameters join as '[fldLogTypeDescription] = @fldLogTypeDescription,
            ' [fldLogTypeActive] = @fldLogTypeActive'. With no parameters the SET clause is empty,
            ' the server rejects the statement, and the failure arrives as a wrapped
            ' ApplicationException.
            strUpdateSQL = "UPDATE [LogType] SET " & String.Join(", ", strChunks.ToArray()) & " WHERE [fldLogTypeID] = @fldLogTypeID"
            Using cnUpdate As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnUpdate.Open()
                Using cmUpdate As New SqlCommand(strUpdateSQL, cnUpdate)

                    cmUpdate.CommandTimeout = 15

                    ' The key parameter is always added under the fixed name @fldLogTypeID, so a
                    ' caller parameter with that same name would declare it twice in the batch.
                    cmUpdate.Parameters.Add("@fldLogTypeID", SqlDbType.Int).Value = intfldLogTypeID
                    ' The caller's own parameter objects, with the types and values they already
                    ' carry, are attached to this command.
                    cmUpdate.Parameters.AddRange(aspParams)

                    cmUpdate.ExecuteNonQuery()

                End Using
                cnUpdate.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.Update: Error updating record in table ""LogType"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region " Update "
    ''' <summary>
    ''' Fixed-column update on an open connection supplied by the caller, which this method leaves
    ''' open. The command carries no transaction, so SqlClient rejects it on a connection that has a
    ''' pending local transaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal intfldLogTypeID As Integer, ByVal strfldLogTypeDescription As String, ByVal blnfldLogTypeActive As Boolean)

        Try
            Dim strUpdateSQL As String = "UPDATE [LogType] SET [fldLogTypeDescription] = @fldLogTypeDescription, [fldLogTypeActive] = @fldLogTypeActive WHERE [fldLogTypeID] = @fldLogTypeID"
            Using cmUpdate As New SqlCommand(strUpdateSQL, scConnection)

                cmUpdate.CommandTimeout = 15

                cmUpdate.Parameters.Add("@fldLogTypeID", SqlDbType.Int).Value = intfldLogTypeID
                cmUpdate.Parameters.Add("@fldLogTypeDescription", SqlDbType.VarChar).Value = strfldLogTypeDescription
                cmUpdate.Parameters.Add("@fldLogTypeActive", SqlDbType.Bit).Value = blnfldLogTypeActive

                cmUpdate.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.Update: Error updating record in table ""LogType"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region " Update "
    ''' <summary>
    ''' Row-based update on an open connection supplied by the caller. It takes the key and values
    ''' from drRow exactly as the self-connecting row Update does.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDrLogType)

        Try
            Dim strUpdateSQL As String = "UPDATE [LogType] SET [fldLogTypeDescription] = @fldLogTypeDescription, [fldLogTypeActive] = @fldLogTypeActive WHERE [fldLogTypeID] = @fldLogTypeID"
            Using cmUpdate As New SqlCommand(strUpdateSQL, scConnection)

                cmUpdate.CommandTimeout = 15

                ' The key comes from drRow and acts only as the WHERE match, so this method never
                ' changes the ID itself.
                cmUpdate.Parameters.Add("@fldLogTypeID", SqlDbType.Int).Value = drRow(FieldNamefldLogTypeID)
                cmUpdate.Parameters.Add("@fldLogTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldLogTypeDescription)
                cmUpdate.Parameters.Add("@fldLogTypeActive", SqlDbType.Bit).Value = drRow(FieldNamefldLogTypeActive)

                cmUpdate.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.Update: Error updating record in table ""LogType"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

End Class
