' Inserts and updates rows of the ProductRetail table, where fldProductRetailCompanyID identifies
' a row, and runs each write as a single parameterized SQL command. The overloads come in three
' kinds: some open and close their own connection from Connection.PcsConnectionString, some run on
' a connection the caller supplies and has already opened, and some also take a SqlTransaction so
' that several writes commit or roll back together. Values come either as typed arguments, where a
' nullable margin or group with no value is sent as DBNull, or from a clsDrProductRetail row read
' through the field-name constants. Any failure other than a thread abort is rethrown as an
' ApplicationException that keeps the original exception as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProductRetail

#Region "Constants"

    ''' <summary>
    ''' The unquoted name of the field fldProductRetailCompanyID
    ''' </summary>
    Public Const FieldNamefldProductRetailCompanyID As String = "fldProductRetailCompanyID"
    ''' <summary>
    ''' The SqlDbType of the field fldProductRetailCompanyID
    ''' </summary>
    Public Const FieldTypefldProductRetailCompanyID As SqlDbType = SqlDbType.BigInt

    ''' <summary>
    ''' The unquoted name of the field fldProductRetailLevel
    ''' </summary>
    Public Const FieldNamefldProductRetailLevel As String = "fldProductRetailLevel"
    ''' <summary>
    ''' The SqlDbType of the field fldProductRetailLevel
    ''' </summary>
    Public Const FieldTypefldProductRetailLevel As SqlDbType = SqlDbType.Int

    ''' <summary>
    ''' The unquoted name of the field ProductRetailMargin
    ''' </summary>
    Public Const FieldNameProductRetailMargin As String = "ProductRetailMargin"
    ''' <summary>
    ''' The SqlDbType of the field ProductRetailMargin
    ''' </summary>
    Public Const FieldTypeProductRetailMargin As SqlDbType = SqlDbType.Decimal

    ''' <summary>
    ''' The unquoted name of the field ProductRetailGroup
    ''' </summary>
    Public Const FieldNameProductRetailGroup As String = "ProductRetailGroup"
    ''' <summary>
    ''' The SqlDbType of the field ProductRetailGroup
    ''' </summary>
    Public Const FieldTypeProductRetailGroup As SqlDbType = SqlDbType.UniqueIdentifier

#End Region

