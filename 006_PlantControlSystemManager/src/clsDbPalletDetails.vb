' Writes rows of the PalletDetails table through parameterized INSERT and UPDATE statements, with
' each row identified by the pair fldPalletID and fldTransactionID. Each operation comes in three
' shapes. One opens and closes its own connection from modGlobals.Connection.PcsConnectionString.
' One runs on an open connection the caller owns. One also enlists the command in the caller's
' SqlTransaction, so several writes commit or roll back together. Values arrive either as typed
' arguments, where a Nullable with no value becomes SQL NULL, or from a clsDrPalletDetails row
' read through the column-name constants; two Update overloads instead take caller-built
' SqlParameters and update only the columns those parameters name. Every failure except a thread
' abort is rethrown as an ApplicationException that names the operation and keeps the original
' exception as its inner exception.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPalletDetails

#Region "Constant Variables for FieldName"

    ''' <summary>
    ''' The FieldName constants are the keys the row-based overloads pass to drRow.Item, so each
    ''' must match the row's column name exactly, character for character.
    ''' </summary>
    Public Const FieldNamefldPalletID As String = "fldPalletID"
    ''' <summary>
    ''' The FieldType constants are BigInt for both keys, Bit for the sold flag and DateTime for the
    ''' timestamp. The parameters below declare these same SqlDbTypes written out directly, so a
    ''' type change has to be made in both places.
    ''' </summary>
    Public Const FieldTypefldPalletID As SqlDbType = SqlDbType.BigInt
    Public Const FieldNamefldTransactionID As String = "fldTransactionID"
    Public Const FieldTypefldTransactionID As SqlDbType = SqlDbType.BigInt
    Public Const FieldNamefldPalletCartonSold As String = "fldPalletCartonSold"
    Public Const FieldTypefldPalletCartonSold As SqlDbType = SqlDbType.Bit
    ''' <summary>
    ''' PalletDetailDatetime has no fld prefix, unlike the other three columns. The constant, the
    ''' SQL text and the parameter name all spell it this way and must stay in step.
    ''' </summary>
    Public Const FieldNamePalletDetailDatetime As String = "PalletDetailDatetime"
    Public Const FieldTypePalletDetailDatetime As SqlDbType = SqlDbType.DateTime
#End Region

    ''' <summary>
    ''' Inserts one row on a connection of its own, so the insert is committed as soon as
    ''' ExecuteNonQuery returns and can't be rolled back together with other writes; use the
    ''' transaction overload for that. The two keys are plain Long and are always sent, while the
    ''' two Nullable arguments may be empty and then store NULL.
    ''' </summary>
    Friend Shared Sub Insert(ByVal lngfldPalletID As Long, ByVal lngfldTransactionID As Long, ByVal blnfldPalletCartonSold As Boolean?, ByVal dtPalletDetailDatetime As DateTime?)

        Try
            ' The column list and the VALUES list must line up one to one. Each @name must also
            ' match a parameter added below, or the command fails when it runs.
            Const strSql As String = "INSERT INTO [PalletDetails] ([fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime]) "
            Const strValues As String = "VALUES (@fldPalletID, @fldTransactionID, @fldPalletCartonSold, @PalletDetailDatetime)"

            ' Both Using blocks dispose the command and the connection even when ExecuteNonQuery
            ' throws, so the connection is released on every path.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql & strValues, scConnection)

                    ' The timeout is in seconds. A statement still running after that raises a
                    ' SqlException, which the general Catch below wraps.
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.Add( _
                        "@fldPalletID", SqlDbType.BigInt).Value = lngfldPalletID
                    scCommand.Parameters.Add( _
                        "@fldTransactionID", SqlDbType.BigInt).Value = lngfldTransactionID
                    ' Assigning an empty Nullable to Value would leave it Nothing, and ADO.NET
                    ' does not send a parameter whose Value is Nothing, so the statement would
                    ' fail for a missing @fldPalletCartonSold. DBNull.Value is what makes the
                    ' column NULL instead.
                    If blnfldPalletCartonSold.HasValue = False Then
                        scCommand.Parameters.Add("@fldPalletCartonSold", _
                            SqlDbType.Bit).Value = System.DBNull.Value
                    Else
                        ' A Nullable that has a value is boxed as its plain Boolean, so the
                        ' parameter receives True or False and sends it as bit 1 or 0.
                        scCommand.Parameters.Add("@fldPalletCartonSold", _
                            SqlDbType.Bit).Value = blnfldPalletCartonSold
                    End If
                    ' The timestamp follows the same rule: no value stores NULL in
                    ' PalletDetailDatetime, not the current time.
                    If dtPalletDetailDatetime.HasValue = False Then
                        scCommand.Parameters.Add("@PalletDetailDatetime", _
                            SqlDbType.DateTime).Value = System.DBNull.Value
                    Else
                        ' A value below the range of SqlDbType.DateTime, such as
                        ' DateTime.MinValue, fails when the command runs and reaches the caller as
                        ' the wrapped ApplicationException.
                        scCommand.Parameters.Add("@PalletDetailDatetime", _
                            SqlDbType.DateTime).Value = dtPalletDetailDatetime
                    End If

                    ' The affected-row count is discarded. Any constraint the table enforces, when
                    ' violated, comes back as a SqlException and is wrapped below.
                    scCommand.ExecuteNonQuery()

                End Using
                ' End Using would also close the connection; this explicit Close runs only on the
                ' success path.
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' A ThreadAbortException is rethrown untouched with Throw, which keeps its stack
            ' trace. This Catch must stay ahead of the general one, which would otherwise wrap the
            ' abort in an ApplicationException.
            Throw
        Catch ex As Exception
            ' The message prefix names the method and the table. The original exception is kept as
            ' InnerException, so callers can still reach the SqlException and its error number.
            Throw New ApplicationException( _
                "clsDbPalletDetails.Insert: Error inserting record to table ""PalletDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Inserts from a row object instead of typed arguments, on a connection of its own. Each value
    ''' from drRow.Item goes to its parameter as it is, with no HasValue check, so a DBNull.Value in
    ''' the row writes NULL. Because Value is typed Object, nothing at compile time ties an item's
    ''' type to the parameter's SqlDbType, and a mismatch shows up only when the command runs.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrPalletDetails)

        Try
            Const strSql As String = "INSERT INTO [PalletDetails] ([fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime]) "
            Const strValues As String = "VALUES (@fldPalletID, @fldTransactionID, @fldPalletCartonSold, @PalletDetailDatetime)"

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql & strValues, scConnection)

                    scCommand.CommandTimeout = 30
                    ' The key values are looked up by the class's own name constants, so renaming
                    ' a column means changing both the constant and the SQL text.
                    scCommand.Parameters.Add( _
                        "@fldPalletID", SqlDbType.BigInt).Value = _
                        drRow.Item(FieldNamefldPalletID)
                    scCommand.Parameters.Add( _
                        "@fldTransactionID", SqlDbType.BigInt).Value = _
                        drRow.Item(FieldNamefldTransactionID)
                    scCommand.Parameters.Add( _
                        "@fldPalletCartonSold", SqlDbType.Bit).Value = _
                        drRow.Item(FieldNamefldPalletCartonSold)
                    scCommand.Parameters.Add( _
                        "@PalletDetailDatetime", SqlDbType.DateTime).Value = _
                        drRow.Item(FieldNamePalletDetailDatetime)

                    scCommand.ExecuteNonQuery()

                End Using
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPalletDetails.Insert: Error inserting record to table ""PalletDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same insert, but on a connection the caller supplies and keeps owning. It must already be
    ''' open, it is neither opened nor closed here, and it stays usable after the call. If that
    ''' connection has a pending SqlTransaction, use the overload that takes stTransaction, because
    ''' ADO.NET refuses a command that lacks the connection's transaction.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, _
                             ByVal lngfldPalletID As Long, _
                             ByVal lngfldTransactionID As Long, _
                             ByVal blnfldPalletCartonSold As Boolean?, _
                             ByVal dtPalletDetailDatetime As DateTime?)

        Try
            Const strSql As String = "INSERT INTO [PalletDetails] ([fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime]) "
            Const strValues As String = "VALUES (@fldPalletID, @fldTransactionID, @fldPalletCartonSold, @PalletDetailDatetime)"

            ' Only the command sits in a Using block; disposing the connection is left to the
            ' caller.
            Using scCommand As New SqlCommand(strSql & strValues, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add( _
                    "@fldPalletID", SqlDbType.BigInt).Value = lngfldPalletID
                scCommand.Parameters.Add( _
                    "@fldTransactionID", SqlDbType.BigInt).Value = lngfldTransactionID
                If blnfldPalletCartonSold.HasValue = False Then
                    scCommand.Parameters.Add("@fldPalletCartonSold", _
                        SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldPalletCartonSold", _
                        SqlDbType.Bit).Value = blnfldPalletCartonSold
                End If
                If dtPalletDetailDatetime.HasValue = False Then
                    scCommand.Parameters.Add("@PalletDetailDatetime", _
                        SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@PalletDetailDatetime", _
                        SqlDbType.DateTime).Value = dtPalletDetailDatetime
                End If

                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPalletDetails.Insert: Error inserting record to table ""PalletDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based insert on a caller-owned open connection. It takes its values from drRow like the
    ''' first InsertManualKeys and follows the connection rules of the overload above.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrPalletDetails)

        Try
            Const strSql As String = "INSERT INTO [PalletDetails] ([fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime]) "
            Const strValues As String = "VALUES (@fldPalletID, @fldTransactionID, @fldPalletCartonSold, @PalletDetailDatetime)"

            Using scCommand As New SqlCommand(strSql & strValues, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add( _
                    "@fldPalletID", SqlDbType.BigInt).Value = _
                    drRow.Item(FieldNamefldPalletID)
                scCommand.Parameters.Add( _
                    "@fldTransactionID", SqlDbType.BigInt).Value = _
                    drRow.Item(FieldNamefldTransactionID)
                scCommand.Parameters.Add( _
                    "@fldPalletCartonSold", SqlDbType.Bit).Value = _
                    drRow.Item(FieldNamefldPalletCartonSold)
                scCommand.Parameters.Add( _
                    "@PalletDetailDatetime", SqlDbType.DateTime).Value = _
                    drRow.Item(FieldNamePalletDetailDatetime)

                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPalletDetails.Insert: Error inserting record to table ""PalletDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Inserts inside the caller's transaction, so the row becomes permanent only when the caller
    ''' commits, and a rollback removes it. scConnection must be the connection stTransaction was
    ''' started on.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal lngfldPalletID As Long, _
                             ByVal lngfldTransactionID As Long, _
                             ByVal blnfldPalletCartonSold As Boolean?, _
                             ByVal dtPalletDetailDatetime As DateTime?)

        Try
            Const strSql As String = "INSERT INTO [PalletDetails] ([fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime]) "
            Const strValues As String = "VALUES (@fldPalletID, @fldTransactionID, @fldPalletCartonSold, @PalletDetailDatetime)"

            ' Passing stTransaction to the constructor enlists the command. ADO.NET rejects the
            ' command if the transaction belongs to a different connection.
            Using scCommand As New SqlCommand(strSql & strValues, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add( _
                    "@fldPalletID", SqlDbType.BigInt).Value = lngfldPalletID
                scCommand.Parameters.Add( _
                    "@fldTransactionID", SqlDbType.BigInt).Value = lngfldTransactionID
                If blnfldPalletCartonSold.HasValue = False Then
                    scCommand.Parameters.Add("@fldPalletCartonSold", _
                        SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldPalletCartonSold", _
                        SqlDbType.Bit).Value = blnfldPalletCartonSold
                End If
                If dtPalletDetailDatetime.HasValue = False Then
                    scCommand.Parameters.Add("@PalletDetailDatetime", _
                        SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@PalletDetailDatetime", _
                        SqlDbType.DateTime).Value = dtPalletDetailDatetime
                End If

                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Nothing here rolls back. The wrapped exception leaves stTransaction open, and the
            ' caller decides whether to roll back or carry on.
            Throw New ApplicationException( _
                "clsDbPalletDetails.Insert: Error inserting record to table ""PalletDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based insert enlisted in the caller's transaction. It has the same ownership rules as
    ''' the transactional Insert and passes drRow values through like the other InsertManualKeys
    ''' overloads.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, _
                                       ByVal stTransaction As SqlTransaction, _
                                       ByVal drRow As clsDrPalletDetails)

        Try
            Const strSql As String = "INSERT INTO [PalletDetails] ([fldPalletID], [fldTransactionID], [fldPalletCartonSold], [PalletDetailDatetime]) "
            Const strValues As String = "VALUES (@fldPalletID, @fldTransactionID, @fldPalletCartonSold, @PalletDetailDatetime)"

            Using scCommand As New SqlCommand(strSql & strValues, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add( _
                    "@fldPalletID", SqlDbType.BigInt).Value = _
                    drRow.Item(FieldNamefldPalletID)
                scCommand.Parameters.Add( _
                    "@fldTransactionID", SqlDbType.BigInt).Value = _
                    drRow.Item(FieldNamefldTransactionID)
                scCommand.Parameters.Add( _
                    "@fldPalletCartonSold", SqlDbType.Bit).Value = _
                    drRow.Item(FieldNamefldPalletCartonSold)
                scCommand.Parameters.Add( _
                    "@PalletDetailDatetime", SqlDbType.DateTime).Value = _
                    drRow.Item(FieldNamePalletDetailDatetime)

                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPalletDetails.Insert: Error inserting record to table ""PalletDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Updates the row whose fldPalletID and fldTransactionID match the two key arguments, on a
    ''' connection of its own. Both non-key columns are always written, so an empty Nullable sets
    ''' its column to NULL rather than keeping the old value. To change one column only, use the
    ''' ParamArray overload.
    ''' </summary>
    Friend Shared Sub Update(ByVal lngfldPalletID As Long, ByVal lngfldTransactionID As Long, ByVal blnfldPalletCartonSold As Boolean?, ByVal dtPalletDetailDatetime As DateTime?)

        Try
            Const strSql As String = "UPDATE [PalletDetails] SET "
            ' The WHERE clause tests both keys together. The fixed SET list never includes the key
            ' columns, so these statements leave the keys unchanged.
            Const strClause As String = " WHERE [fldPalletID] = @fldPalletID AND [fldTransactionID] = @fldTransactionID"
            Const strSet As String = "[fldPalletCartonSold] = @fldPalletCartonSold, [PalletDetailDatetime] = @PalletDetailDatetime"

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                ' The pieces are joined as SET, then the assignments, then WHERE, even though the
                ' constants are declared in another order. The result reads: UPDATE
                ' [PalletDetails] SET [fldPalletCartonSold] = @fldPalletCartonSold,
                ' [PalletDetailDatetime] = @PalletDetailDatetime WHERE [fldPalletID] =
                ' @fldPalletID AND [fldTransactionID] = @fldTransactionID.
                Using scCommand As New SqlCommand(strSql & strSet & strClause, scConnection)

                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.Add( _
                        "@fldPalletID", SqlDbType.BigInt).Value = lngfldPalletID
                    scCommand.Parameters.Add( _
                        "@fldTransactionID", SqlDbType.BigInt).Value = lngfldTransactionID
                    If blnfldPalletCartonSold.HasValue = False Then
                        scCommand.Parameters.Add("@fldPalletCartonSold", _
                            SqlDbType.Bit).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldPalletCartonSold", _
                            SqlDbType.Bit).Value = blnfldPalletCartonSold
                    End If
                    If dtPalletDetailDatetime.HasValue = False Then
                        scCommand.Parameters.Add("@PalletDetailDatetime", _
                            SqlDbType.DateTime).Value = System.DBNull.Value
                    Else
                        scCommand.Parameters.Add("@PalletDetailDatetime", _
                            SqlDbType.DateTime).Value = dtPalletDetailDatetime
                    End If

                    ' A key pair with no matching row is not an error: ExecuteNonQuery affects
                    ' zero rows, the count is discarded, and the method returns normally.
                    scCommand.ExecuteNonQuery()

                End Using
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPalletDetails.Update: Error updating record in table ""PalletDetails"": " & ex.Message, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Row-based update on a connection of its own. The keys to match and the new values all come
    ''' from drRow, so the row must carry the key values of the record to change, and a DBNull in
    ''' either non-key item writes NULL.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDrPalletDetails)

        Try
            Const strSql As String = "UPDATE [PalletDetails] SET "
            Const strClause As String = " WHERE [fldPalletID] = @fldPalletID AND [fldTransactionID] = @fldTransactionID"
            Const strSet As String = "[fldPalletCartonSold] = @fldPalletCartonSold, [PalletDetailDatetime] = @PalletDetailDatetime"

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql & strSet & strClause, scConnection)

                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.Add( _
                        "@fldPalletID", SqlDbType.BigInt).Value = _
                        drRow.Item(FieldNamefldPalletID)
                    scCommand.Parameters.Add( _
                        "@fldTransactionID", SqlDbType.BigInt).Value = _
                        drRow.Item(FieldNamefldTransactionID)
                    scCommand.Parameters.Add( _
                        "@fldPalletCartonSold", SqlDbType.Bit).Value = _
                        drRow.Item(FieldNamefldPalletCartonSold)
                    scCommand.Parameters.Add( _
                        "@PalletDetailDatetime", SqlDbType.DateTime).Value = _
                        drRow.Item(FieldNamePalletDetailDatetime)

                    scCommand.ExecuteNonQuery()

                End Using
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPalletDetails.Update: Error updating record in table ""PalletDetails"": " & ex.Message, ex)
        End Try

    End Sub

    Friend Shared Sub Update(ByVal lngfldPalletID As Long, ByVal lngfldTransactionID As Long, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        'Will build "UPDATE MyTable SET Field1 = @Field1, Field2 = @Field2" from
        'Calling Code would have called with parameter (New SqlClient.SqlParameter("@Field1", SqlDbType.VarChar).Value = "Updated Value", New SqlClient.SqlParameter("@Field2", SqlDbType.Int).Value = 123)
        Dim strSql As String
        ' Collects one "[column] = @column" assignment for each caller parameter, in the order the
        ' parameters were passed.
        Dim listFields As New Generic.List(Of String)

        Try
            ' The SQL text is built before any connection is opened, so a badly named parameter
            ' fails without touching the database.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' This ApplicationException is raised inside the Try, so the general Catch wraps
                ' it once more. The caller then sees the "clsDbPalletDetails.Update: Error
                ' updating record in table" prefix followed by this message, with this exception
                ' as inner.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' TrimStart removes every leading @, not just one; for @fldPalletCartonSold this
                ' adds "[fldPalletCartonSold] = @fldPalletCartonSold". The parameter name is
                ' copied into the SQL text as a column name, so it must name an existing column of
                ' PalletDetails, or the server rejects the statement.
                listFields.Add("[" & spParam.ParameterName.TrimStart("@".ToCharArray) & "] = " & spParam.ParameterName)
            Next
            ' Two assignments join as "[a] = @a, [b] = @b". With no parameters the list is empty
            ' and the text reads "SET  WHERE", which the server rejects; the caller gets that as
            ' the wrapped ApplicationException, so at least one parameter is required.
            strSql = "UPDATE [PalletDetails] SET " & String.Join(", ", listFields.ToArray) & " WHERE [fldPalletID] = @fldPalletID AND [fldTransactionID] = @fldTransactionID"

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSql, scConnection)

                    scCommand.CommandTimeout = 30
                    ' The method adds the key parameters itself, so no caller parameter may also
                    ' be named @fldPalletID or @fldTransactionID; the command would then hold two
                    ' parameters with the same name.
                    scCommand.Parameters.Add("@fldPalletID", SqlDbType.BigInt).Value = lngfldPalletID
                    scCommand.Parameters.Add("@fldTransactionID", SqlDbType.BigInt).Value = lngfldTransactionID
                    ' AddRange attaches the caller's SqlParameter objects to this command's
                    ' collection, and they stay attached after the command is disposed. ADO.NET
                    ' refuses a parameter that already belongs to another collection, so each call
                    ' needs new SqlParameter objects.
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()

                End Using
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPalletDetails.Update: Error updating record in table ""PalletDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Typed update on a caller-owned open connection. It behaves like the first Update, including
    ''' writing NULL for empty Nullable arguments, but leaves opening, closing and disposing the
    ''' connection to the caller.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal lngfldPalletID As Long, _
                             ByVal lngfldTransactionID As Long, _
                             ByVal blnfldPalletCartonSold As Boolean?, _
                             ByVal dtPalletDetailDatetime As DateTime?)

        Try
            Const strSql As String = "UPDATE [PalletDetails] SET "
            Const strClause As String = " WHERE [fldPalletID] = @fldPalletID AND [fldTransactionID] = @fldTransactionID"
            Const strSet As String = "[fldPalletCartonSold] = @fldPalletCartonSold, [PalletDetailDatetime] = @PalletDetailDatetime"

            Using scCommand As New SqlCommand(strSql & strSet & strClause, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add( _
                    "@fldPalletID", SqlDbType.BigInt).Value = lngfldPalletID
                scCommand.Parameters.Add( _
                    "@fldTransactionID", SqlDbType.BigInt).Value = lngfldTransactionID
                If blnfldPalletCartonSold.HasValue = False Then
                    scCommand.Parameters.Add("@fldPalletCartonSold", _
                        SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldPalletCartonSold", _
                        SqlDbType.Bit).Value = blnfldPalletCartonSold
                End If
                If dtPalletDetailDatetime.HasValue = False Then
                    scCommand.Parameters.Add("@PalletDetailDatetime", _
                        SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@PalletDetailDatetime", _
                        SqlDbType.DateTime).Value = dtPalletDetailDatetime
                End If

                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPalletDetails.Update: Error updating record in table ""PalletDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based update on a caller-owned open connection, with the keys and the values all read
    ''' from drRow.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal drRow As clsDrPalletDetails)

        Try
            Const strSql As String = "UPDATE [PalletDetails] SET "
            Const strClause As String = " WHERE [fldPalletID] = @fldPalletID AND [fldTransactionID] = @fldTransactionID"
            Const strSet As String = "[fldPalletCartonSold] = @fldPalletCartonSold, [PalletDetailDatetime] = @PalletDetailDatetime"

            Using scCommand As New SqlCommand(strSql & strSet & strClause, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add( _
                    "@fldPalletID", SqlDbType.BigInt).Value = _
                    drRow.Item(FieldNamefldPalletID)
                scCommand.Parameters.Add( _
                    "@fldTransactionID", SqlDbType.BigInt).Value = _
                    drRow.Item(FieldNamefldTransactionID)
                scCommand.Parameters.Add( _
                    "@fldPalletCartonSold", SqlDbType.Bit).Value = _
                    drRow.Item(FieldNamefldPalletCartonSold)
                scCommand.Parameters.Add( _
                    "@PalletDetailDatetime", SqlDbType.DateTime).Value = _
                    drRow.Item(FieldNamePalletDetailDatetime)

                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPalletDetails.Update: Error updating record in table ""PalletDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Updates only the named columns, on a caller-owned open connection. It builds the SET list
    ''' from the parameter names exactly as the self-connecting ParamArray overload does and keeps
    ''' the same rules on the leading @, empty input, reserved key names and reuse of parameter
    ''' objects.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal lngfldPalletID As Long, _
                             ByVal lngfldTransactionID As Long, _
                             ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        'Will build "UPDATE MyTable SET Field1 = @Field1, Field2 = @Field2" from
        'Calling Code would have called with parameter (New SqlClient.SqlParameter("@Field1", SqlDbType.VarChar).Value = "Updated Value", New SqlClient.SqlParameter("@Field2", SqlDbType.Int).Value = 123)
        Dim strSql As String
        Dim listFields As New Generic.List(Of String)

        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                listFields.Add("[" & spParam.ParameterName.TrimStart("@".ToCharArray) & "] = " & spParam.ParameterName)
            Next
            strSql = "UPDATE [PalletDetails] SET " & String.Join(", ", listFields.ToArray) & " WHERE [fldPalletID] = @fldPalletID AND [fldTransactionID] = @fldTransactionID"

            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldPalletID", SqlDbType.BigInt).Value = lngfldPalletID
                scCommand.Parameters.Add("@fldTransactionID", SqlDbType.BigInt).Value = lngfldTransactionID
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPalletDetails.Update: Error updating record in table ""PalletDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Typed update enlisted in the caller's transaction, so it commits or rolls back together with
    ''' other writes on the same connection; stTransaction must belong to scConnection.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal lngfldPalletID As Long, _
                             ByVal lngfldTransactionID As Long, _
                             ByVal blnfldPalletCartonSold As Boolean?, _
                             ByVal dtPalletDetailDatetime As DateTime?)

        Try
            Const strSql As String = "UPDATE [PalletDetails] SET "
            Const strClause As String = " WHERE [fldPalletID] = @fldPalletID AND [fldTransactionID] = @fldTransactionID"
            Const strSet As String = "[fldPalletCartonSold] = @fldPalletCartonSold, [PalletDetailDatetime] = @PalletDetailDatetime"

            Using scCommand As New SqlCommand(strSql & strSet & strClause, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add( _
                    "@fldPalletID", SqlDbType.BigInt).Value = lngfldPalletID
                scCommand.Parameters.Add( _
                    "@fldTransactionID", SqlDbType.BigInt).Value = lngfldTransactionID
                If blnfldPalletCartonSold.HasValue = False Then
                    scCommand.Parameters.Add("@fldPalletCartonSold", _
                        SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldPalletCartonSold", _
                        SqlDbType.Bit).Value = blnfldPalletCartonSold
                End If
                If dtPalletDetailDatetime.HasValue = False Then
                    scCommand.Parameters.Add("@PalletDetailDatetime", _
                        SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    scCommand.Parameters.Add("@PalletDetailDatetime", _
                        SqlDbType.DateTime).Value = dtPalletDetailDatetime
                End If

                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPalletDetails.Update: Error updating record in table ""PalletDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based update enlisted in the caller's transaction. The keys and values come from drRow,
    ''' while the connection and the transaction stay owned by the caller.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal drRow As clsDrPalletDetails)

        Try
            Const strSql As String = "UPDATE [PalletDetails] SET "
            Const strClause As String = " WHERE [fldPalletID] = @fldPalletID AND [fldTransactionID] = @fldTransactionID"
            Const strSet As String = "[fldPalletCartonSold] = @fldPalletCartonSold, [PalletDetailDatetime] = @PalletDetailDatetime"

            Using scCommand As New SqlCommand(strSql & strSet & strClause, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add( _
                    "@fldPalletID", SqlDbType.BigInt).Value = _
                    drRow.Item(FieldNamefldPalletID)
                scCommand.Parameters.Add( _
                    "@fldTransactionID", SqlDbType.BigInt).Value = _
                    drRow.Item(FieldNamefldTransactionID)
                scCommand.Parameters.Add( _
                    "@fldPalletCartonSold", SqlDbType.Bit).Value = _
                    drRow.Item(FieldNamefldPalletCartonSold)
                scCommand.Parameters.Add( _
                    "@PalletDetailDatetime", SqlDbType.DateTime).Value = _
                    drRow.Item(FieldNamePalletDetailDatetime)

                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsDbPalletDetails.Update: Error updating record in table ""PalletDetails"": " & ex.Message, ex)
        End Try

    End Sub

End Class
