' Writes rows to the LogType table with parameterized INSERT and UPDATE statements. Every failure
' except a thread abort comes back as an ApplicationException that names the method and keeps the
' original exception as its inner exception. Each operation comes in three shapes: one that opens
' and disposes its own connection from modGlobals.Connection.PcsConnectionString, one that runs on
' an open connection the caller owns, and one that also enlists in the caller's SqlTransaction.
' Inserts either let the server assign fldLogTypeID and read it back with SELECT @@Identity on the
' same connection, or send an explicit ID. Row-based overloads read and write a clsDrLogType
' through the field-name constants below, so those strings must match the column names in the SQL
' text.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbLogType

#Region "Field Name Constants"

    ''' <summary>
    ''' Column-name keys used to index drRow in every row-based overload. They are also the
    ''' parameter names without the '@', so renaming a column means changing these strings and every
    ''' SQL string together.
    ''' </summary>
    Public Const FieldNamefldLogTypeID As String = "fldLogTypeID"

    Public Const FieldNamefldLogTypeDescription As String = "fldLogTypeDescription"

    ''' <summary>
    ''' Bit column: the Boolean arguments are stored as 1 for True and 0 for False.
    ''' </summary>
    Public Const FieldNamefldLogTypeActive As String = "fldLogTypeActive"

#End Region