#Region "Insert"

    ''' <summary>
    ''' Inserts one row on a private connection. The caller supplies all four column values,
    ''' including fldProductRetailCompanyID, so the key is never generated here.
    ''' </summary>
    Friend Shared Sub Insert(ByVal lngfldProductRetailCompanyID As Long, _
     ByVal intfldProductRetailLevel As Integer, _
     ByVal decProductRetailMargin As Decimal?, _
     ByVal guidProductRetailGroup As Guid?)

        ' Everything from building the SQL to executing it sits inside this Try, so a failure to
        ' open the connection is wrapped the same way as a failed INSERT.
        Try

            ' The column list and the VALUES list are in the same order. Each value is a named
            ' parameter, so the argument values are never pasted into the SQL text.
            Dim strSql As String = "INSERT INTO [ProductRetail] ([fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup]) VALUES (@fldProductRetailCompanyID, @fldProductRetailLevel, @ProductRetailMargin, @ProductRetailGroup)"

            ' The Using block disposes the connection even when an exception leaves the block
            ' early, so a failed insert does not leak a pooled connection.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                ' The connection must be open before ExecuteNonQuery runs, and this overload is
                ' responsible for opening it because it created it.
                scConnection.Open()

                ' The command is bound to the connection opened just above and has no transaction,
                ' so the INSERT commits as soon as it executes.
                Using cmdCommand As New SqlCommand(strSql, scConnection)

                    ' The command waits up to 30 seconds for the server before timing out. A
                    ' timeout is raised as an exception and wrapped by the catch below.
                    cmdCommand.CommandTimeout = 30

                    ' Each parameter's SqlDbType is set explicitly and matches the FieldType
                    ' constants, so the server type does not depend on the .NET type of the value.
                    cmdCommand.Parameters.Add("@fldProductRetailCompanyID", SqlDbType.BigInt).Value = lngfldProductRetailCompanyID

                    ' The level is a non-nullable Integer, so it is always sent as a value and
                    ' never as NULL.
                    cmdCommand.Parameters.Add("@fldProductRetailLevel", SqlDbType.Int).Value = intfldProductRetailLevel

                    ' A Decimal? with no value boxes to Nothing. ADO.NET treats a parameter whose
                    ' Value is Nothing as not supplied and the query fails, so the NULL case must
                    ' be sent explicitly as DBNull.Value.
                    If Not decProductRetailMargin.HasValue Then
                        ' For example, Insert(7, 2, Nothing, g) stores NULL in ProductRetailMargin
                        ' for company 7.
                        cmdCommand.Parameters.Add("@ProductRetailMargin", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        ' When HasValue is true, the boxed nullable becomes the plain Decimal,
                        ' which is sent as the margin value.
                        cmdCommand.Parameters.Add("@ProductRetailMargin", SqlDbType.Decimal).Value = decProductRetailMargin
                    End If

                    ' The group Guid? follows the same rule as the margin: no value means DBNull,
                    ' otherwise the Guid itself.
                    If Not guidProductRetailGroup.HasValue Then
                        ' Sending DBNull stores NULL in ProductRetailGroup rather than leaving the
                        ' parameter unsupplied.
                        cmdCommand.Parameters.Add("@ProductRetailGroup", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                    Else
                        ' When HasValue is true, the boxed Guid is sent as a uniqueidentifier.
                        cmdCommand.Parameters.Add("@ProductRetailGroup", SqlDbType.UniqueIdentifier).Value = guidProductRetailGroup
                    End If

                    ' The affected-row count is discarded. Any server error, such as a constraint
                    ' violation, raises a SqlException, which the catch below wraps.
                    cmdCommand.ExecuteNonQuery()

                End Using

                ' If ExecuteNonQuery throws, this line is skipped and the connection is closed
                ' when the Using block disposes it instead.
                scConnection.Close()

            End Using

        Catch tae As Threading.ThreadAbortException
            ' A ThreadAbortException is rethrown unchanged so that callers still see an abort and
            ' not an ApplicationException.
            Throw
        Catch ex As Exception
            ' The message adds the method and table name to the original text, and the original
            ' exception is kept as InnerException so its type and stack stay available.
            Throw New ApplicationException("clsDbProductRetail.Insert: Error inserting record to table ""ProductRetail"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Inserts one row on a private connection, taking all four values from drRow by the field-name
    ''' constants, including the caller-chosen key. Unlike Insert, nothing here converts a missing
    ''' value to DBNull, so whatever object the row indexer returns is sent as it is.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrProductRetail)

        ' As in Insert, opening the connection and executing the command are both covered by the
        ' same error wrapping.
        Try

            ' This is the same statement as Insert. Only the source of the parameter values
            ' differs.
            Dim strSql As String = "INSERT INTO [ProductRetail] ([fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup]) VALUES (@fldProductRetailCompanyID, @fldProductRetailLevel, @ProductRetailMargin, @ProductRetailGroup)"

            ' This overload owns its connection and disposes it when the Using block ends.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                ' The connection is opened here because the overload created it.
                scConnection.Open()

                ' The command has no transaction, so the insert commits on its own.
                Using cmdCommand As New SqlCommand(strSql, scConnection)

                    ' The timeout is 30 seconds, the same as every other overload in this class.
                    cmdCommand.CommandTimeout = 30

                    ' The constant FieldNamefldProductRetailCompanyID is used as the key into
                    ' drRow, so the constant must match the row's field name for the lookup to
                    ' find the value.
                    cmdCommand.Parameters.Add("@fldProductRetailCompanyID", SqlDbType.BigInt).Value = drRow(FieldNamefldProductRetailCompanyID)

                    ' The level is read by its constant name and typed as Int on the server side.
                    cmdCommand.Parameters.Add("@fldProductRetailLevel", SqlDbType.Int).Value = drRow(FieldNamefldProductRetailLevel)

                    ' The margin is passed through without a HasValue check. A row value of DBNull
                    ' reaches the server as NULL.
                    cmdCommand.Parameters.Add("@ProductRetailMargin", SqlDbType.Decimal).Value = drRow(FieldNameProductRetailMargin)

                    ' The group is read from the row in the same way and sent as a
                    ' uniqueidentifier.
                    cmdCommand.Parameters.Add("@ProductRetailGroup", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameProductRetailGroup)

                    ' The returned row count is not checked.
                    cmdCommand.ExecuteNonQuery()

                End Using

                ' On an exception this line is skipped, and disposal closes the connection
                ' instead.
                scConnection.Close()

            End Using

        Catch tae As Threading.ThreadAbortException
            ' A thread abort is passed through without wrapping.
            Throw
        Catch ex As Exception
            ' The message uses the same Insert prefix as the typed overloads, with the cause kept
            ' as InnerException.
            Throw New ApplicationException("clsDbProductRetail.Insert: Error inserting record to table ""ProductRetail"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Inserts on a connection the caller owns. The connection is neither opened nor closed here,
    ''' so it must already be open. If that connection has a pending local transaction, use the
    ''' transaction overload instead, because SqlClient refuses to run a command without the
    ''' transaction on such a connection.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, _
     ByVal lngfldProductRetailCompanyID As Long, _
     ByVal intfldProductRetailLevel As Integer, _
     ByVal decProductRetailMargin As Decimal?, _
     ByVal guidProductRetailGroup As Guid?)

        ' Errors are wrapped as in the other Insert overloads.
        Try

            ' The SQL text is identical to the other Insert overloads.
            Dim strSql As String = "INSERT INTO [ProductRetail] ([fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup]) VALUES (@fldProductRetailCompanyID, @fldProductRetailLevel, @ProductRetailMargin, @ProductRetailGroup)"

            ' Only the command is disposed when the block ends. The caller's connection stays open
            ' for further work.
            Using cmdCommand As New SqlCommand(strSql, scConnection)

                ' The 30-second timeout applies to this single statement.
                cmdCommand.CommandTimeout = 30

                ' The key and level are always supplied as values.
                cmdCommand.Parameters.Add("@fldProductRetailCompanyID", SqlDbType.BigInt).Value = lngfldProductRetailCompanyID

                cmdCommand.Parameters.Add("@fldProductRetailLevel", SqlDbType.Int).Value = intfldProductRetailLevel

                ' A nullable margin with no value becomes DBNull for the same reason as in the
                ' private-connection Insert.
                If Not decProductRetailMargin.HasValue Then
                    cmdCommand.Parameters.Add("@ProductRetailMargin", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@ProductRetailMargin", SqlDbType.Decimal).Value = decProductRetailMargin
                End If

                ' A nullable group with no value becomes DBNull in the same way.
                If Not guidProductRetailGroup.HasValue Then
                    cmdCommand.Parameters.Add("@ProductRetailGroup", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@ProductRetailGroup", SqlDbType.UniqueIdentifier).Value = guidProductRetailGroup
                End If

                ' Execution uses whatever state the caller's connection is in. A closed connection
                ' makes this call throw, and that exception is wrapped below.
                cmdCommand.ExecuteNonQuery()

            End Using

        Catch tae As Threading.ThreadAbortException
            ' A thread abort is passed through without wrapping.
            Throw
        Catch ex As Exception
            ' The wrapped message is the same one used by the other Insert overloads.
            Throw New ApplicationException("clsDbProductRetail.Insert: Error inserting record to table ""ProductRetail"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Inserts values read from drRow on a connection the caller has already opened. The
    ''' connection's lifetime stays with the caller.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrProductRetail)

        ' Errors are wrapped as in the other Insert overloads.
        Try

            ' The SQL text is identical to the other Insert overloads.
            Dim strSql As String = "INSERT INTO [ProductRetail] ([fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup]) VALUES (@fldProductRetailCompanyID, @fldProductRetailLevel, @ProductRetailMargin, @ProductRetailGroup)"

            ' The command is not enlisted in any transaction.
            Using cmdCommand As New SqlCommand(strSql, scConnection)

                ' The timeout is 30 seconds.
                cmdCommand.CommandTimeout = 30

                ' The key value comes from the row, not from a separate argument.
                cmdCommand.Parameters.Add("@fldProductRetailCompanyID", SqlDbType.BigInt).Value = drRow(FieldNamefldProductRetailCompanyID)

                ' The level is read through its field-name constant.
                cmdCommand.Parameters.Add("@fldProductRetailLevel", SqlDbType.Int).Value = drRow(FieldNamefldProductRetailLevel)

                ' The margin is sent exactly as the row returns it.
                cmdCommand.Parameters.Add("@ProductRetailMargin", SqlDbType.Decimal).Value = drRow(FieldNameProductRetailMargin)

                ' The group is sent exactly as the row returns it.
                cmdCommand.Parameters.Add("@ProductRetailGroup", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameProductRetailGroup)

                ' The affected-row count is discarded.
                cmdCommand.ExecuteNonQuery()

            End Using

        Catch tae As Threading.ThreadAbortException
            ' A thread abort is passed through without wrapping.
            Throw
        Catch ex As Exception
            ' The cause is kept as InnerException.
            Throw New ApplicationException("clsDbProductRetail.Insert: Error inserting record to table ""ProductRetail"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Inserts as part of the caller's transaction. stTransaction must belong to scConnection, and
    ''' the caller decides whether to commit or roll back. A failure here does not roll anything
    ''' back; it only throws.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
     ByVal lngfldProductRetailCompanyID As Long, _
     ByVal intfldProductRetailLevel As Integer, _
     ByVal decProductRetailMargin As Decimal?, _
     ByVal guidProductRetailGroup As Guid?)

        ' Errors are wrapped as in the other Insert overloads.
        Try

            ' The SQL text is identical to the other Insert overloads.
            Dim strSql As String = "INSERT INTO [ProductRetail] ([fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup]) VALUES (@fldProductRetailCompanyID, @fldProductRetailLevel, @ProductRetailMargin, @ProductRetailGroup)"

            ' Passing the transaction to the constructor enlists the command, so the inserted row
            ' stays uncommitted until the caller commits.
            Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)

                ' A timeout leaves the transaction open for the caller to handle.
                cmdCommand.CommandTimeout = 30

                ' The key and level are always sent as values.
                cmdCommand.Parameters.Add("@fldProductRetailCompanyID", SqlDbType.BigInt).Value = lngfldProductRetailCompanyID

                cmdCommand.Parameters.Add("@fldProductRetailLevel", SqlDbType.Int).Value = intfldProductRetailLevel

                ' A margin with no value becomes DBNull, as elsewhere.
                If Not decProductRetailMargin.HasValue Then
                    cmdCommand.Parameters.Add("@ProductRetailMargin", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@ProductRetailMargin", SqlDbType.Decimal).Value = decProductRetailMargin
                End If

                ' A group with no value becomes DBNull, as elsewhere.
                If Not guidProductRetailGroup.HasValue Then
                    cmdCommand.Parameters.Add("@ProductRetailGroup", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@ProductRetailGroup", SqlDbType.UniqueIdentifier).Value = guidProductRetailGroup
                End If

                ' The statement runs inside the transaction.
                cmdCommand.ExecuteNonQuery()

            End Using

        Catch tae As Threading.ThreadAbortException
            ' A thread abort is passed through without wrapping.
            Throw
        Catch ex As Exception
            ' The same Insert message is used, with the cause kept as InnerException.
            Throw New ApplicationException("clsDbProductRetail.Insert: Error inserting record to table ""ProductRetail"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Inserts row values from drRow inside the caller's transaction, which must belong to
    ''' scConnection.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrProductRetail)

        ' Errors are wrapped as in the other Insert overloads.
        Try

            ' The SQL text is identical to the other Insert overloads.
            Dim strSql As String = "INSERT INTO [ProductRetail] ([fldProductRetailCompanyID], [fldProductRetailLevel], [ProductRetailMargin], [ProductRetailGroup]) VALUES (@fldProductRetailCompanyID, @fldProductRetailLevel, @ProductRetailMargin, @ProductRetailGroup)"

            ' The command is enlisted in stTransaction.
            Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)

                ' The timeout is 30 seconds.
                cmdCommand.CommandTimeout = 30

                ' The key is taken from the row.
                cmdCommand.Parameters.Add("@fldProductRetailCompanyID", SqlDbType.BigInt).Value = drRow(FieldNamefldProductRetailCompanyID)

                ' The level is read through its field-name constant.
                cmdCommand.Parameters.Add("@fldProductRetailLevel", SqlDbType.Int).Value = drRow(FieldNamefldProductRetailLevel)

                ' The margin is sent exactly as the row holds it.
                cmdCommand.Parameters.Add("@ProductRetailMargin", SqlDbType.Decimal).Value = drRow(FieldNameProductRetailMargin)

                ' The group is sent exactly as the row holds it.
                cmdCommand.Parameters.Add("@ProductRetailGroup", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameProductRetailGroup)

                ' The statement runs inside the caller's transaction.
                cmdCommand.ExecuteNonQuery()

            End Using

        Catch tae As Threading.ThreadAbortException
            ' A thread abort is passed through without wrapping.
            Throw
        Catch ex As Exception
            ' The cause is kept as InnerException.
            Throw New ApplicationException("clsDbProductRetail.Insert: Error inserting record to table ""ProductRetail"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "Update"

    ''' <summary>
    ''' Overwrites all three non-key columns of the row whose fldProductRetailCompanyID matches, so
    ''' passing Nothing clears a column to NULL. For example, Update(42, 3, Nothing, g) sets level
    ''' 3, margin NULL and group g on row 42.
    ''' </summary>
    Friend Shared Sub Update(ByVal lngfldProductRetailCompanyID As Long, _
    ByVal intfldProductRetailLevel As Integer, _
    ByVal decProductRetailMargin As Decimal?, _
    ByVal guidProductRetailGroup As Guid?)

        ' Opening the connection is inside the Try as well, so connection failures are wrapped
        ' too.
        Try

            ' The key appears only in the WHERE clause and is never changed by this statement.
            Dim strSql = "UPDATE [ProductRetail] SET [fldProductRetailLevel] = @fldProductRetailLevel, [ProductRetailMargin] = @ProductRetailMargin, [ProductRetailGroup] = @ProductRetailGroup WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID"

            ' This overload creates its own connection and disposes it when the Using block ends.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                ' The connection is opened because this overload owns it.
                scConnection.Open()

                ' The command has no transaction, so the update commits immediately.
                Using cmdCommand As New SqlCommand(strSql, scConnection)

                    ' The command waits up to 30 seconds.
                    cmdCommand.CommandTimeout = 30

                    ' SqlClient matches parameters by name, so the key can be added before the SET
                    ' parameters even though it appears last in the SQL.
                    cmdCommand.Parameters.Add("@fldProductRetailCompanyID", SqlDbType.BigInt).Value = lngfldProductRetailCompanyID
                    ' The level is always written.
                    cmdCommand.Parameters.Add("@fldProductRetailLevel", SqlDbType.Int).Value = intfldProductRetailLevel
                    ' A margin with no value becomes DBNull, which writes NULL rather than leaving
                    ' the column unchanged.
                    If Not decProductRetailMargin.HasValue Then
                        cmdCommand.Parameters.Add("@ProductRetailMargin", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmdCommand.Parameters.Add("@ProductRetailMargin", SqlDbType.Decimal).Value = decProductRetailMargin
                    End If
                    ' A group with no value becomes DBNull, which writes NULL rather than leaving
                    ' the column unchanged.
                    If Not guidProductRetailGroup.HasValue Then
                        cmdCommand.Parameters.Add("@ProductRetailGroup", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                    Else
                        cmdCommand.Parameters.Add("@ProductRetailGroup", SqlDbType.UniqueIdentifier).Value = guidProductRetailGroup
                    End If

                    ' The affected-row count is discarded, so an ID that matches no row completes
                    ' without any error.
                    cmdCommand.ExecuteNonQuery()

                End Using

                ' If execution throws, disposal closes the connection instead.
                scConnection.Close()

            End Using

        Catch tae As Threading.ThreadAbortException
            ' A thread abort is passed through without wrapping.
            Throw
        Catch ex As Exception
            ' The message carries the Update prefix, and the cause is kept as InnerException.
            Throw New ApplicationException("clsDbProductRetail.Update: Error updating record in table ""ProductRetail"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Overwrites the three non-key columns using the values in drRow, matching the row by the key
    ''' also read from drRow.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDrProductRetail)

        ' Errors are wrapped as Update failures.
        Try

            ' This is the same statement as the typed Update.
            Dim strSql = "UPDATE [ProductRetail] SET [fldProductRetailLevel] = @fldProductRetailLevel, [ProductRetailMargin] = @ProductRetailMargin, [ProductRetailGroup] = @ProductRetailGroup WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID"

            ' The overload owns this connection.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                ' The connection is opened because this overload owns it.
                scConnection.Open()

                ' The command has no transaction.
                Using cmdCommand As New SqlCommand(strSql, scConnection)

                    ' The timeout is 30 seconds.
                    cmdCommand.CommandTimeout = 30

                    ' The WHERE key comes from the row, so the row's own key decides which record
                    ' changes.
                    cmdCommand.Parameters.Add("@fldProductRetailCompanyID", SqlDbType.BigInt).Value = drRow(FieldNamefldProductRetailCompanyID)

                    ' The level is read through its field-name constant.
                    cmdCommand.Parameters.Add("@fldProductRetailLevel", SqlDbType.Int).Value = drRow(FieldNamefldProductRetailLevel)

                    ' The margin is sent as the row returns it, with no null conversion.
                    cmdCommand.Parameters.Add("@ProductRetailMargin", SqlDbType.Decimal).Value = drRow(FieldNameProductRetailMargin)

                    ' The group is sent as the row returns it.
                    cmdCommand.Parameters.Add("@ProductRetailGroup", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameProductRetailGroup)

                    ' Zero matched rows is not reported.
                    cmdCommand.ExecuteNonQuery()

                End Using

                ' On an exception, disposal closes the connection instead.
                scConnection.Close()

            End Using

        Catch tae As Threading.ThreadAbortException
            ' A thread abort is passed through without wrapping.
            Throw
        Catch ex As Exception
            ' The cause is kept as InnerException.
            Throw New ApplicationException("clsDbProductRetail.Update: Error updating record in table ""ProductRetail"": " & ex.Message, ex)
        End Try

    End Sub

    Friend Shared Sub Update(ByVal lngfldProductRetailCompanyID As Long, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' The SQL is assembled at run time from the parameter names.
        Dim strSql As String
        ' Collects one "[column] = @name" fragment per parameter, in the order the parameters were
        ' given.
        Dim sbColumns As New List(Of String)

        Try

            ' An empty array leaves the SET clause with no assignments. The server rejects that
            ' statement, and the error is wrapped as ApplicationException.
            For Each spCurrent As SqlClient.SqlParameter In aspParams
                ' The check is inside the Try, so a name without @ is also rewrapped with the
                ' Update prefix.
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                ' TrimStart strips every leading @, not just one. The resulting name goes into the
                ' SQL text between brackets.
                sbColumns.Add("[" & spCurrent.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
            Next

            ' Fragments are joined with ", " and the key filter is appended as fixed text.
            strSql = "UPDATE [ProductRetail] SET " & String.Join(", ", sbColumns.ToArray) & " WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID"

            ' This overload owns its connection.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                ' The connection is opened here, after the SQL has been built, so a bad parameter
                ' name fails before any connection is opened.
                scConnection.Open()

                ' The command has no transaction.
                Using cmdCommand As New SqlCommand(strSql, scConnection)

                    ' The timeout is 30 seconds.
                    cmdCommand.CommandTimeout = 30

                    ' The key parameter is added separately from the caller's parameters.
                    cmdCommand.Parameters.Add("@fldProductRetailCompanyID", SqlDbType.BigInt).Value = lngfldProductRetailCompanyID

                    ' A SqlParameter can belong to only one collection, so objects passed here
                    ' cannot be reused for another command.
                    cmdCommand.Parameters.AddRange(aspParams)

                    ' A nonexistent key updates nothing and does not raise an error.
                    cmdCommand.ExecuteNonQuery()

                End Using

                ' On an exception, disposal closes the connection instead.
                scConnection.Close()

            End Using

        Catch tae As Threading.ThreadAbortException
            ' A thread abort is passed through without wrapping.
            Throw
        Catch ex As Exception
            ' The cause is kept as InnerException.
            Throw New ApplicationException("clsDbProductRetail.Update: Error updating record in table ""ProductRetail"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same full-column overwrite as the typed Update, but on a connection the caller has already
    ''' opened. The connection is not opened, closed or enlisted in any transaction here.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal lngfldProductRetailCompanyID As Long, _
    ByVal intfldProductRetailLevel As Integer, _
    ByVal decProductRetailMargin As Decimal?, _
    ByVal guidProductRetailGroup As Guid?)

        ' Errors are wrapped as Update failures.
        Try

            ' The key is used only in the WHERE clause.
            Dim strSql = "UPDATE [ProductRetail] SET [fldProductRetailLevel] = @fldProductRetailLevel, [ProductRetailMargin] = @ProductRetailMargin, [ProductRetailGroup] = @ProductRetailGroup WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID"

            ' Only the command is disposed. The connection stays with the caller.
            Using cmdCommand As New SqlCommand(strSql, scConnection)

                ' The timeout is 30 seconds.
                cmdCommand.CommandTimeout = 30

                ' Parameter order does not affect named parameters.
                cmdCommand.Parameters.Add("@fldProductRetailCompanyID", SqlDbType.BigInt).Value = lngfldProductRetailCompanyID
                ' The level is always written.
                cmdCommand.Parameters.Add("@fldProductRetailLevel", SqlDbType.Int).Value = intfldProductRetailLevel
                ' A margin with no value writes NULL.
                If Not decProductRetailMargin.HasValue Then
                    cmdCommand.Parameters.Add("@ProductRetailMargin", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@ProductRetailMargin", SqlDbType.Decimal).Value = decProductRetailMargin
                End If
                ' A group with no value writes NULL.
                If Not guidProductRetailGroup.HasValue Then
                    cmdCommand.Parameters.Add("@ProductRetailGroup", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@ProductRetailGroup", SqlDbType.UniqueIdentifier).Value = guidProductRetailGroup
                End If

                ' An unmatched key changes nothing and is not reported.
                cmdCommand.ExecuteNonQuery()

            End Using

        Catch tae As Threading.ThreadAbortException
            ' A thread abort is passed through without wrapping.
            Throw
        Catch ex As Exception
            ' The cause is kept as InnerException.
            Throw New ApplicationException("clsDbProductRetail.Update: Error updating record in table ""ProductRetail"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Overwrites the non-key columns from drRow on the caller's open connection.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDrProductRetail)

        ' Errors are wrapped as Update failures.
        Try

            ' This is the same statement as the other full Update overloads.
            Dim strSql = "UPDATE [ProductRetail] SET [fldProductRetailLevel] = @fldProductRetailLevel, [ProductRetailMargin] = @ProductRetailMargin, [ProductRetailGroup] = @ProductRetailGroup WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID"

            ' The command has no transaction, so it cannot be used on a connection that has a
            ' pending local transaction.
            Using cmdCommand As New SqlCommand(strSql, scConnection)

                ' The timeout is 30 seconds.
                cmdCommand.CommandTimeout = 30

                ' The key that selects the record is read from the row.
                cmdCommand.Parameters.Add("@fldProductRetailCompanyID", SqlDbType.BigInt).Value = drRow(FieldNamefldProductRetailCompanyID)

                ' The level is read through its field-name constant.
                cmdCommand.Parameters.Add("@fldProductRetailLevel", SqlDbType.Int).Value = drRow(FieldNamefldProductRetailLevel)

                ' The margin is sent as the row holds it.
                cmdCommand.Parameters.Add("@ProductRetailMargin", SqlDbType.Decimal).Value = drRow(FieldNameProductRetailMargin)

                ' The group is sent as the row holds it.
                cmdCommand.Parameters.Add("@ProductRetailGroup", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameProductRetailGroup)

                ' The affected-row count is discarded.
                cmdCommand.ExecuteNonQuery()

            End Using

        Catch tae As Threading.ThreadAbortException
            ' A thread abort is passed through without wrapping.
            Throw
        Catch ex As Exception
            ' The cause is kept as InnerException.
            Throw New ApplicationException("clsDbProductRetail.Update: Error updating record in table ""ProductRetail"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Partial-column update built from the parameter names, as in the connection-owning overload,
    ''' but run on the caller's open connection.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal lngfldProductRetailCompanyID As Long, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' The SQL is assembled at run time.
        Dim strSql As String
        ' Holds one assignment fragment per parameter.
        Dim sbColumns As New List(Of String)

        ' Errors are wrapped as Update failures.
        Try

            ' An empty array produces an empty SET clause, which the server rejects.
            For Each spCurrent As SqlClient.SqlParameter In aspParams
                ' A missing @ is rejected before any SQL is sent.
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                ' The parameter name without its leading @ must match a column name exactly.
                sbColumns.Add("[" & spCurrent.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
            Next

            ' The WHERE clause always filters on the key parameter added below.
            strSql = "UPDATE [ProductRetail] SET " & String.Join(", ", sbColumns.ToArray) & " WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID"

            ' The connection is not disposed here.
            Using cmdCommand As New SqlCommand(strSql, scConnection)

                ' The timeout is 30 seconds.
                cmdCommand.CommandTimeout = 30

                ' The key parameter is supplied separately from aspParams.
                cmdCommand.Parameters.Add("@fldProductRetailCompanyID", SqlDbType.BigInt).Value = lngfldProductRetailCompanyID

                ' The same single-collection rule for SqlParameter objects applies here.
                cmdCommand.Parameters.AddRange(aspParams)

                ' Zero matched rows is not reported.
                cmdCommand.ExecuteNonQuery()

            End Using

        Catch tae As Threading.ThreadAbortException
            ' A thread abort is passed through without wrapping.
            Throw
        Catch ex As Exception
            ' The cause is kept as InnerException.
            Throw New ApplicationException("clsDbProductRetail.Update: Error updating record in table ""ProductRetail"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Full-column overwrite inside the caller's transaction, which must belong to scConnection.
    ''' The change stays uncommitted until the caller commits, and a failure here does not roll the
    ''' transaction back.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
    ByVal lngfldProductRetailCompanyID As Long, _
    ByVal intfldProductRetailLevel As Integer, _
    ByVal decProductRetailMargin As Decimal?, _
    ByVal guidProductRetailGroup As Guid?)

        ' Errors are wrapped as Update failures.
        Try

            ' The key is used only in the WHERE clause.
            Dim strSql = "UPDATE [ProductRetail] SET [fldProductRetailLevel] = @fldProductRetailLevel, [ProductRetailMargin] = @ProductRetailMargin, [ProductRetailGroup] = @ProductRetailGroup WHERE [fldProductRetailCompanyID] = @fldProductRetailCompanyID"

            ' Passing the transaction enlists the command in it.
            Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)

                ' A timeout leaves the transaction open for the caller to handle.
                cmdCommand.CommandTimeout = 30

                ' The key and level are always supplied as values.
                cmdCommand.Parameters.Add("@fldProductRetailCompanyID", SqlDbType.BigInt).Value = lngfldProductRetailCompanyID
                cmdCommand.Parameters.Add("@fldProductRetailLevel", SqlDbType.Int).Value = intfldProductRetailLevel
                ' A margin with no value writes NULL.
                If Not decProductRetailMargin.HasValue Then
                    cmdCommand.Parameters.Add("@ProductRetailMargin", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@ProductRetailMargin", SqlDbType.Decimal).Value = decProductRetailMargin
                End If
                ' A group with no value writes NULL.
                If Not guidProductRetailGroup.HasValue Then
                    cmdCommand.Parameters.Add("@ProductRetailGroup", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    cmdCommand.Parameters.Add("@ProductRetailGroup", SqlDbType.UniqueIdentifier).Value = guidProductRetailGroup
                End If

                ' The statement runs inside the caller's transaction.
                cmdCommand.ExecuteNonQuery()

            End Using

        Catch tae As Threading.ThreadAbortException
            ' A thread abort is passed through without wrapping.
            Throw
        Catch ex As Exception
            ' The cause is kept as InnerException.
            Throw New ApplicationException("clsDbProductRetail.Update: Error updating record in table ""ProductRetail"": " & ex.Message, ex)
        End Try

    End Sub

#End Region


End Class
