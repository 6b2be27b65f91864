' Writes rows of the DiscountReason table. It inserts rows with either a server-generated or a
' caller-supplied key, and updates rows by key. Each operation comes in three forms: one opens and
' closes its own connection from Connection.PcsConnectionString, one runs on a connection the
' caller has already opened, and one also runs inside the caller's transaction. The row-based
' variants read and write values on a clsDrDiscountReason, indexed by the field-name constants
' below. Every method rethrows a thread abort unchanged and wraps any other failure in an
' ApplicationException that names the method and table and keeps the original as the inner
' exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbDiscountReason
    ''' <summary>
    ''' Pairs each DiscountReason column name with its SQL type. The names are the keys the
    ''' row-based methods use to index clsDrDiscountReason. The types match the BigInt, VarChar and
    ''' Bit parameters built below.
    ''' </summary>
    Public Const FieldNamefldDiscountResonID As String = "fldDiscountResonID"
    Public Const FieldTypefldDiscountResonID As SqlDbType = SqlDbType.BigInt
    Public Const FieldNamefldDiscountResonDescription As String = "fldDiscountResonDescription"
    Public Const FieldTypefldDiscountResonDescription As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldDiscountResonActive As String = "fldDiscountResonActive"
    Public Const FieldTypefldDiscountResonActive As SqlDbType = SqlDbType.Bit

    Friend Shared Function Insert(ByVal strfldDiscountResonDescription As String, ByVal blnfldDiscountResonActive As Boolean) As Long
        Try
            ' Only description and active are listed; the ID column is left for the server to
            ' fill.
            Const sSqlInsert As String = "INSERT INTO [DiscountReason] ([fldDiscountResonDescription], [fldDiscountResonActive]) VALUES (@fldDiscountResonDescription, @fldDiscountResonActive)"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(sSqlInsert, scConnection)
                    ' Every command in this class uses the same 30-second limit before the client
                    ' gives up waiting.
                    scCommand.CommandTimeout = 30
                    ' VarChar is given no explicit size, so ADO.NET infers the parameter length
                    ' from the string value.
                    scCommand.Parameters.Add("@fldDiscountResonDescription", SqlDbType.VarChar).Value = strfldDiscountResonDescription
                    scCommand.Parameters.Add("@fldDiscountResonActive", SqlDbType.Bit).Value = blnfldDiscountResonActive

                    scCommand.ExecuteNonQuery()
                End Using

                ' Runs only after ExecuteNonQuery above has finished, so the identity it reads
                ' comes from this insert's session.
                Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                    scCommand.CommandTimeout = 30
                    ' @@Identity comes back as a Decimal, and CLng narrows it; for example, a new
                    ' row keyed 42 yields 42L. If no identity was produced, ExecuteScalar returns
                    ' DBNull, CLng throws, and the catch below wraps the error.
                    Insert = CLng(scCommand.ExecuteScalar)
                End Using

                ' Closes explicitly before the Using block disposes the connection; dispose would
                ' also close it.
                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown as-is so they are not disguised as ordinary insert
            ' failures.
            Throw
        Catch Ex As Exception
            ' Prefixes the method and table to the message and keeps the original exception as
            ' InnerException for diagnosis.
            Throw New ApplicationException("clsDbDiscountReason.Insert: Error inserting record to table ""DiscountReason"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Inserts with a caller-chosen key. The batch turns IDENTITY_INSERT on for DiscountReason,
    ''' inserts, and turns it off again, all on one connection. The server accepts an explicit value
    ''' for the identity column only while that setting is on for the session.
    ''' </summary>
    Friend Shared Sub Insert(ByVal lngfldDiscountResonID As Long, ByVal strfldDiscountResonDescription As String, ByVal blnfldDiscountResonActive As Boolean)
        Try
            Const sSqlInsert As String = "SET IDENTITY_INSERT [DiscountReason] ON; INSERT INTO [DiscountReason] ([fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive]) VALUES (@fldDiscountResonID, @fldDiscountResonDescription, @fldDiscountResonActive); SET IDENTITY_INSERT [DiscountReason] OFF"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(sSqlInsert, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The key is sent as BigInt to match the ID column's declared type.
                    scCommand.Parameters.Add("@fldDiscountResonID", SqlDbType.BigInt).Value = lngfldDiscountResonID
                    scCommand.Parameters.Add("@fldDiscountResonDescription", SqlDbType.VarChar).Value = strfldDiscountResonDescription
                    scCommand.Parameters.Add("@fldDiscountResonActive", SqlDbType.Bit).Value = blnfldDiscountResonActive

                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbDiscountReason.Insert: Error inserting record to table ""DiscountReason"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same insert as the auto-key Insert function, but values come from the row, and the new key
    ''' is written back into the row's ID field instead of being returned.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDrDiscountReason)
        Try
            Const sSqlInsert As String = "INSERT INTO [DiscountReason] ([fldDiscountResonDescription], [fldDiscountResonActive]) VALUES (@fldDiscountResonDescription, @fldDiscountResonActive)"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(sSqlInsert, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Values are read from the row by the column-name constants, so the row must
                    ' carry those exact field names.
                    scCommand.Parameters.Add("@fldDiscountResonDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldDiscountResonDescription)
                    scCommand.Parameters.Add("@fldDiscountResonActive", SqlDbType.Bit).Value = drRow(FieldNamefldDiscountResonActive)

                    scCommand.ExecuteNonQuery()
                End Using

                Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                    scCommand.CommandTimeout = 30
                    ' The scalar is stored without CLng, so the row receives the object
                    ' ExecuteScalar returned and the row's indexer deals with any conversion.
                    drRow(FieldNamefldDiscountResonID) = scCommand.ExecuteScalar
                End Using

                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbDiscountReason.InsertAutoKeys: Error inserting record to table ""DiscountReason"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts the row including its existing ID, switching IDENTITY_INSERT on and off around the
    ''' insert as the explicit-key Insert does.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrDiscountReason)
        Try
            Const sSqlInsert As String = "SET IDENTITY_INSERT [DiscountReason] ON; INSERT INTO [DiscountReason] ([fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive]) VALUES (@fldDiscountResonID, @fldDiscountResonDescription, @fldDiscountResonActive); SET IDENTITY_INSERT [DiscountReason] OFF"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(sSqlInsert, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The ID must already be set on the row, since it is sent as the key rather
                    ' than generated.
                    scCommand.Parameters.Add("@fldDiscountResonID", SqlDbType.BigInt).Value = drRow(FieldNamefldDiscountResonID)
                    scCommand.Parameters.Add("@fldDiscountResonDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldDiscountResonDescription)
                    scCommand.Parameters.Add("@fldDiscountResonActive", SqlDbType.Bit).Value = drRow(FieldNamefldDiscountResonActive)

                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbDiscountReason.Insert: Error inserting record to table ""DiscountReason"": " & Ex.Message, Ex)
        End Try
    End Sub
    ''' <summary>
    ''' Same as the first Insert, but uses the caller's connection, which must already be open. The
    ''' connection is neither opened nor closed here, so the caller can chain several statements on
    ''' it.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal strfldDiscountResonDescription As String, ByVal blnfldDiscountResonActive As Boolean) As Long
        Try
            Const sSqlInsert As String = "INSERT INTO [DiscountReason] ([fldDiscountResonDescription], [fldDiscountResonActive]) VALUES (@fldDiscountResonDescription, @fldDiscountResonActive)"


            Using scCommand As New SqlCommand(sSqlInsert, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldDiscountResonDescription", SqlDbType.VarChar).Value = strfldDiscountResonDescription
                scCommand.Parameters.Add("@fldDiscountResonActive", SqlDbType.Bit).Value = blnfldDiscountResonActive

                scCommand.ExecuteNonQuery()
            End Using

            ' Shares the caller's session with the insert above, which is what lets @@Identity see
            ' the new key.
            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                scCommand.CommandTimeout = 30
                Insert = CLng(scCommand.ExecuteScalar)
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbDiscountReason.Insert: Error inserting record to table ""DiscountReason"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Explicit-key insert on the caller's connection. Unlike the self-connecting overload, this
    ''' batch does not touch IDENTITY_INSERT. The explicit ID is therefore accepted only if the
    ''' session already permits it, for example because the caller set IDENTITY_INSERT ON for
    ''' DiscountReason on this connection.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal lngfldDiscountResonID As Long, ByVal strfldDiscountResonDescription As String, ByVal blnfldDiscountResonActive As Boolean)
        Try
            Const sSqlInsert As String = "INSERT INTO [DiscountReason] ([fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive]) VALUES (@fldDiscountResonID, @fldDiscountResonDescription, @fldDiscountResonActive)"


            Using scCommand As New SqlCommand(sSqlInsert, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldDiscountResonID", SqlDbType.BigInt).Value = lngfldDiscountResonID
                scCommand.Parameters.Add("@fldDiscountResonDescription", SqlDbType.VarChar).Value = strfldDiscountResonDescription
                scCommand.Parameters.Add("@fldDiscountResonActive", SqlDbType.Bit).Value = blnfldDiscountResonActive

                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbDiscountReason.Insert: Error inserting record to table ""DiscountReason"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based auto-key insert on the caller's open connection; the generated ID is written back
    ''' into drRow.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrDiscountReason)
        Try
            Const sSqlInsert As String = "INSERT INTO [DiscountReason] ([fldDiscountResonDescription], [fldDiscountResonActive]) VALUES (@fldDiscountResonDescription, @fldDiscountResonActive)"


            Using scCommand As New SqlCommand(sSqlInsert, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldDiscountResonDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldDiscountResonDescription)
                scCommand.Parameters.Add("@fldDiscountResonActive", SqlDbType.Bit).Value = drRow(FieldNamefldDiscountResonActive)

                scCommand.ExecuteNonQuery()
            End Using

            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                scCommand.CommandTimeout = 30
                ' Stores the raw scalar in the row, as the self-connecting InsertAutoKeys does.
                drRow(FieldNamefldDiscountResonID) = scCommand.ExecuteScalar
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbDiscountReason.InsertAutoKeys: Error inserting record to table ""DiscountReason"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based explicit-key insert on the caller's connection. As with the explicit-key Insert on
    ''' a caller connection, no IDENTITY_INSERT switching happens here, so the session must already
    ''' allow an explicit ID.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrDiscountReason)
        Try
            Const sSqlInsert As String = "INSERT INTO [DiscountReason] ([fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive]) VALUES (@fldDiscountResonID, @fldDiscountResonDescription, @fldDiscountResonActive)"


            Using scCommand As New SqlCommand(sSqlInsert, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldDiscountResonID", SqlDbType.BigInt).Value = drRow(FieldNamefldDiscountResonID)
                scCommand.Parameters.Add("@fldDiscountResonDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldDiscountResonDescription)
                scCommand.Parameters.Add("@fldDiscountResonActive", SqlDbType.Bit).Value = drRow(FieldNamefldDiscountResonActive)

                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbDiscountReason.Insert: Error inserting record to table ""DiscountReason"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Auto-key insert enlisted in the caller's transaction. ADO.NET requires a command on a
    ''' connection with a pending local transaction to be given that transaction, or execution
    ''' throws. Rolling back the transaction also removes the row.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldDiscountResonDescription As String, ByVal blnfldDiscountResonActive As Boolean) As Long
        Try
            Const sSqlInsert As String = "INSERT INTO [DiscountReason] ([fldDiscountResonDescription], [fldDiscountResonActive]) VALUES (@fldDiscountResonDescription, @fldDiscountResonActive)"

            Using scCommand As New SqlCommand(sSqlInsert, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldDiscountResonDescription", SqlDbType.VarChar).Value = strfldDiscountResonDescription
                scCommand.Parameters.Add("@fldDiscountResonActive", SqlDbType.Bit).Value = blnfldDiscountResonActive

                scCommand.ExecuteNonQuery()
            End Using

            ' Passes the same transaction so the identity query runs on the same session and
            ' inside the same unit of work as the insert.
            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Insert = CLng(scCommand.ExecuteScalar)
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbDiscountReason.Insert: Error inserting record to table ""DiscountReason"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Explicit-key insert inside the caller's transaction. IDENTITY_INSERT is not switched here,
    ''' so the caller must have enabled it on this session if the ID column requires it.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldDiscountResonID As Long, ByVal strfldDiscountResonDescription As String, ByVal blnfldDiscountResonActive As Boolean)
        Try
            Const sSqlInsert As String = "INSERT INTO [DiscountReason] ([fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive]) VALUES (@fldDiscountResonID, @fldDiscountResonDescription, @fldDiscountResonActive)"

            Using scCommand As New SqlCommand(sSqlInsert, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldDiscountResonID", SqlDbType.BigInt).Value = lngfldDiscountResonID
                scCommand.Parameters.Add("@fldDiscountResonDescription", SqlDbType.VarChar).Value = strfldDiscountResonDescription
                scCommand.Parameters.Add("@fldDiscountResonActive", SqlDbType.Bit).Value = blnfldDiscountResonActive

                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbDiscountReason.Insert: Error inserting record to table ""DiscountReason"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based auto-key insert inside the caller's transaction. The key is written into drRow
    ''' even if the transaction is later rolled back, so the row can hold a key that no longer
    ''' exists.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrDiscountReason)
        Try
            Const sSqlInsert As String = "INSERT INTO [DiscountReason] ([fldDiscountResonDescription], [fldDiscountResonActive]) VALUES (@fldDiscountResonDescription, @fldDiscountResonActive)"

            Using scCommand As New SqlCommand(sSqlInsert, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldDiscountResonDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldDiscountResonDescription)
                scCommand.Parameters.Add("@fldDiscountResonActive", SqlDbType.Bit).Value = drRow(FieldNamefldDiscountResonActive)

                scCommand.ExecuteNonQuery()
            End Using

            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The identity query shares the insert's transaction, as in the transactional
                ' Insert function.
                drRow(FieldNamefldDiscountResonID) = scCommand.ExecuteScalar
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbDiscountReason.InsertAutoKeys: Error inserting record to table ""DiscountReason"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based explicit-key insert inside the caller's transaction, with the same IDENTITY_INSERT
    ''' precondition as the other caller-connection explicit-key methods.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrDiscountReason)
        Try
            Const sSqlInsert As String = "INSERT INTO [DiscountReason] ([fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive]) VALUES (@fldDiscountResonID, @fldDiscountResonDescription, @fldDiscountResonActive)"

            Using scCommand As New SqlCommand(sSqlInsert, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldDiscountResonID", SqlDbType.BigInt).Value = drRow(FieldNamefldDiscountResonID)
                scCommand.Parameters.Add("@fldDiscountResonDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldDiscountResonDescription)
                scCommand.Parameters.Add("@fldDiscountResonActive", SqlDbType.Bit).Value = drRow(FieldNamefldDiscountResonActive)

                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbDiscountReason.Insert: Error inserting record to table ""DiscountReason"": " & Ex.Message, Ex)
        End Try
    End Sub
    ''' <summary>
    ''' Overwrites description and active for the row with the given key. The affected-row count
    ''' from ExecuteNonQuery is ignored, so a key that matches nothing changes nothing and raises no
    ''' error.
    ''' </summary>
    Friend Shared Sub Update(ByVal lngfldDiscountResonID As Long, ByVal strfldDiscountResonDescription As String, ByVal blnfldDiscountResonActive As Boolean)
        Try
            ' The WHERE clause matches on the key alone, so every matching row gets both columns
            ' replaced.
            Const sSqlUpdate As String = "UPDATE [DiscountReason] SET [fldDiscountResonDescription] = @fldDiscountResonDescription, [fldDiscountResonActive] = @fldDiscountResonActive WHERE [fldDiscountResonID] = @fldDiscountResonID"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(sSqlUpdate, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.Add("@fldDiscountResonID", SqlDbType.BigInt).Value = lngfldDiscountResonID
                    scCommand.Parameters.Add("@fldDiscountResonDescription", SqlDbType.VarChar).Value = strfldDiscountResonDescription
                    scCommand.Parameters.Add("@fldDiscountResonActive", SqlDbType.Bit).Value = blnfldDiscountResonActive

                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbDiscountReason.Update: Error updating record in table ""DiscountReason"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same full update, with the key and new values taken from the row's fields.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDrDiscountReason)
        Try
            Const sSqlUpdate As String = "UPDATE [DiscountReason] SET [fldDiscountResonDescription] = @fldDiscountResonDescription, [fldDiscountResonActive] = @fldDiscountResonActive WHERE [fldDiscountResonID] = @fldDiscountResonID"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(sSqlUpdate, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The row's ID selects which database row is changed; it is not itself
                    ' updated.
                    scCommand.Parameters.Add("@fldDiscountResonID", SqlDbType.BigInt).Value = drRow(FieldNamefldDiscountResonID)
                    scCommand.Parameters.Add("@fldDiscountResonDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldDiscountResonDescription)
                    scCommand.Parameters.Add("@fldDiscountResonActive", SqlDbType.Bit).Value = drRow(FieldNamefldDiscountResonActive)

                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbDiscountReason.Update: Error updating record in table ""DiscountReason"": " & Ex.Message, Ex)
        End Try
    End Sub

    Friend Shared Sub Update(ByVal lngfldDiscountResonID As Long, ByVal ParamArray aspParams() As SqlParameter)
        Dim sSqlUpdate As String
        Dim sList As New List(Of String)

        Try

            ' Each parameter's name must therefore equal a real column name plus a leading '@'.
            For Each spParam As SqlParameter In aspParams
                ' Rejects names without '@' before any SQL is built. Because this check is inside
                ' the Try, the error reaches the caller wrapped in the Update
                ' ApplicationException.
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' TrimStart removes every leading '@', so the bracketed column name carries none,
                ' while the placeholder keeps the parameter name exactly as given.
                sList.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' With no parameters the SET list is empty, and the resulting statement fails at the
            ' server and is reported through the catch below.
            sSqlUpdate = "UPDATE [DiscountReason] SET " & String.Join(", ", sList.ToArray) & " WHERE [fldDiscountResonID] = @fldDiscountResonID"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(sSqlUpdate, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The key parameter is added by this method, so callers pass only the columns
                    ' to change.
                    scCommand.Parameters.Add("@fldDiscountResonID", SqlDbType.BigInt).Value = lngfldDiscountResonID
                    ' The caller's SqlParameter objects join this command's collection directly,
                    ' so each must already have its type and value set.
                    scCommand.Parameters.AddRange(aspParams)

                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbDiscountReason.Update: Error updating record in table ""DiscountReason"": " & Ex.Message, Ex)
        End Try
    End Sub
    ''' <summary>
    ''' Full update on the caller's open connection; the connection is left open for further use.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal lngfldDiscountResonID As Long, ByVal strfldDiscountResonDescription As String, ByVal blnfldDiscountResonActive As Boolean)
        Try
            Const sSqlUpdate As String = "UPDATE [DiscountReason] SET [fldDiscountResonDescription] = @fldDiscountResonDescription, [fldDiscountResonActive] = @fldDiscountResonActive WHERE [fldDiscountResonID] = @fldDiscountResonID"


            Using scCommand As New SqlCommand(sSqlUpdate, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldDiscountResonID", SqlDbType.BigInt).Value = lngfldDiscountResonID
                scCommand.Parameters.Add("@fldDiscountResonDescription", SqlDbType.VarChar).Value = strfldDiscountResonDescription
                scCommand.Parameters.Add("@fldDiscountResonActive", SqlDbType.Bit).Value = blnfldDiscountResonActive

                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbDiscountReason.Update: Error updating record in table ""DiscountReason"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Full update from the row on the caller's open connection; the key comes from the row's ID
    ''' field and an unmatched key changes nothing.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDrDiscountReason)
        Try
            Const sSqlUpdate As String = "UPDATE [DiscountReason] SET [fldDiscountResonDescription] = @fldDiscountResonDescription, [fldDiscountResonActive] = @fldDiscountResonActive WHERE [fldDiscountResonID] = @fldDiscountResonID"


            Using scCommand As New SqlCommand(sSqlUpdate, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldDiscountResonID", SqlDbType.BigInt).Value = drRow(FieldNamefldDiscountResonID)
                scCommand.Parameters.Add("@fldDiscountResonDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldDiscountResonDescription)
                scCommand.Parameters.Add("@fldDiscountResonActive", SqlDbType.Bit).Value = drRow(FieldNamefldDiscountResonActive)

                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbDiscountReason.Update: Error updating record in table ""DiscountReason"": " & Ex.Message, Ex)
        End Try
    End Sub

End Class