#Region "Field Type Constants"

    ''' <summary>
    ''' SQL types for the same three columns. BigInt, VarChar and Bit match the types each
    ''' Parameters.Add call in this class declares, so a change to a column's type must be mirrored
    ''' here and in those calls.
    ''' </summary>
    Public Const FieldTypefldLogTypeID As SqlDbType = SqlDbType.BigInt

    Public Const FieldTypefldLogTypeDescription As SqlDbType = SqlDbType.VarChar

    Public Const FieldTypefldLogTypeActive As SqlDbType = SqlDbType.Bit

#End Region

#Region "Interface Functions"

    Friend Shared Function Insert( _
        ByVal strfldLogTypeDescription As String, _
        ByVal blnfldLogTypeActive As Boolean _
                     ) As Long

        Try

            Dim strSQL As String

            ' Only the description and the active flag are listed, so fldLogTypeID is filled by
            ' the table's identity column.
            strSQL = _
                "INSERT INTO [LogType] " & _
                    "([fldLogTypeDescription], [fldLogTypeActive]) " & _
                    "VALUES (@fldLogTypeDescription, @fldLogTypeActive)"

            ' The connection is created, opened and disposed inside this call, so each call is its
            ' own session. The Using block also disposes it when a command throws, which is what
            ' closes it on the error path.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' Each command in this class waits up to 30 seconds before SqlClient abandons
                    ' it with a timeout error.
                    scCommand.CommandTimeout = 30
                    ' Parameters are typed explicitly. A VarChar parameter with no Size takes its
                    ' size from the value, and the Boolean is sent as a bit.
                    scCommand.Parameters.Add("@fldLogTypeDescription", SqlDbType.VarChar).Value = strfldLogTypeDescription
                    scCommand.Parameters.Add("@fldLogTypeActive", SqlDbType.Bit).Value = blnfldLogTypeActive
                    ' The affected-row count is not checked. A server-side failure throws here
                    ' instead, and the identity query below then never runs.
                    scCommand.ExecuteNonQuery()
                End Using

                ' This must run after the insert, on the same open connection, with no other
                ' insert in between, because @@Identity reflects whichever identity value this
                ' session generated last.
                Using scIdCommand As New SqlCommand("SELECT @@Identity", scConnection)
                    scIdCommand.CommandTimeout = 30
                    ' Assigning to the function name sets the return value. If ExecuteScalar
                    ' returned DBNull, CLng would throw, and that surfaces as the wrapped
                    ' ApplicationException.
                    Insert = CLng(scIdCommand.ExecuteScalar)
                End Using

                ' Explicit close before End Using; disposal would close the connection anyway.
                scConnection.Close()

            End Using

        Catch Ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is caught before the general Exception clause so an abort
            ' propagates unchanged instead of being wrapped. Every other failure is rethrown with
            ' a prefix naming the method and table, the original message appended, and the
            ' original exception kept as InnerException.
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsDbLogType.Insert: " & _
                "Error inserting record to table ""LogType"": " & _
                Ex.Message, _
                Ex _
                                          )
        End Try

    End Function

    ''' <summary>
    ''' Inserts a row with a caller-chosen fldLogTypeID instead of a generated one. Nothing is
    ''' returned because the key is already known to the caller.
    ''' </summary>
    Friend Shared Sub Insert( _
        ByVal lngfldLogTypeID As Long, _
        ByVal strfldLogTypeDescription As String, _
        ByVal blnfldLogTypeActive As Boolean _
                     )

        Try

            Dim strSQL As String

            ' IDENTITY_INSERT must be ON for the table before an explicit value can be written to
            ' an identity column. ON, INSERT and OFF are sent as one batch on one command, so all
            ' three run in the same session, and the setting is switched off again before the
            ' connection is released.
            strSQL = _
                "SET IDENTITY_INSERT [LogType] ON; INSERT INTO [LogType] " & _
                    "([fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive]) " & _
                    "VALUES (@fldLogTypeID, @fldLogTypeDescription, @fldLogTypeActive); SET IDENTITY_INSERT [LogType] OFF"

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The ID is bound as BigInt, matching the Long argument and
                    ' FieldTypefldLogTypeID.
                    scCommand.Parameters.Add("@fldLogTypeID", SqlDbType.BigInt).Value = lngfldLogTypeID
                    scCommand.Parameters.Add("@fldLogTypeDescription", SqlDbType.VarChar).Value = strfldLogTypeDescription
                    scCommand.Parameters.Add("@fldLogTypeActive", SqlDbType.Bit).Value = blnfldLogTypeActive
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()

            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsDbLogType.Insert: " & _
                "Error inserting record to table ""LogType"": " & _
                Ex.Message, _
                Ex _
                                          )
        End Try

    End Sub

    ''' <summary>
    ''' Row-based version of the generated-key insert. It reads the description and active flag from
    ''' drRow by field name. Instead of returning the key, it writes the new identity value back
    ''' into drRow's ID field, so the caller's row object holds its database key after the call.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys( _
        ByVal drRow As clsDbLogType.clsDrLogType _
                     )

        Try

            Dim strSQL As String

            strSQL = _
                "INSERT INTO [LogType] " & _
                    "([fldLogTypeDescription], [fldLogTypeActive]) " & _
                    "VALUES (@fldLogTypeDescription, @fldLogTypeActive)"

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Values come from the row's indexer as Object and are bound without
                    ' conversion. The declared VarChar and Bit types govern how SqlClient sends
                    ' them.
                    scCommand.Parameters.Add("@fldLogTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldLogTypeDescription)
                    scCommand.Parameters.Add("@fldLogTypeActive", SqlDbType.Bit).Value = drRow(FieldNamefldLogTypeActive)
                    scCommand.ExecuteNonQuery()
                End Using

                Using scIdCommand As New SqlCommand("SELECT @@Identity", scConnection)
                    scIdCommand.CommandTimeout = 30
                    ' The raw ExecuteScalar result is stored without CLng, so any conversion to
                    ' the ID column's type is left to the row's indexer.
                    drRow(FieldNamefldLogTypeID) = scIdCommand.ExecuteScalar
                End Using

                scConnection.Close()

            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsDbLogType.InsertAutoKeys: " & _
                "Error inserting record to table ""LogType"": " & _
                Ex.Message, _
                Ex _
                                          )
        End Try

    End Sub

    ''' <summary>
    ''' Row-based explicit-key insert. It uses the same IDENTITY_INSERT batch as the explicit-key
    ''' Sub Insert, but all three values, the ID included, come from drRow.
    ''' </summary>
    Friend Shared Sub InsertManualKeys( _
        ByVal drRow As clsDbLogType.clsDrLogType _
                     )

        Try

            Dim strSQL As String

            strSQL = _
                "SET IDENTITY_INSERT [LogType] ON; INSERT INTO [LogType] " & _
                    "([fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive]) " & _
                    "VALUES (@fldLogTypeID, @fldLogTypeDescription, @fldLogTypeActive); SET IDENTITY_INSERT [LogType] OFF"

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' drRow's ID field must already hold the key to be written; it is sent as
                    ' BigInt.
                    scCommand.Parameters.Add("@fldLogTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldLogTypeID)
                    scCommand.Parameters.Add("@fldLogTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldLogTypeDescription)
                    scCommand.Parameters.Add("@fldLogTypeActive", SqlDbType.Bit).Value = drRow(FieldNamefldLogTypeActive)
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()

            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsDbLogType.Insert: " & _
                "Error inserting record to table ""LogType"": " & _
                Ex.Message, _
                Ex _
                                          )
        End Try

    End Sub

    ''' <summary>
    ''' Caller-connection variant of the generated-key insert. scConnection must already be open,
    ''' and it is not opened, closed or disposed here, so the caller keeps ownership and can run
    ''' several calls in one session.
    ''' </summary>
    Friend Shared Function Insert( _
        ByVal scConnection As SqlConnection, _
        ByVal strfldLogTypeDescription As String, _
        ByVal blnfldLogTypeActive As Boolean _
                     ) As Long

        Try

            Dim strSQL As String

            strSQL = _
                "INSERT INTO [LogType] " & _
                    "([fldLogTypeDescription], [fldLogTypeActive]) " & _
                    "VALUES (@fldLogTypeDescription, @fldLogTypeActive)"

            ' There is no Open call in these overloads, so passing a closed connection makes
            ' ExecuteNonQuery throw, which surfaces as the wrapped ApplicationException.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldLogTypeDescription", SqlDbType.VarChar).Value = strfldLogTypeDescription
                scCommand.Parameters.Add("@fldLogTypeActive", SqlDbType.Bit).Value = blnfldLogTypeActive
                scCommand.ExecuteNonQuery()
            End Using

            ' Because both commands run on the caller's connection, @@Identity sees the row
            ' inserted just above.
            Using scIdCommand As New SqlCommand("SELECT @@Identity", scConnection)
                scIdCommand.CommandTimeout = 30
                Insert = CLng(scIdCommand.ExecuteScalar)
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsDbLogType.Insert: " & _
                "Error inserting record to table ""LogType"": " & _
                Ex.Message, _
                Ex _
                                          )
        End Try

    End Function

    ''' <summary>
    ''' Explicit-key insert on the caller's connection. The SQL here does not switch
    ''' IDENTITY_INSERT, so whether an explicit fldLogTypeID is accepted depends on that setting in
    ''' the caller's session for this table.
    ''' </summary>
    Friend Shared Sub Insert( _
        ByVal scConnection As SqlConnection, _
        ByVal lngfldLogTypeID As Long, _
        ByVal strfldLogTypeDescription As String, _
        ByVal blnfldLogTypeActive As Boolean _
                     )

        Try

            Dim strSQL As String

            strSQL = _
                "INSERT INTO [LogType] " & _
                    "([fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive]) " & _
                    "VALUES (@fldLogTypeID, @fldLogTypeDescription, @fldLogTypeActive)"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldLogTypeID", SqlDbType.BigInt).Value = lngfldLogTypeID
                scCommand.Parameters.Add("@fldLogTypeDescription", SqlDbType.VarChar).Value = strfldLogTypeDescription
                scCommand.Parameters.Add("@fldLogTypeActive", SqlDbType.Bit).Value = blnfldLogTypeActive
                scCommand.ExecuteNonQuery()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsDbLogType.Insert: " & _
                "Error inserting record to table ""LogType"": " & _
                Ex.Message, _
                Ex _
                                          )
        End Try

    End Sub

    ''' <summary>
    ''' Row-based generated-key insert on the caller's open connection. As in the self-connecting
    ''' version, the new key is written back into drRow.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys( _
        ByVal scConnection As SqlConnection, _
        ByVal drRow As clsDbLogType.clsDrLogType _
                     )

        Try

            Dim strSQL As String

            strSQL = _
                "INSERT INTO [LogType] " & _
                    "([fldLogTypeDescription], [fldLogTypeActive]) " & _
                    "VALUES (@fldLogTypeDescription, @fldLogTypeActive)"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldLogTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldLogTypeDescription)
                scCommand.Parameters.Add("@fldLogTypeActive", SqlDbType.Bit).Value = drRow(FieldNamefldLogTypeActive)
                scCommand.ExecuteNonQuery()
            End Using

            Using scIdCommand As New SqlCommand("SELECT @@Identity", scConnection)
                scIdCommand.CommandTimeout = 30
                drRow(FieldNamefldLogTypeID) = scIdCommand.ExecuteScalar
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsDbLogType.InsertAutoKeys: " & _
                "Error inserting record to table ""LogType"": " & _
                Ex.Message, _
                Ex _
                                          )
        End Try

    End Sub

    ''' <summary>
    ''' Row-based explicit-key insert on the caller's connection. Like the other caller-connection
    ''' explicit-key insert, it sends fldLogTypeID without toggling IDENTITY_INSERT.
    ''' </summary>
    Friend Shared Sub InsertManualKeys( _
        ByVal scConnection As SqlConnection, _
        ByVal drRow As clsDbLogType.clsDrLogType _
                     )

        Try

            Dim strSQL As String

            strSQL = _
                "INSERT INTO [LogType] " & _
                    "([fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive]) " & _
                    "VALUES (@fldLogTypeID, @fldLogTypeDescription, @fldLogTypeActive)"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldLogTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldLogTypeID)
                scCommand.Parameters.Add("@fldLogTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldLogTypeDescription)
                scCommand.Parameters.Add("@fldLogTypeActive", SqlDbType.Bit).Value = drRow(FieldNamefldLogTypeActive)
                scCommand.ExecuteNonQuery()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsDbLogType.Insert: " & _
                "Error inserting record to table ""LogType"": " & _
                Ex.Message, _
                Ex _
                                          )
        End Try

    End Sub

    ''' <summary>
    ''' Transaction variant of the generated-key insert. Each SqlCommand is built with stTransaction
    ''' because SqlClient rejects a command on a connection that has a pending local transaction
    ''' unless the command is enlisted in it. Commit and rollback stay with the caller.
    ''' </summary>
    Friend Shared Function Insert( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal strfldLogTypeDescription As String, _
        ByVal blnfldLogTypeActive As Boolean _
                     ) As Long

        Try

            Dim strSQL As String

            strSQL = _
                "INSERT INTO [LogType] " & _
                    "([fldLogTypeDescription], [fldLogTypeActive]) " & _
                    "VALUES (@fldLogTypeDescription, @fldLogTypeActive)"

            ' The three-argument constructor sets the command's Transaction property, which the
            ' identity query below also needs.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldLogTypeDescription", SqlDbType.VarChar).Value = strfldLogTypeDescription
                scCommand.Parameters.Add("@fldLogTypeActive", SqlDbType.Bit).Value = blnfldLogTypeActive
                scCommand.ExecuteNonQuery()
            End Using

            Using scIdCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                scIdCommand.CommandTimeout = 30
                ' The Long is returned before the caller decides the transaction's outcome. After
                ' a rollback it still holds the value, but no row with that ID remains.
                Insert = CLng(scIdCommand.ExecuteScalar)
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsDbLogType.Insert: " & _
                "Error inserting record to table ""LogType"": " & _
                Ex.Message, _
                Ex _
                                          )
        End Try

    End Function

    ''' <summary>
    ''' Explicit-key insert inside the caller's transaction. IDENTITY_INSERT is not switched here,
    ''' and commit or rollback is left to the caller.
    ''' </summary>
    Friend Shared Sub Insert( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal lngfldLogTypeID As Long, _
        ByVal strfldLogTypeDescription As String, _
        ByVal blnfldLogTypeActive As Boolean _
                     )

        Try

            Dim strSQL As String

            strSQL = _
                "INSERT INTO [LogType] " & _
                    "([fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive]) " & _
                    "VALUES (@fldLogTypeID, @fldLogTypeDescription, @fldLogTypeActive)"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldLogTypeID", SqlDbType.BigInt).Value = lngfldLogTypeID
                scCommand.Parameters.Add("@fldLogTypeDescription", SqlDbType.VarChar).Value = strfldLogTypeDescription
                scCommand.Parameters.Add("@fldLogTypeActive", SqlDbType.Bit).Value = blnfldLogTypeActive
                scCommand.ExecuteNonQuery()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsDbLogType.Insert: " & _
                "Error inserting record to table ""LogType"": " & _
                Ex.Message, _
                Ex _
                                          )
        End Try

    End Sub

    ''' <summary>
    ''' Row-based generated-key insert within the caller's transaction. The key written back into
    ''' drRow at the end stays in the row object even if the caller later rolls back.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal drRow As clsDbLogType.clsDrLogType _
                     )

        Try

            Dim strSQL As String

            strSQL = _
                "INSERT INTO [LogType] " & _
                    "([fldLogTypeDescription], [fldLogTypeActive]) " & _
                    "VALUES (@fldLogTypeDescription, @fldLogTypeActive)"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldLogTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldLogTypeDescription)
                scCommand.Parameters.Add("@fldLogTypeActive", SqlDbType.Bit).Value = drRow(FieldNamefldLogTypeActive)
                scCommand.ExecuteNonQuery()
            End Using

            Using scIdCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                scIdCommand.CommandTimeout = 30
                drRow(FieldNamefldLogTypeID) = scIdCommand.ExecuteScalar
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsDbLogType.InsertAutoKeys: " & _
                "Error inserting record to table ""LogType"": " & _
                Ex.Message, _
                Ex _
                                          )
        End Try

    End Sub

    ''' <summary>
    ''' Row-based explicit-key insert within the caller's transaction, reading all three values, the
    ''' ID included, from drRow.
    ''' </summary>
    Friend Shared Sub InsertManualKeys( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal drRow As clsDbLogType.clsDrLogType _
                     )

        Try

            Dim strSQL As String

            strSQL = _
                "INSERT INTO [LogType] " & _
                    "([fldLogTypeID], [fldLogTypeDescription], [fldLogTypeActive]) " & _
                    "VALUES (@fldLogTypeID, @fldLogTypeDescription, @fldLogTypeActive)"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldLogTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldLogTypeID)
                scCommand.Parameters.Add("@fldLogTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldLogTypeDescription)
                scCommand.Parameters.Add("@fldLogTypeActive", SqlDbType.Bit).Value = drRow(FieldNamefldLogTypeActive)
                scCommand.ExecuteNonQuery()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsDbLogType.Insert: " & _
                "Error inserting record to table ""LogType"": " & _
                Ex.Message, _
                Ex _
                                          )
        End Try

    End Sub

    ''' <summary>
    ''' Self-connecting update of both non-key columns for the row whose fldLogTypeID matches. The
    ''' row count from ExecuteNonQuery is discarded, so an ID with no matching row changes nothing
    ''' and raises no error.
    ''' </summary>
    Friend Shared Sub Update( _
        ByVal lngfldLogTypeID As Long, _
        ByVal strfldLogTypeDescription As String, _
        ByVal blnfldLogTypeActive As Boolean _
                     )

        Try

            Dim strSQL As String

            ' The key comparison is the only filter, so only rows with that ID are touched, and
            ' the two SET columns are always overwritten together.
            strSQL = _
                "UPDATE [LogType] SET " & _
                    "[fldLogTypeDescription] = @fldLogTypeDescription, " & _
                    "[fldLogTypeActive] = @fldLogTypeActive" & _
                    " WHERE [fldLogTypeID] = @fldLogTypeID"

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.Add("@fldLogTypeID", SqlDbType.BigInt).Value = lngfldLogTypeID
                    scCommand.Parameters.Add("@fldLogTypeDescription", SqlDbType.VarChar).Value = strfldLogTypeDescription
                    scCommand.Parameters.Add("@fldLogTypeActive", SqlDbType.Bit).Value = blnfldLogTypeActive
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()

            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsDbLogType.Update: " & _
                "Error updating record in table ""LogType"": " & _
                Ex.Message, _
                Ex _
                                          )
        End Try

    End Sub

    ''' <summary>
    ''' Row-based update in which the key and the new values all come from drRow, so the row's ID
    ''' field selects which database row is overwritten.
    ''' </summary>
    Friend Shared Sub Update( _
        ByVal drRow As clsDbLogType.clsDrLogType _
                     )

        Try

            Dim strSQL As String

            strSQL = _
                "UPDATE [LogType] SET " & _
                    "[fldLogTypeDescription] = @fldLogTypeDescription, " & _
                    "[fldLogTypeActive] = @fldLogTypeActive" & _
                    " WHERE [fldLogTypeID] = @fldLogTypeID"

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.Add("@fldLogTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldLogTypeID)
                    scCommand.Parameters.Add("@fldLogTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldLogTypeDescription)
                    scCommand.Parameters.Add("@fldLogTypeActive", SqlDbType.Bit).Value = drRow(FieldNamefldLogTypeActive)
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()

            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsDbLogType.Update: " & _
                "Error updating record in table ""LogType"": " & _
                Ex.Message, _
                Ex _
                                          )
        End Try

    End Sub

    Friend Shared Sub Update( _
        ByVal lngfldLogTypeID As Long, _
        ByVal ParamArray aspParams() As SqlParameter _
                     )

        Dim strSQL As String
        Dim strColumnNames As List(Of String)

        strColumnNames = New List(Of String)

        Try

            ' Validate parameters
            For Each spParam As SqlParameter In aspParams
                ' A name without '@' is rejected before any connection is opened. The exception
                ' thrown here is caught below and wrapped like any other failure.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' TrimStart strips every leading '@' and the rest is bracketed as the column. Two
                ' parameters, @a and @b, become "[a] = @a" and "[b] = @b", which the Join below
                ' separates with a comma.
                strColumnNames.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' With an empty aspParams nothing follows SET, so the server rejects the statement and
            ' the failure is reported as the wrapped ApplicationException.
            strSQL = _
                "UPDATE [LogType] SET " & String.Join(", ", strColumnNames.ToArray()) & _
                    " WHERE [fldLogTypeID] = @fldLogTypeID"

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The key parameter is added first and the caller's parameters after it. SQL
                    ' Server binds parameters by name, so their order does not matter.
                    scCommand.Parameters.Add("@fldLogTypeID", SqlDbType.BigInt).Value = lngfldLogTypeID
                    ' The caller's SqlParameter objects are added as they are, with whatever type
                    ' and value each one carries.
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()

            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsDbLogType.Update: " & _
                "Error updating record in table ""LogType"": " & _
                Ex.Message, _
                Ex _
                                          )
        End Try

    End Sub

    ''' <summary>
    ''' Caller-connection update of both non-key columns. The connection must be open on entry and
    ''' is left open for the caller.
    ''' </summary>
    Friend Shared Sub Update( _
        ByVal scConnection As SqlConnection, _
        ByVal lngfldLogTypeID As Long, _
        ByVal strfldLogTypeDescription As String, _
        ByVal blnfldLogTypeActive As Boolean _
                     )

        Try

            Dim strSQL As String

            strSQL = _
                "UPDATE [LogType] SET " & _
                    "[fldLogTypeDescription] = @fldLogTypeDescription, " & _
                    "[fldLogTypeActive] = @fldLogTypeActive" & _
                    " WHERE [fldLogTypeID] = @fldLogTypeID"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldLogTypeID", SqlDbType.BigInt).Value = lngfldLogTypeID
                scCommand.Parameters.Add("@fldLogTypeDescription", SqlDbType.VarChar).Value = strfldLogTypeDescription
                scCommand.Parameters.Add("@fldLogTypeActive", SqlDbType.Bit).Value = blnfldLogTypeActive
                scCommand.ExecuteNonQuery()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsDbLogType.Update: " & _
                "Error updating record in table ""LogType"": " & _
                Ex.Message, _
                Ex _
                                          )
        End Try

    End Sub

    ''' <summary>
    ''' Row-based update on the caller's open connection. As in the self-connecting row update,
    ''' drRow's ID chooses the target row and its other two fields supply the new values.
    ''' </summary>
    Friend Shared Sub Update( _
        ByVal scConnection As SqlConnection, _
        ByVal drRow As clsDbLogType.clsDrLogType _
                     )

        Try

            Dim strSQL As String

            strSQL = _
                "UPDATE [LogType] SET " & _
                    "[fldLogTypeDescription] = @fldLogTypeDescription, " & _
                    "[fldLogTypeActive] = @fldLogTypeActive" & _
                    " WHERE [fldLogTypeID] = @fldLogTypeID"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldLogTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldLogTypeID)
                scCommand.Parameters.Add("@fldLogTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldLogTypeDescription)
                scCommand.Parameters.Add("@fldLogTypeActive", SqlDbType.Bit).Value = drRow(FieldNamefldLogTypeActive)
                scCommand.ExecuteNonQuery()
            End Using

        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException( _
                "clsDbLogType.Update: " & _
                "Error updating record in table ""LogType"": " & _
                Ex.Message, _
                Ex _
                                          )
        End Try

    End Sub

#End Region

End Class
