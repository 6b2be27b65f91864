' Writes rows of the MSAGrade table in SQL Server: inserts where the server assigns fldMSAGradeID
' or the caller supplies it, and updates keyed by fldMSAGradeID. Most operations come in three
' forms. One opens and closes its own connection from modGlobals.Connection.PcsConnectionString,
' one runs on a caller's open connection, and one also enlists a caller's transaction. Values
' arrive either as typed arguments or from a clsDrMSAGrade row, read by the FieldName constants.
' Every method passes thread aborts through unchanged and rewraps any other failure as an
' ApplicationException that names the method and table and keeps the original as its inner
' exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbMSAGrade


    ''' <summary>
    ''' The FieldName constants are the column names used to read and write a clsDrMSAGrade row, and
    ''' they are also the stems of the SQL parameter names. The paired FieldType constants match the
    ''' SqlDbType each parameter is given below.
    ''' </summary>
    Public Const FieldNamefldMSAGradeID As String = "fldMSAGradeID"
    Public Const FieldTypefldMSAGradeID As SqlDbType = SqlDbType.BigInt
    Public Const FieldNamefldMSAGradeDescription As String = "fldMSAGradeDescription"
    Public Const FieldTypefldMSAGradeDescription As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldMSAGradeActive As String = "fldMSAGradeActive"
    Public Const FieldTypefldMSAGradeActive As SqlDbType = SqlDbType.Bit

    Friend Shared Function Insert(ByVal strfldMSAGradeDescription As String,
 ByVal blnfldMSAGradeActive As Boolean) As Long

        Try
            ' The ID column is left out of the statement, so the server generates it.
            Const mstrSQLINSERT As String = "INSERT INTO [MSAGrade] ([fldMSAGradeDescription], [fldMSAGradeActive]) VALUES (@fldMSAGradeDescription, @fldMSAGradeActive)"

            ' Each call opens its own connection and closes it before returning, so no connection
            ' state carries from one call to the next.
            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()

                Using cmCommand As New SqlCommand(mstrSQLINSERT, cnConnection)
                    ' Thirty-second limit for each command. A timeout raises a SqlException, which
                    ' the handler below wraps.
                    cmCommand.CommandTimeout = 30

                    ' A description of Nothing is not sent as SQL NULL. SqlClient treats a
                    ' parameter whose value is Nothing as not supplied, and the server rejects the
                    ' statement.
                    cmCommand.Parameters.Add("@fldMSAGradeDescription", SqlDbType.VarChar).Value = strfldMSAGradeDescription
                    cmCommand.Parameters.Add("@fldMSAGradeActive", SqlDbType.Bit).Value = blnfldMSAGradeActive

                    cmCommand.ExecuteNonQuery()
                End Using

                ' @@Identity returns the last identity value produced in this connection's
                ' session. It must therefore run after the INSERT on the same open connection,
                ' because another connection would not see the new key.
                Using cmCommand As New SqlCommand("SELECT @@Identity", cnConnection)
                    cmCommand.CommandTimeout = 30
                    ' The server returns the identity as a numeric value, which CType narrows to
                    ' Long. If no identity was generated, the result is DBNull, the cast throws,
                    ' and the error ends up in the wrapped exception below.
                    Insert = CType(cmCommand.ExecuteScalar, Long)
                End Using

                ' The explicit close covers the normal path. If an exception leaves early, the
                ' Using block still disposes and closes the connection.
                cnConnection.Close()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown unwrapped, so an abort is not reported as a data error.
            Throw
        Catch exp As Exception

            ' Any other failure, including SQL, timeout and cast errors, becomes an
            ' ApplicationException carrying the method name, the table and the original message.
            Throw New ApplicationException _
             ("clsDbMSAGrade.Insert: Error inserting record to table ""MSAGrade"": " & exp.Message, exp)
        End Try

    End Function


    ''' <summary>
    ''' Inserts a row with a caller-chosen fldMSAGradeID. Nothing is returned, since the caller
    ''' already knows the key.
    ''' </summary>
    Friend Shared Sub Insert(ByVal lngfldMSAGradeID As Long,
 ByVal strfldMSAGradeDescription As String,
 ByVal blnfldMSAGradeActive As Boolean)

        Try
            ' IDENTITY_INSERT is switched on, used and switched off within one batch on one
            ' session. This is what lets an explicit value into fldMSAGradeID for this statement.
            Const mstrSQLINSERT As String = "SET IDENTITY_INSERT [MSAGrade] ON; INSERT INTO [MSAGrade] ([fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive]) VALUES (@fldMSAGradeID, @fldMSAGradeDescription, @fldMSAGradeActive); SET IDENTITY_INSERT [MSAGrade] OFF"

            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()

                Using cmCommand As New SqlCommand(mstrSQLINSERT, cnConnection)
                    cmCommand.CommandTimeout = 30

                    cmCommand.Parameters.Add("@fldMSAGradeID", SqlDbType.BigInt).Value = lngfldMSAGradeID
                    cmCommand.Parameters.Add("@fldMSAGradeDescription", SqlDbType.VarChar).Value = strfldMSAGradeDescription
                    cmCommand.Parameters.Add("@fldMSAGradeActive", SqlDbType.Bit).Value = blnfldMSAGradeActive

                    cmCommand.ExecuteNonQuery()
                End Using

                cnConnection.Close()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception

            Throw New ApplicationException _
             ("clsDbMSAGrade.Insert: Error inserting record to table ""MSAGrade"": " & exp.Message, exp)
        End Try

    End Sub

    'Insert using field name constants in a datarow
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDrMSAGrade)

        ' Works like the server-keyed Insert, but takes its values from the row and writes the new
        ' key back into the row's ID column. After the call, the caller's row object holds the
        ' key.
        Try
            Const mstrSQLINSERT As String = "INSERT INTO [MSAGrade] ([fldMSAGradeDescription], [fldMSAGradeActive]) VALUES (@fldMSAGradeDescription, @fldMSAGradeActive)"

            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()

                Using cmCommand As New SqlCommand(mstrSQLINSERT, cnConnection)
                    cmCommand.CommandTimeout = 30

                    ' Row values are passed as objects, so a DBNull in the row is sent as SQL
                    ' NULL.
                    cmCommand.Parameters.Add("@fldMSAGradeDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldMSAGradeDescription)
                    cmCommand.Parameters.Add("@fldMSAGradeActive", SqlDbType.Bit).Value = drRow.Item(FieldNamefldMSAGradeActive)

                    cmCommand.ExecuteNonQuery()
                End Using

                Using cmCommand As New SqlCommand("SELECT @@Identity", cnConnection)
                    cmCommand.CommandTimeout = 30
                    ' The raw scalar is stored without conversion. Any type conversion is left to
                    ' the row's column.
                    drRow.Item(FieldNamefldMSAGradeID) = cmCommand.ExecuteScalar
                End Using

                cnConnection.Close()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception

            Throw New ApplicationException _
             ("clsDbMSAGrade.InsertAutoKeys: Error inserting record to table ""MSAGrade"": " & exp.Message, exp)
        End Try

    End Sub

    'Insert using field name constants in a datarow
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrMSAGrade)

        ' Writes the row with the ID it already holds, using the same one-batch IDENTITY_INSERT
        ' switch as the explicit-ID Insert. The row's ID must be set before the call.
        Try
            Const mstrSQLINSERT As String = "SET IDENTITY_INSERT [MSAGrade] ON; INSERT INTO [MSAGrade] ([fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive]) VALUES (@fldMSAGradeID, @fldMSAGradeDescription, @fldMSAGradeActive); SET IDENTITY_INSERT [MSAGrade] OFF"

            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()

                Using cmCommand As New SqlCommand(mstrSQLINSERT, cnConnection)
                    cmCommand.CommandTimeout = 30

                    cmCommand.Parameters.Add("@fldMSAGradeID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldMSAGradeID)
                    cmCommand.Parameters.Add("@fldMSAGradeDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldMSAGradeDescription)
                    cmCommand.Parameters.Add("@fldMSAGradeActive", SqlDbType.Bit).Value = drRow.Item(FieldNamefldMSAGradeActive)

                    cmCommand.ExecuteNonQuery()
                End Using

                cnConnection.Close()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception

            Throw New ApplicationException _
             ("clsDbMSAGrade.Insert: Error inserting record to table ""MSAGrade"": " & exp.Message, exp)
        End Try

    End Sub

    Friend Shared Function Insert(ByVal scConnection As SqlConnection,
 ByVal strfldMSAGradeDescription As String,
 ByVal blnfldMSAGradeActive As Boolean) As Long

        Try
            Const mstrSQLINSERT As String = "INSERT INTO [MSAGrade] ([fldMSAGradeDescription], [fldMSAGradeActive]) VALUES (@fldMSAGradeDescription, @fldMSAGradeActive)"

            Using cmCommand As New SqlCommand(mstrSQLINSERT, scConnection)
                cmCommand.CommandTimeout = 30

                cmCommand.Parameters.Add("@fldMSAGradeDescription", SqlDbType.VarChar).Value = strfldMSAGradeDescription
                cmCommand.Parameters.Add("@fldMSAGradeActive", SqlDbType.Bit).Value = blnfldMSAGradeActive

                cmCommand.ExecuteNonQuery()
            End Using

            Using cmCommand As New SqlCommand("SELECT @@Identity", scConnection)
                cmCommand.CommandTimeout = 30
                Insert = CType(cmCommand.ExecuteScalar, Long)
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception

            Throw New ApplicationException _
             ("clsDbMSAGrade.Insert: Error inserting record to table ""MSAGrade"": " & exp.Message, exp)
        End Try

    End Function


    Friend Shared Sub Insert(ByVal scConnection As SqlConnection,
 ByVal lngfldMSAGradeID As Long,
 ByVal strfldMSAGradeDescription As String,
 ByVal blnfldMSAGradeActive As Boolean)

        ' Explicit-ID insert on the caller's connection. Unlike the self-connecting form, this
        ' statement does not switch IDENTITY_INSERT. Where fldMSAGradeID is an identity column,
        ' the caller's session must already accept explicit values for it.
        Try
            Const mstrSQLINSERT As String = "INSERT INTO [MSAGrade] ([fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive]) VALUES (@fldMSAGradeID, @fldMSAGradeDescription, @fldMSAGradeActive)"

            Using cmCommand As New SqlCommand(mstrSQLINSERT, scConnection)
                cmCommand.CommandTimeout = 30

                cmCommand.Parameters.Add("@fldMSAGradeID", SqlDbType.BigInt).Value = lngfldMSAGradeID
                cmCommand.Parameters.Add("@fldMSAGradeDescription", SqlDbType.VarChar).Value = strfldMSAGradeDescription
                cmCommand.Parameters.Add("@fldMSAGradeActive", SqlDbType.Bit).Value = blnfldMSAGradeActive

                cmCommand.ExecuteNonQuery()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception

            Throw New ApplicationException _
             ("clsDbMSAGrade.Insert: Error inserting record to table ""MSAGrade"": " & exp.Message, exp)
        End Try

    End Sub

    'Insert using field name constants in a datarow
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection,
                                     ByVal drRow As clsDrMSAGrade)

        ' Row-based, server-keyed insert on the caller's open connection. The new key is written
        ' back into the row, as in the self-connecting form.
        Try
            Const mstrSQLINSERT As String = "INSERT INTO [MSAGrade] ([fldMSAGradeDescription], [fldMSAGradeActive]) VALUES (@fldMSAGradeDescription, @fldMSAGradeActive)"

            Using cmCommand As New SqlCommand(mstrSQLINSERT, scConnection)
                cmCommand.CommandTimeout = 30

                cmCommand.Parameters.Add("@fldMSAGradeDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldMSAGradeDescription)
                cmCommand.Parameters.Add("@fldMSAGradeActive", SqlDbType.Bit).Value = drRow.Item(FieldNamefldMSAGradeActive)

                cmCommand.ExecuteNonQuery()
            End Using

            Using cmCommand As New SqlCommand("SELECT @@Identity", scConnection)
                cmCommand.CommandTimeout = 30
                drRow.Item(FieldNamefldMSAGradeID) = cmCommand.ExecuteScalar
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception

            Throw New ApplicationException _
             ("clsDbMSAGrade.InsertAutoKeys: Error inserting record to table ""MSAGrade"": " & exp.Message, exp)
        End Try

    End Sub

    'Insert using field name constants in a datarow
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection,
                                       ByVal drRow As clsDrMSAGrade)

        ' Row-based explicit-ID insert on the caller's connection. As with the other explicit-ID
        ' insert on a caller's connection, IDENTITY_INSERT is left to the caller's session.
        Try
            Const mstrSQLINSERT As String = "INSERT INTO [MSAGrade] ([fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive]) VALUES (@fldMSAGradeID, @fldMSAGradeDescription, @fldMSAGradeActive)"

            Using cmCommand As New SqlCommand(mstrSQLINSERT, scConnection)
                cmCommand.CommandTimeout = 30

                cmCommand.Parameters.Add("@fldMSAGradeID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldMSAGradeID)
                cmCommand.Parameters.Add("@fldMSAGradeDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldMSAGradeDescription)
                cmCommand.Parameters.Add("@fldMSAGradeActive", SqlDbType.Bit).Value = drRow.Item(FieldNamefldMSAGradeActive)

                cmCommand.ExecuteNonQuery()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception

            Throw New ApplicationException _
             ("clsDbMSAGrade.Insert: Error inserting record to table ""MSAGrade"": " & exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Transactional form. The connection must be open and stTransaction must belong to it.
    ''' SqlClient refuses to run a command on a connection with a pending transaction unless the
    ''' command carries that transaction, which is why both commands here take it.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection,
                                  ByVal stTransaction As SqlTransaction,
                                  ByVal strfldMSAGradeDescription As String,
                                  ByVal blnfldMSAGradeActive As Boolean) As Long

        Try
            Const mstrSQLINSERT As String = "INSERT INTO [MSAGrade] ([fldMSAGradeDescription], [fldMSAGradeActive]) VALUES (@fldMSAGradeDescription, @fldMSAGradeActive)"

            Using cmCommand As New SqlCommand(mstrSQLINSERT, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30

                cmCommand.Parameters.Add("@fldMSAGradeDescription", SqlDbType.VarChar).Value = strfldMSAGradeDescription
                cmCommand.Parameters.Add("@fldMSAGradeActive", SqlDbType.Bit).Value = blnfldMSAGradeActive

                cmCommand.ExecuteNonQuery()
            End Using

            ' The identity query runs inside the same transaction. If the caller later rolls back,
            ' the returned ID refers to a row that is no longer in the table.
            Using cmCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                Insert = CType(cmCommand.ExecuteScalar, Long)
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception

            Throw New ApplicationException _
             ("clsDbMSAGrade.Insert: Error inserting record to table ""MSAGrade"": " & exp.Message, exp)
        End Try

    End Function


    Friend Shared Sub Insert(ByVal scConnection As SqlConnection,
                             ByVal stTransaction As SqlTransaction,
                             ByVal lngfldMSAGradeID As Long,
                             ByVal strfldMSAGradeDescription As String,
                             ByVal blnfldMSAGradeActive As Boolean)

        ' Explicit-ID insert inside the caller's transaction. IDENTITY_INSERT again depends on the
        ' caller's session.
        Try
            Const mstrSQLINSERT As String = "INSERT INTO [MSAGrade] ([fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive]) VALUES (@fldMSAGradeID, @fldMSAGradeDescription, @fldMSAGradeActive)"

            Using cmCommand As New SqlCommand(mstrSQLINSERT, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30

                cmCommand.Parameters.Add("@fldMSAGradeID", SqlDbType.BigInt).Value = lngfldMSAGradeID
                cmCommand.Parameters.Add("@fldMSAGradeDescription", SqlDbType.VarChar).Value = strfldMSAGradeDescription
                cmCommand.Parameters.Add("@fldMSAGradeActive", SqlDbType.Bit).Value = blnfldMSAGradeActive

                cmCommand.ExecuteNonQuery()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception

            Throw New ApplicationException _
             ("clsDbMSAGrade.Insert: Error inserting record to table ""MSAGrade"": " & exp.Message, exp)
        End Try

    End Sub

    'Insert using field name constants in a datarow
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection,
                                     ByVal stTransaction As SqlTransaction,
                                     ByVal drRow As clsDrMSAGrade)

        ' Row-based, server-keyed insert in the caller's transaction. The row receives the new key
        ' before the transaction ends, so after a rollback the row still holds a key that is not
        ' in the table.
        Try
            Const mstrSQLINSERT As String = "INSERT INTO [MSAGrade] ([fldMSAGradeDescription], [fldMSAGradeActive]) VALUES (@fldMSAGradeDescription, @fldMSAGradeActive)"

            Using cmCommand As New SqlCommand(mstrSQLINSERT, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30

                cmCommand.Parameters.Add("@fldMSAGradeDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldMSAGradeDescription)
                cmCommand.Parameters.Add("@fldMSAGradeActive", SqlDbType.Bit).Value = drRow.Item(FieldNamefldMSAGradeActive)

                cmCommand.ExecuteNonQuery()
            End Using

            Using cmCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                drRow.Item(FieldNamefldMSAGradeID) = cmCommand.ExecuteScalar
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception

            Throw New ApplicationException _
             ("clsDbMSAGrade.InsertAutoKeys: Error inserting record to table ""MSAGrade"": " & exp.Message, exp)
        End Try

    End Sub

    'Insert using field name constants in a datarow
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection,
                                       ByVal stTransaction As SqlTransaction,
                                       ByVal drRow As clsDrMSAGrade)

        ' Row-based explicit-ID insert in the caller's transaction. The row's ID, description and
        ' active values are all written as given.
        Try
            Const mstrSQLINSERT As String = "INSERT INTO [MSAGrade] ([fldMSAGradeID], [fldMSAGradeDescription], [fldMSAGradeActive]) VALUES (@fldMSAGradeID, @fldMSAGradeDescription, @fldMSAGradeActive)"

            Using cmCommand As New SqlCommand(mstrSQLINSERT, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30

                cmCommand.Parameters.Add("@fldMSAGradeID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldMSAGradeID)
                cmCommand.Parameters.Add("@fldMSAGradeDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldMSAGradeDescription)
                cmCommand.Parameters.Add("@fldMSAGradeActive", SqlDbType.Bit).Value = drRow.Item(FieldNamefldMSAGradeActive)

                cmCommand.ExecuteNonQuery()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception

            Throw New ApplicationException _
             ("clsDbMSAGrade.Insert: Error inserting record to table ""MSAGrade"": " & exp.Message, exp)
        End Try

    End Sub



    ''' <summary>
    ''' Overwrites the description and active flag of the row whose key is lngfldMSAGradeID. If no
    ''' row matches, zero rows are affected, no error is raised and the method returns normally.
    ''' </summary>
    Friend Shared Sub Update(ByVal lngfldMSAGradeID As Long,
 ByVal strfldMSAGradeDescription As String,
 ByVal blnfldMSAGradeActive As Boolean)

        Try
            Const mstrSQLUPDATE As String = "UPDATE [MSAGrade] SET [fldMSAGradeDescription] = @fldMSAGradeDescription, [fldMSAGradeActive] = @fldMSAGradeActive WHERE [fldMSAGradeID] = @fldMSAGradeID"

            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()

                Using cmCommand As New SqlCommand(mstrSQLUPDATE, cnConnection)
                    cmCommand.CommandTimeout = 30

                    ' SqlClient binds parameters by name, so the ID can be added first even though
                    ' it appears last in the statement.
                    cmCommand.Parameters.Add("@fldMSAGradeID", SqlDbType.BigInt).Value = lngfldMSAGradeID
                    cmCommand.Parameters.Add("@fldMSAGradeDescription", SqlDbType.VarChar).Value = strfldMSAGradeDescription
                    cmCommand.Parameters.Add("@fldMSAGradeActive", SqlDbType.Bit).Value = blnfldMSAGradeActive

                    cmCommand.ExecuteNonQuery()
                End Using

                cnConnection.Close()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception

            Throw New ApplicationException _
             ("clsDbMSAGrade.Update: Error updating record in table ""MSAGrade"": " & exp.Message, exp)
        End Try

    End Sub

    'Update using field name constants in a datarow
    Friend Shared Sub Update(ByVal drRow As clsDrMSAGrade)

        ' Row-based update. The row's ID selects the target, and the row's description and active
        ' values replace the stored ones; the key itself is never changed.
        Try
            Const mstrSQLUPDATE As String = "UPDATE [MSAGrade] SET [fldMSAGradeDescription] = @fldMSAGradeDescription, [fldMSAGradeActive] = @fldMSAGradeActive WHERE [fldMSAGradeID] = @fldMSAGradeID"

            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()

                Using cmCommand As New SqlCommand(mstrSQLUPDATE, cnConnection)
                    cmCommand.CommandTimeout = 30

                    cmCommand.Parameters.Add("@fldMSAGradeID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldMSAGradeID)
                    cmCommand.Parameters.Add("@fldMSAGradeDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldMSAGradeDescription)
                    cmCommand.Parameters.Add("@fldMSAGradeActive", SqlDbType.Bit).Value = drRow.Item(FieldNamefldMSAGradeActive)

                    cmCommand.ExecuteNonQuery()
                End Using

                cnConnection.Close()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception

            Throw New ApplicationException _
             ("clsDbMSAGrade.Update: Error updating record in table ""MSAGrade"": " & exp.Message, exp)
        End Try

    End Sub

    'Update using SqlParameters
    Friend Shared Sub Update(ByVal lngfldMSAGradeID As Long, ByVal ParamArray aspParams() As SqlParameter)

        Dim strSQLUPDATE As String
        Dim astrFields As New List(Of String)

        ' Partial update that sets only the columns named by the passed parameters. Each parameter
        ' name without its leading @ is used as the column name, so every name must match an
        ' MSAGrade column exactly.
        Try
            For Each param As SqlParameter In aspParams
                ' A name without @ is rejected before any SQL runs. Because this throw is inside
                ' the Try, the caller sees it wrapped again under the clsDbMSAGrade.Update
                ' message.
                If Not param.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                Else
                    ' For example, a parameter named @fldMSAGradeActive becomes the clause
                    ' [fldMSAGradeActive] = @fldMSAGradeActive.
                    astrFields.Add("[" & param.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & param.ParameterName)
                End If
            Next
            ' Passing @fldMSAGradeDescription and @fldMSAGradeActive yields UPDATE [MSAGrade] SET
            ' [fldMSAGradeDescription] = @fldMSAGradeDescription, [fldMSAGradeActive] =
            ' @fldMSAGradeActive WHERE [fldMSAGradeID] = @fldMSAGradeID. With no parameters, the
            ' SET list is empty and the server rejects the statement.
            strSQLUPDATE = "UPDATE [MSAGrade] SET " & String.Join(", ", astrFields.ToArray()) & " WHERE [fldMSAGradeID] = @fldMSAGradeID"

            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()

                Using cmCommand As New SqlCommand(strSQLUPDATE, cnConnection)
                    cmCommand.CommandTimeout = 30
                    ' The method adds the key parameter itself, so callers pass only the columns
                    ' they want to change.
                    cmCommand.Parameters.Add("@fldMSAGradeID", SqlDbType.BigInt).Value = lngfldMSAGradeID
                    ' The caller's SqlParameter objects are attached directly, not copied. Adding
                    ' those same instances to another command's collection afterwards raises an
                    ' ArgumentException.
                    cmCommand.Parameters.AddRange(aspParams)

                    cmCommand.ExecuteNonQuery()
                End Using

                cnConnection.Close()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception

            Throw New ApplicationException _
             ("clsDbMSAGrade.Update: Error updating record in table ""MSAGrade"": " & exp.Message, exp)
        End Try

    End Sub

    Friend Shared Sub Update(ByVal scConnection As SqlConnection,
 ByVal lngfldMSAGradeID As Long,
 ByVal strfldMSAGradeDescription As String,
 ByVal blnfldMSAGradeActive As Boolean)

        ' Update on the caller's open connection, which is left open afterwards. If no row
        ' matches, the call completes without error, as in the self-connecting form.
        Try
            Const mstrSQLUPDATE As String = "UPDATE [MSAGrade] SET [fldMSAGradeDescription] = @fldMSAGradeDescription, [fldMSAGradeActive] = @fldMSAGradeActive WHERE [fldMSAGradeID] = @fldMSAGradeID"

            Using cmCommand As New SqlCommand(mstrSQLUPDATE, scConnection)
                cmCommand.CommandTimeout = 30

                cmCommand.Parameters.Add("@fldMSAGradeID", SqlDbType.BigInt).Value = lngfldMSAGradeID
                cmCommand.Parameters.Add("@fldMSAGradeDescription", SqlDbType.VarChar).Value = strfldMSAGradeDescription
                cmCommand.Parameters.Add("@fldMSAGradeActive", SqlDbType.Bit).Value = blnfldMSAGradeActive

                cmCommand.ExecuteNonQuery()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception

            Throw New ApplicationException _
             ("clsDbMSAGrade.Update: Error updating record in table ""MSAGrade"": " & exp.Message, exp)
        End Try

    End Sub

    Friend Shared Sub Update(ByVal scConnection As SqlConnection,
                             ByVal drRow As clsDrMSAGrade)

        ' Row-based update on the caller's connection. These commands carry no transaction, so the
        ' connection must not have a pending one.
        Try
            Const mstrSQLUPDATE As String = "UPDATE [MSAGrade] SET [fldMSAGradeDescription] = @fldMSAGradeDescription, [fldMSAGradeActive] = @fldMSAGradeActive WHERE [fldMSAGradeID] = @fldMSAGradeID"

            Using cmCommand As New SqlCommand(mstrSQLUPDATE, scConnection)
                cmCommand.CommandTimeout = 30

                cmCommand.Parameters.Add("@fldMSAGradeID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldMSAGradeID)
                cmCommand.Parameters.Add("@fldMSAGradeDescription", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldMSAGradeDescription)
                cmCommand.Parameters.Add("@fldMSAGradeActive", SqlDbType.Bit).Value = drRow.Item(FieldNamefldMSAGradeActive)

                cmCommand.ExecuteNonQuery()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception

            Throw New ApplicationException _
             ("clsDbMSAGrade.Update: Error updating record in table ""MSAGrade"": " & exp.Message, exp)
        End Try

    End Sub

End Class
